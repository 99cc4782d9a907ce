<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RealtimeMapImageControl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides Dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.pic_Captured = New System.Windows.Forms.PictureBox
        Me.lbl_Caption = New System.Windows.Forms.Label
        CType(Me.pic_Captured, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pic_Captured
        '
        Me.pic_Captured.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pic_Captured.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pic_Captured.Location = New System.Drawing.Point(0, 0)
        Me.pic_Captured.Name = "pic_Captured"
        Me.pic_Captured.Size = New System.Drawing.Size(160, 116)
        Me.pic_Captured.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pic_Captured.TabIndex = 0
        Me.pic_Captured.TabStop = False
        '
        'lbl_Caption
        '
        Me.lbl_Caption.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lbl_Caption.Location = New System.Drawing.Point(0, 116)
        Me.lbl_Caption.Name = "lbl_Caption"
        Me.lbl_Caption.Size = New System.Drawing.Size(160, 44)
        Me.lbl_Caption.TabIndex = 1
        '
        'RealtimeMapImageControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.pic_Captured)
        Me.Controls.Add(Me.lbl_Caption)
        Me.Name = "RealtimeMapImageControl"
        Me.Size = New System.Drawing.Size(160, 160)
        CType(Me.pic_Captured, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pic_Captured As System.Windows.Forms.PictureBox
    Friend WithEvents lbl_Caption As System.Windows.Forms.Label

End Class
