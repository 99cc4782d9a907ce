<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SingleFR202Control
    Inherits System.Windows.Forms.UserControl

    'UserControl은 Dispose를 재정의하여 구성 요소 목록을 정리합니다.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows Form 디자이너에 필요합니다.
    Private components As System.ComponentModel.IContainer

    '참고: 다음 프로시저는 Windows Form 디자이너에 필요합니다.
    '수정하려면 Windows Form 디자이너를 사용하십시오.  
    '코드 편집기를 사용하여 수정하지 마십시오.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btn_ClearFinger = New System.Windows.Forms.Button
        Me.btn_GetFinger = New System.Windows.Forms.Button
        Me.lbl_Score = New System.Windows.Forms.Label
        Me.pic_Finger = New System.Windows.Forms.PictureBox
        CType(Me.pic_Finger, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btn_ClearFinger
        '
        Me.btn_ClearFinger.Enabled = False
        Me.btn_ClearFinger.Location = New System.Drawing.Point(38, 0)
        Me.btn_ClearFinger.Name = "btn_ClearFinger"
        Me.btn_ClearFinger.Size = New System.Drawing.Size(105, 23)
        Me.btn_ClearFinger.TabIndex = 10
        Me.btn_ClearFinger.Text = "Remove"
        Me.btn_ClearFinger.UseVisualStyleBackColor = True
        '
        'btn_GetFinger
        '
        Me.btn_GetFinger.Location = New System.Drawing.Point(26, 216)
        Me.btn_GetFinger.Name = "btn_GetFinger"
        Me.btn_GetFinger.Size = New System.Drawing.Size(122, 23)
        Me.btn_GetFinger.TabIndex = 9
        Me.btn_GetFinger.Text = "Get Finger"
        Me.btn_GetFinger.UseVisualStyleBackColor = True
        '
        'lbl_Score
        '
        Me.lbl_Score.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Score.Location = New System.Drawing.Point(2, 242)
        Me.lbl_Score.Name = "lbl_Score"
        Me.lbl_Score.Size = New System.Drawing.Size(180, 12)
        Me.lbl_Score.TabIndex = 12
        Me.lbl_Score.Text = "Score"
        Me.lbl_Score.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pic_Finger
        '
        Me.pic_Finger.BackColor = System.Drawing.Color.Transparent
        Me.pic_Finger.Location = New System.Drawing.Point(4, 28)
        Me.pic_Finger.Name = "pic_Finger"
        Me.pic_Finger.Size = New System.Drawing.Size(180, 180)
        Me.pic_Finger.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pic_Finger.TabIndex = 11
        Me.pic_Finger.TabStop = False
        '
        'SingleFR202Control
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.btn_ClearFinger)
        Me.Controls.Add(Me.btn_GetFinger)
        Me.Controls.Add(Me.lbl_Score)
        Me.Controls.Add(Me.pic_Finger)
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "SingleFingerControl"
        Me.Size = New System.Drawing.Size(190, 260)
        CType(Me.pic_Finger, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents btn_ClearFinger As System.Windows.Forms.Button
    Private WithEvents btn_GetFinger As System.Windows.Forms.Button
    Private WithEvents lbl_Score As System.Windows.Forms.Label
    Private WithEvents pic_Finger As System.Windows.Forms.PictureBox

End Class
