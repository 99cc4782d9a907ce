<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_TimeSet_Add
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Me.components = New System.ComponentModel.Container
        Me.lbl_TimeSetID = New System.Windows.Forms.Label
        Me.txt_TimeSetID = New System.Windows.Forms.TextBox
        Me.lbl_TimeSetName = New System.Windows.Forms.Label
        Me.lbl_Note = New System.Windows.Forms.Label
        Me.lbl_TimeStart = New System.Windows.Forms.Label
        Me.txt_Name = New System.Windows.Forms.TextBox
        Me.txt_Note = New System.Windows.Forms.TextBox
        Me.lbl_TimeEnd = New System.Windows.Forms.Label
        Me.dtp_StartTime = New System.Windows.Forms.DateTimePicker
        Me.dtp_EndTime = New System.Windows.Forms.DateTimePicker
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btn_OK = New System.Windows.Forms.Button
        Me.btn_Cancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lbl_TimeSetID
        '
        Me.lbl_TimeSetID.BackColor = System.Drawing.Color.Transparent
        Me.lbl_TimeSetID.Location = New System.Drawing.Point(31, 30)
        Me.lbl_TimeSetID.Name = "lbl_TimeSetID"
        Me.lbl_TimeSetID.Size = New System.Drawing.Size(100, 13)
        Me.lbl_TimeSetID.TabIndex = 1
        Me.lbl_TimeSetID.Text = "TimeSetID"
        Me.lbl_TimeSetID.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_TimeSetID
        '
        Me.txt_TimeSetID.BackColor = System.Drawing.Color.White
        Me.txt_TimeSetID.Location = New System.Drawing.Point(134, 27)
        Me.txt_TimeSetID.Name = "txt_TimeSetID"
        Me.txt_TimeSetID.Size = New System.Drawing.Size(123, 21)
        Me.txt_TimeSetID.TabIndex = 0
        '
        'lbl_TimeSetName
        '
        Me.lbl_TimeSetName.BackColor = System.Drawing.Color.Transparent
        Me.lbl_TimeSetName.Location = New System.Drawing.Point(31, 64)
        Me.lbl_TimeSetName.Name = "lbl_TimeSetName"
        Me.lbl_TimeSetName.Size = New System.Drawing.Size(100, 13)
        Me.lbl_TimeSetName.TabIndex = 1
        Me.lbl_TimeSetName.Text = "TimeSet Name"
        Me.lbl_TimeSetName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_Note
        '
        Me.lbl_Note.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Note.Location = New System.Drawing.Point(31, 184)
        Me.lbl_Note.Name = "lbl_Note"
        Me.lbl_Note.Size = New System.Drawing.Size(100, 13)
        Me.lbl_Note.TabIndex = 1
        Me.lbl_Note.Text = "Note"
        Me.lbl_Note.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_TimeStart
        '
        Me.lbl_TimeStart.BackColor = System.Drawing.Color.Transparent
        Me.lbl_TimeStart.Location = New System.Drawing.Point(29, 98)
        Me.lbl_TimeStart.Name = "lbl_TimeStart"
        Me.lbl_TimeStart.Size = New System.Drawing.Size(100, 13)
        Me.lbl_TimeStart.TabIndex = 1
        Me.lbl_TimeStart.Text = "TimeStart"
        Me.lbl_TimeStart.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_Name
        '
        Me.txt_Name.BackColor = System.Drawing.Color.White
        Me.txt_Name.Location = New System.Drawing.Point(134, 61)
        Me.txt_Name.Name = "txt_Name"
        Me.txt_Name.Size = New System.Drawing.Size(123, 21)
        Me.txt_Name.TabIndex = 1
        '
        'txt_Note
        '
        Me.txt_Note.Location = New System.Drawing.Point(134, 164)
        Me.txt_Note.MaxLength = 500
        Me.txt_Note.Multiline = True
        Me.txt_Note.Name = "txt_Note"
        Me.txt_Note.Size = New System.Drawing.Size(175, 65)
        Me.txt_Note.TabIndex = 4
        '
        'lbl_TimeEnd
        '
        Me.lbl_TimeEnd.BackColor = System.Drawing.Color.Transparent
        Me.lbl_TimeEnd.Location = New System.Drawing.Point(29, 132)
        Me.lbl_TimeEnd.Name = "lbl_TimeEnd"
        Me.lbl_TimeEnd.Size = New System.Drawing.Size(100, 13)
        Me.lbl_TimeEnd.TabIndex = 1
        Me.lbl_TimeEnd.Text = "TimeEnd"
        Me.lbl_TimeEnd.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'dtp_StartTime
        '
        Me.dtp_StartTime.CustomFormat = "HH:mm"
        Me.dtp_StartTime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtp_StartTime.Location = New System.Drawing.Point(134, 94)
        Me.dtp_StartTime.Name = "dtp_StartTime"
        Me.dtp_StartTime.ShowUpDown = True
        Me.dtp_StartTime.Size = New System.Drawing.Size(125, 21)
        Me.dtp_StartTime.TabIndex = 2
        '
        'dtp_EndTime
        '
        Me.dtp_EndTime.CustomFormat = "HH:mm"
        Me.dtp_EndTime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtp_EndTime.Location = New System.Drawing.Point(134, 128)
        Me.dtp_EndTime.Name = "dtp_EndTime"
        Me.dtp_EndTime.ShowUpDown = True
        Me.dtp_EndTime.Size = New System.Drawing.Size(125, 21)
        Me.dtp_EndTime.TabIndex = 3
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.Label6.Location = New System.Drawing.Point(10, 243)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(300, 1)
        Me.Label6.TabIndex = 1
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(261, 30)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(11, 12)
        Me.Label7.TabIndex = 1
        Me.Label7.Text = "*"
        '
        'btn_OK
        '
        Me.btn_OK.BackColor = System.Drawing.SystemColors.Control
        Me.btn_OK.FlatAppearance.BorderSize = 0
        Me.btn_OK.Location = New System.Drawing.Point(159, 253)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(75, 23)
        Me.btn_OK.TabIndex = 8
        Me.btn_OK.Text = "OK"
        Me.btn_OK.UseVisualStyleBackColor = False
        '
        'btn_Cancel
        '
        Me.btn_Cancel.BackColor = System.Drawing.SystemColors.Control
        Me.btn_Cancel.FlatAppearance.BorderSize = 0
        Me.btn_Cancel.Location = New System.Drawing.Point(240, 253)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(75, 23)
        Me.btn_Cancel.TabIndex = 9
        Me.btn_Cancel.Text = "Cancel"
        Me.btn_Cancel.UseVisualStyleBackColor = False
        '
        'frm_TimeSet_Add
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(327, 285)
        Me.Controls.Add(Me.btn_Cancel)
        Me.Controls.Add(Me.btn_OK)
        Me.Controls.Add(Me.lbl_TimeSetID)
        Me.Controls.Add(Me.dtp_EndTime)
        Me.Controls.Add(Me.txt_TimeSetID)
        Me.Controls.Add(Me.lbl_TimeStart)
        Me.Controls.Add(Me.dtp_StartTime)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.lbl_TimeEnd)
        Me.Controls.Add(Me.txt_Note)
        Me.Controls.Add(Me.lbl_Note)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.lbl_TimeSetName)
        Me.Controls.Add(Me.txt_Name)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_TimeSet_Add"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbl_TimeSetID As System.Windows.Forms.Label
    Friend WithEvents txt_TimeSetID As System.Windows.Forms.TextBox
    Friend WithEvents lbl_TimeSetName As System.Windows.Forms.Label
    Friend WithEvents lbl_Note As System.Windows.Forms.Label
    Friend WithEvents lbl_TimeStart As System.Windows.Forms.Label
    Friend WithEvents txt_Name As System.Windows.Forms.TextBox
    Friend WithEvents txt_Note As System.Windows.Forms.TextBox
    Friend WithEvents lbl_TimeEnd As System.Windows.Forms.Label
    Friend WithEvents dtp_StartTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtp_EndTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btn_OK As System.Windows.Forms.Button
    Friend WithEvents btn_Cancel As System.Windows.Forms.Button
End Class
