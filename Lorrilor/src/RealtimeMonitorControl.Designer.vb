<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RealtimeMonitorControl
    Inherits System.Windows.Forms.UserControl

    'UserControl 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.pic_Realtime = New System.Windows.Forms.PictureBox()
        Me.ContextMenuStrip_Captured = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.btn_EnlargePic = New System.Windows.Forms.ToolStripMenuItem()
        Me.btn_SaveAsPic = New System.Windows.Forms.ToolStripMenuItem()
        Me.pic_FromFile = New System.Windows.Forms.PictureBox()
        Me.lbl_Department = New System.Windows.Forms.Label()
        Me.lbl_Name = New System.Windows.Forms.Label()
        Me.lbl_EntryDoor = New System.Windows.Forms.Label()
        Me.lbl_InOutIndication = New System.Windows.Forms.Label()
        Me.lbl_VerificationSource = New System.Windows.Forms.Label()
        Me.lbl_EventDescription = New System.Windows.Forms.Label()
        Me.txt_Department = New System.Windows.Forms.TextBox()
        Me.txt_UserName = New System.Windows.Forms.TextBox()
        Me.txt_DoorName = New System.Windows.Forms.TextBox()
        Me.txt_InOutIndication = New System.Windows.Forms.TextBox()
        Me.txt_VerificationSource = New System.Windows.Forms.TextBox()
        Me.txt_EventDescription = New System.Windows.Forms.TextBox()
        Me.lbl_Line = New System.Windows.Forms.Label()
        Me.lbl_DateTime = New System.Windows.Forms.Label()
        Me.txt_DateTime = New System.Windows.Forms.TextBox()
        Me.lbl_UserID = New System.Windows.Forms.Label()
        Me.txt_UserID = New System.Windows.Forms.TextBox()
        Me.pnl_Big = New System.Windows.Forms.Panel()
        Me.txt_EmployeeID = New System.Windows.Forms.TextBox()
        Me.lbl_EmployeeID = New System.Windows.Forms.Label()
        CType(Me.pic_Realtime, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip_Captured.SuspendLayout()
        CType(Me.pic_FromFile, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl_Big.SuspendLayout()
        Me.SuspendLayout()
        '
        'pic_Realtime
        '
        Me.pic_Realtime.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.pic_Realtime.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pic_Realtime.ContextMenuStrip = Me.ContextMenuStrip_Captured
        Me.pic_Realtime.Location = New System.Drawing.Point(306, 3)
        Me.pic_Realtime.Name = "pic_Realtime"
        Me.pic_Realtime.Size = New System.Drawing.Size(340, 260)
        Me.pic_Realtime.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pic_Realtime.TabIndex = 0
        Me.pic_Realtime.TabStop = False
        '
        'ContextMenuStrip_Captured
        '
        Me.ContextMenuStrip_Captured.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_EnlargePic, Me.btn_SaveAsPic})
        Me.ContextMenuStrip_Captured.Name = "ContextMenuStrip_Captured"
        Me.ContextMenuStrip_Captured.Size = New System.Drawing.Size(149, 48)
        '
        'btn_EnlargePic
        '
        Me.btn_EnlargePic.Name = "btn_EnlargePic"
        Me.btn_EnlargePic.Size = New System.Drawing.Size(148, 22)
        Me.btn_EnlargePic.Text = "Enlarge Image"
        '
        'btn_SaveAsPic
        '
        Me.btn_SaveAsPic.Name = "btn_SaveAsPic"
        Me.btn_SaveAsPic.Size = New System.Drawing.Size(148, 22)
        Me.btn_SaveAsPic.Text = "Save as"
        '
        'pic_FromFile
        '
        Me.pic_FromFile.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.pic_FromFile.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pic_FromFile.Location = New System.Drawing.Point(650, 3)
        Me.pic_FromFile.Name = "pic_FromFile"
        Me.pic_FromFile.Size = New System.Drawing.Size(340, 260)
        Me.pic_FromFile.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pic_FromFile.TabIndex = 1
        Me.pic_FromFile.TabStop = False
        '
        'lbl_Department
        '
        Me.lbl_Department.Location = New System.Drawing.Point(5, 62)
        Me.lbl_Department.Name = "lbl_Department"
        Me.lbl_Department.Size = New System.Drawing.Size(100, 12)
        Me.lbl_Department.TabIndex = 2
        Me.lbl_Department.Text = "Department"
        Me.lbl_Department.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_Name
        '
        Me.lbl_Name.Location = New System.Drawing.Point(5, 33)
        Me.lbl_Name.Name = "lbl_Name"
        Me.lbl_Name.Size = New System.Drawing.Size(100, 12)
        Me.lbl_Name.TabIndex = 2
        Me.lbl_Name.Text = "Name"
        Me.lbl_Name.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_EntryDoor
        '
        Me.lbl_EntryDoor.Location = New System.Drawing.Point(5, 197)
        Me.lbl_EntryDoor.Name = "lbl_EntryDoor"
        Me.lbl_EntryDoor.Size = New System.Drawing.Size(100, 12)
        Me.lbl_EntryDoor.TabIndex = 2
        Me.lbl_EntryDoor.Text = "EntryDoor"
        Me.lbl_EntryDoor.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_InOutIndication
        '
        Me.lbl_InOutIndication.Location = New System.Drawing.Point(5, 115)
        Me.lbl_InOutIndication.Name = "lbl_InOutIndication"
        Me.lbl_InOutIndication.Size = New System.Drawing.Size(100, 12)
        Me.lbl_InOutIndication.TabIndex = 2
        Me.lbl_InOutIndication.Text = "InOutIndication"
        Me.lbl_InOutIndication.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_VerificationSource
        '
        Me.lbl_VerificationSource.Location = New System.Drawing.Point(5, 142)
        Me.lbl_VerificationSource.Name = "lbl_VerificationSource"
        Me.lbl_VerificationSource.Size = New System.Drawing.Size(100, 12)
        Me.lbl_VerificationSource.TabIndex = 2
        Me.lbl_VerificationSource.Text = "Verification"
        Me.lbl_VerificationSource.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_EventDescription
        '
        Me.lbl_EventDescription.Location = New System.Drawing.Point(5, 169)
        Me.lbl_EventDescription.Name = "lbl_EventDescription"
        Me.lbl_EventDescription.Size = New System.Drawing.Size(100, 12)
        Me.lbl_EventDescription.TabIndex = 2
        Me.lbl_EventDescription.Text = "EventDescription"
        Me.lbl_EventDescription.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_Department
        '
        Me.txt_Department.Location = New System.Drawing.Point(109, 57)
        Me.txt_Department.Name = "txt_Department"
        Me.txt_Department.ReadOnly = True
        Me.txt_Department.Size = New System.Drawing.Size(188, 21)
        Me.txt_Department.TabIndex = 3
        Me.txt_Department.TabStop = False
        '
        'txt_UserName
        '
        Me.txt_UserName.Location = New System.Drawing.Point(109, 30)
        Me.txt_UserName.Name = "txt_UserName"
        Me.txt_UserName.ReadOnly = True
        Me.txt_UserName.Size = New System.Drawing.Size(188, 21)
        Me.txt_UserName.TabIndex = 3
        Me.txt_UserName.TabStop = False
        '
        'txt_DoorName
        '
        Me.txt_DoorName.Location = New System.Drawing.Point(109, 192)
        Me.txt_DoorName.Name = "txt_DoorName"
        Me.txt_DoorName.ReadOnly = True
        Me.txt_DoorName.Size = New System.Drawing.Size(188, 21)
        Me.txt_DoorName.TabIndex = 3
        Me.txt_DoorName.TabStop = False
        '
        'txt_InOutIndication
        '
        Me.txt_InOutIndication.Location = New System.Drawing.Point(109, 111)
        Me.txt_InOutIndication.Name = "txt_InOutIndication"
        Me.txt_InOutIndication.ReadOnly = True
        Me.txt_InOutIndication.Size = New System.Drawing.Size(188, 21)
        Me.txt_InOutIndication.TabIndex = 3
        Me.txt_InOutIndication.TabStop = False
        '
        'txt_VerificationSource
        '
        Me.txt_VerificationSource.Location = New System.Drawing.Point(109, 138)
        Me.txt_VerificationSource.Name = "txt_VerificationSource"
        Me.txt_VerificationSource.ReadOnly = True
        Me.txt_VerificationSource.Size = New System.Drawing.Size(188, 21)
        Me.txt_VerificationSource.TabIndex = 3
        Me.txt_VerificationSource.TabStop = False
        '
        'txt_EventDescription
        '
        Me.txt_EventDescription.Location = New System.Drawing.Point(109, 165)
        Me.txt_EventDescription.Name = "txt_EventDescription"
        Me.txt_EventDescription.ReadOnly = True
        Me.txt_EventDescription.Size = New System.Drawing.Size(188, 21)
        Me.txt_EventDescription.TabIndex = 3
        Me.txt_EventDescription.TabStop = False
        '
        'lbl_Line
        '
        Me.lbl_Line.BackColor = System.Drawing.SystemColors.ButtonShadow
        Me.lbl_Line.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lbl_Line.Location = New System.Drawing.Point(0, 273)
        Me.lbl_Line.Name = "lbl_Line"
        Me.lbl_Line.Size = New System.Drawing.Size(992, 1)
        Me.lbl_Line.TabIndex = 4
        Me.lbl_Line.Text = "  "
        '
        'lbl_DateTime
        '
        Me.lbl_DateTime.Location = New System.Drawing.Point(5, 7)
        Me.lbl_DateTime.Name = "lbl_DateTime"
        Me.lbl_DateTime.Size = New System.Drawing.Size(100, 12)
        Me.lbl_DateTime.TabIndex = 2
        Me.lbl_DateTime.Text = "DateTime"
        Me.lbl_DateTime.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_DateTime
        '
        Me.txt_DateTime.Location = New System.Drawing.Point(109, 3)
        Me.txt_DateTime.Name = "txt_DateTime"
        Me.txt_DateTime.ReadOnly = True
        Me.txt_DateTime.Size = New System.Drawing.Size(188, 21)
        Me.txt_DateTime.TabIndex = 3
        Me.txt_DateTime.TabStop = False
        '
        'lbl_UserID
        '
        Me.lbl_UserID.Location = New System.Drawing.Point(5, 221)
        Me.lbl_UserID.Name = "lbl_UserID"
        Me.lbl_UserID.Size = New System.Drawing.Size(100, 12)
        Me.lbl_UserID.TabIndex = 2
        Me.lbl_UserID.Text = "UserID"
        Me.lbl_UserID.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_UserID
        '
        Me.txt_UserID.Location = New System.Drawing.Point(109, 218)
        Me.txt_UserID.Name = "txt_UserID"
        Me.txt_UserID.ReadOnly = True
        Me.txt_UserID.Size = New System.Drawing.Size(188, 21)
        Me.txt_UserID.TabIndex = 3
        Me.txt_UserID.TabStop = False
        '
        'pnl_Big
        '
        Me.pnl_Big.AutoSize = True
        Me.pnl_Big.BackColor = System.Drawing.Color.Transparent
        Me.pnl_Big.Controls.Add(Me.txt_DateTime)
        Me.pnl_Big.Controls.Add(Me.lbl_UserID)
        Me.pnl_Big.Controls.Add(Me.lbl_Department)
        Me.pnl_Big.Controls.Add(Me.lbl_Name)
        Me.pnl_Big.Controls.Add(Me.txt_EmployeeID)
        Me.pnl_Big.Controls.Add(Me.lbl_EmployeeID)
        Me.pnl_Big.Controls.Add(Me.txt_DoorName)
        Me.pnl_Big.Controls.Add(Me.lbl_EntryDoor)
        Me.pnl_Big.Controls.Add(Me.txt_EventDescription)
        Me.pnl_Big.Controls.Add(Me.txt_VerificationSource)
        Me.pnl_Big.Controls.Add(Me.lbl_InOutIndication)
        Me.pnl_Big.Controls.Add(Me.txt_InOutIndication)
        Me.pnl_Big.Controls.Add(Me.lbl_VerificationSource)
        Me.pnl_Big.Controls.Add(Me.txt_UserName)
        Me.pnl_Big.Controls.Add(Me.lbl_EventDescription)
        Me.pnl_Big.Controls.Add(Me.lbl_DateTime)
        Me.pnl_Big.Controls.Add(Me.txt_Department)
        Me.pnl_Big.Controls.Add(Me.txt_UserID)
        Me.pnl_Big.Controls.Add(Me.pic_Realtime)
        Me.pnl_Big.Controls.Add(Me.pic_FromFile)
        Me.pnl_Big.Location = New System.Drawing.Point(0, 3)
        Me.pnl_Big.Name = "pnl_Big"
        Me.pnl_Big.Size = New System.Drawing.Size(993, 266)
        Me.pnl_Big.TabIndex = 5
        '
        'txt_EmployeeID
        '
        Me.txt_EmployeeID.Location = New System.Drawing.Point(109, 84)
        Me.txt_EmployeeID.Name = "txt_EmployeeID"
        Me.txt_EmployeeID.ReadOnly = True
        Me.txt_EmployeeID.Size = New System.Drawing.Size(188, 21)
        Me.txt_EmployeeID.TabIndex = 3
        Me.txt_EmployeeID.TabStop = False
        '
        'lbl_EmployeeID
        '
        Me.lbl_EmployeeID.Location = New System.Drawing.Point(5, 88)
        Me.lbl_EmployeeID.Name = "lbl_EmployeeID"
        Me.lbl_EmployeeID.Size = New System.Drawing.Size(100, 12)
        Me.lbl_EmployeeID.TabIndex = 2
        Me.lbl_EmployeeID.Text = "EmployeeID"
        Me.lbl_EmployeeID.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'RealtimeMonitorControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.lbl_Line)
        Me.Controls.Add(Me.pnl_Big)
        Me.MinimumSize = New System.Drawing.Size(992, 0)
        Me.Name = "RealtimeMonitorControl"
        Me.Size = New System.Drawing.Size(992, 274)
        CType(Me.pic_Realtime, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip_Captured.ResumeLayout(False)
        CType(Me.pic_FromFile, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl_Big.ResumeLayout(False)
        Me.pnl_Big.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pic_Realtime As System.Windows.Forms.PictureBox
    Friend WithEvents pic_FromFile As System.Windows.Forms.PictureBox
    Friend WithEvents lbl_Department As System.Windows.Forms.Label
    Friend WithEvents lbl_Name As System.Windows.Forms.Label
    Friend WithEvents lbl_EntryDoor As System.Windows.Forms.Label
    Friend WithEvents lbl_InOutIndication As System.Windows.Forms.Label
    Friend WithEvents lbl_VerificationSource As System.Windows.Forms.Label
    Friend WithEvents lbl_EventDescription As System.Windows.Forms.Label
    Friend WithEvents txt_Department As System.Windows.Forms.TextBox
    Friend WithEvents txt_UserName As System.Windows.Forms.TextBox
    Friend WithEvents txt_DoorName As System.Windows.Forms.TextBox
    Friend WithEvents txt_InOutIndication As System.Windows.Forms.TextBox
    Friend WithEvents txt_VerificationSource As System.Windows.Forms.TextBox
    Friend WithEvents txt_EventDescription As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Line As System.Windows.Forms.Label
    Friend WithEvents lbl_DateTime As System.Windows.Forms.Label
    Friend WithEvents txt_DateTime As System.Windows.Forms.TextBox
    Friend WithEvents ContextMenuStrip_Captured As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents btn_EnlargePic As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_SaveAsPic As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lbl_UserID As System.Windows.Forms.Label
    Friend WithEvents txt_UserID As System.Windows.Forms.TextBox
    Friend WithEvents pnl_Big As System.Windows.Forms.Panel
    Friend WithEvents txt_EmployeeID As System.Windows.Forms.TextBox
    Friend WithEvents lbl_EmployeeID As System.Windows.Forms.Label

End Class
