<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_terminal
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
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.btn_Add = New System.Windows.Forms.ToolStripButton
        Me.btn_Modify = New System.Windows.Forms.ToolStripButton
        Me.btn_Delete = New System.Windows.Forms.ToolStripButton
        Me.btn_Clear = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.btn_Refresh = New System.Windows.Forms.ToolStripButton
        Me.spl_Main = New System.Windows.Forms.SplitContainer
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.lbl_TerminalID = New System.Windows.Forms.Label
        Me.txt_TerminalID = New System.Windows.Forms.TextBox
        Me.lbl_Name = New System.Windows.Forms.Label
        Me.txt_Name = New System.Windows.Forms.TextBox
        Me.lbl_TerminalType = New System.Windows.Forms.Label
        Me.cbo_TerminalType = New System.Windows.Forms.ComboBox
        Me.lbl_IPAddress = New System.Windows.Forms.Label
        Me.txt_IPAddress = New System.Windows.Forms.TextBox
        Me.lbl_Port = New System.Windows.Forms.Label
        Me.txt_Port = New System.Windows.Forms.TextBox
        Me.lbl_SerialNo = New System.Windows.Forms.Label
        Me.txt_SerialNo = New System.Windows.Forms.TextBox
        Me.lbl_Department = New System.Windows.Forms.Label
        Me.txt_Department = New System.Windows.Forms.TextBox
        Me.lbl_Note = New System.Windows.Forms.Label
        Me.txt_Note = New System.Windows.Forms.TextBox
        Me.chk_IsTA = New System.Windows.Forms.CheckBox
        Me.ToolStrip1.SuspendLayout()
        Me.spl_Main.Panel2.SuspendLayout()
        Me.spl_Main.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_Add, Me.btn_Modify, Me.btn_Delete, Me.btn_Clear, Me.ToolStripSeparator1, Me.btn_Refresh})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.ShowItemToolTips = False
        Me.ToolStrip1.Size = New System.Drawing.Size(605, 40)
        Me.ToolStrip1.TabIndex = 0
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'btn_Add
        '
        Me.btn_Add.Image = My.Resources.Resources.add
        Me.btn_Add.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Add.Name = "btn_Add"
        Me.btn_Add.Size = New System.Drawing.Size(45, 37)
        Me.btn_Add.Text = "Add"
        Me.btn_Add.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btn_Modify
        '
        Me.btn_Modify.Image = My.Resources.Resources.edit
        Me.btn_Modify.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Modify.Name = "btn_Modify"
        Me.btn_Modify.Size = New System.Drawing.Size(45, 37)
        Me.btn_Modify.Text = "Modify"
        Me.btn_Modify.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btn_Delete
        '
        Me.btn_Delete.Image = My.Resources.Resources.del
        Me.btn_Delete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Delete.Name = "btn_Delete"
        Me.btn_Delete.Size = New System.Drawing.Size(45, 37)
        Me.btn_Delete.Text = "Delete"
        Me.btn_Delete.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btn_Clear
        '
        Me.btn_Clear.Image = My.Resources.Resources.del
        Me.btn_Clear.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Clear.Name = "btn_Clear"
        Me.btn_Clear.Size = New System.Drawing.Size(45, 37)
        Me.btn_Clear.Text = "Clear"
        Me.btn_Clear.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'btn_Refresh
        '
        Me.btn_Refresh.Image = My.Resources.Resources.refresh
        Me.btn_Refresh.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_Refresh.Name = "btn_Refresh"
        Me.btn_Refresh.Size = New System.Drawing.Size(45, 37)
        Me.btn_Refresh.Text = "Refresh"
        Me.btn_Refresh.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 40)
        '
        'spl_Main
        '
        Me.spl_Main.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spl_Main.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.spl_Main.Location = New System.Drawing.Point(0, 40)
        Me.spl_Main.Name = "spl_Main"
        '
        'spl_Main.Panel2
        '
        Me.spl_Main.Panel2.AutoScroll = True
        Me.spl_Main.Panel2.Controls.Add(Me.TableLayoutPanel1)
        Me.spl_Main.Size = New System.Drawing.Size(605, 502)
        Me.spl_Main.SplitterDistance = 261
        Me.spl_Main.TabIndex = 1
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 120.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 210.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.lbl_TerminalID, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.txt_TerminalID, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lbl_Name, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.txt_Name, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lbl_TerminalType, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.cbo_TerminalType, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.lbl_IPAddress, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.txt_IPAddress, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.lbl_Port, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.txt_Port, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.lbl_SerialNo, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.txt_SerialNo, 1, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.lbl_Department, 0, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.txt_Department, 1, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.lbl_Note, 0, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.txt_Note, 1, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.chk_IsTA, 1, 8)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(6, 6)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 9
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(330, 243)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'lbl_TerminalID
        '
        Me.lbl_TerminalID.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_TerminalID.Name = "lbl_TerminalID"
        Me.lbl_TerminalID.Size = New System.Drawing.Size(114, 12)
        Me.lbl_TerminalID.TabIndex = 0
        Me.lbl_TerminalID.Text = "TerminalID"
        '
        'txt_TerminalID
        '
        Me.txt_TerminalID.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_TerminalID.Name = "txt_TerminalID"
        Me.txt_TerminalID.Size = New System.Drawing.Size(200, 21)
        Me.txt_TerminalID.TabIndex = 1
        '
        'lbl_Name
        '
        Me.lbl_Name.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_Name.Name = "lbl_Name"
        Me.lbl_Name.Size = New System.Drawing.Size(114, 12)
        Me.lbl_Name.TabIndex = 2
        Me.lbl_Name.Text = "Name"
        '
        'txt_Name
        '
        Me.txt_Name.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_Name.Name = "txt_Name"
        Me.txt_Name.Size = New System.Drawing.Size(200, 21)
        Me.txt_Name.TabIndex = 3
        '
        'lbl_TerminalType
        '
        Me.lbl_TerminalType.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_TerminalType.Name = "lbl_TerminalType"
        Me.lbl_TerminalType.Size = New System.Drawing.Size(114, 12)
        Me.lbl_TerminalType.TabIndex = 4
        Me.lbl_TerminalType.Text = "TerminalType"
        '
        'cbo_TerminalType
        '
        Me.cbo_TerminalType.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbo_TerminalType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_TerminalType.FormattingEnabled = True
        Me.cbo_TerminalType.Name = "cbo_TerminalType"
        Me.cbo_TerminalType.Size = New System.Drawing.Size(200, 21)
        Me.cbo_TerminalType.TabIndex = 5
        '
        'lbl_IPAddress
        '
        Me.lbl_IPAddress.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_IPAddress.Name = "lbl_IPAddress"
        Me.lbl_IPAddress.Size = New System.Drawing.Size(114, 12)
        Me.lbl_IPAddress.TabIndex = 6
        Me.lbl_IPAddress.Text = "IPAddress"
        '
        'txt_IPAddress
        '
        Me.txt_IPAddress.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_IPAddress.Name = "txt_IPAddress"
        Me.txt_IPAddress.Size = New System.Drawing.Size(200, 21)
        Me.txt_IPAddress.TabIndex = 7
        '
        'lbl_Port
        '
        Me.lbl_Port.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_Port.Name = "lbl_Port"
        Me.lbl_Port.Size = New System.Drawing.Size(114, 12)
        Me.lbl_Port.TabIndex = 8
        Me.lbl_Port.Text = "Port"
        '
        'txt_Port
        '
        Me.txt_Port.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_Port.Name = "txt_Port"
        Me.txt_Port.Size = New System.Drawing.Size(200, 21)
        Me.txt_Port.TabIndex = 9
        '
        'lbl_SerialNo
        '
        Me.lbl_SerialNo.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_SerialNo.Name = "lbl_SerialNo"
        Me.lbl_SerialNo.Size = New System.Drawing.Size(114, 12)
        Me.lbl_SerialNo.TabIndex = 10
        Me.lbl_SerialNo.Text = "SerialNo"
        '
        'txt_SerialNo
        '
        Me.txt_SerialNo.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_SerialNo.Name = "txt_SerialNo"
        Me.txt_SerialNo.Size = New System.Drawing.Size(200, 21)
        Me.txt_SerialNo.TabIndex = 11
        '
        'lbl_Department
        '
        Me.lbl_Department.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_Department.Name = "lbl_Department"
        Me.lbl_Department.Size = New System.Drawing.Size(114, 12)
        Me.lbl_Department.TabIndex = 12
        Me.lbl_Department.Text = "Department"
        '
        'txt_Department
        '
        Me.txt_Department.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_Department.Name = "txt_Department"
        Me.txt_Department.Size = New System.Drawing.Size(200, 21)
        Me.txt_Department.TabIndex = 13
        '
        'lbl_Note
        '
        Me.lbl_Note.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbl_Note.Name = "lbl_Note"
        Me.lbl_Note.Size = New System.Drawing.Size(114, 12)
        Me.lbl_Note.TabIndex = 14
        Me.lbl_Note.Text = "Note"
        '
        'txt_Note
        '
        Me.txt_Note.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_Note.Name = "txt_Note"
        Me.txt_Note.Size = New System.Drawing.Size(200, 21)
        Me.txt_Note.TabIndex = 15
        '
        'chk_IsTA
        '
        Me.chk_IsTA.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chk_IsTA.Name = "chk_IsTA"
        Me.chk_IsTA.Size = New System.Drawing.Size(200, 16)
        Me.chk_IsTA.TabIndex = 16
        Me.chk_IsTA.Text = "For time attendance"
        Me.chk_IsTA.UseVisualStyleBackColor = True
        '
        'frm_terminal
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(605, 542)
        Me.Controls.Add(Me.spl_Main)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Name = "frm_terminal"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Tag = "201"
        Me.Text = "Terminal"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.spl_Main.Panel2.ResumeLayout(False)
        Me.spl_Main.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents btn_Add As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Modify As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Delete As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_Clear As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_Refresh As System.Windows.Forms.ToolStripButton
    Friend WithEvents spl_Main As System.Windows.Forms.SplitContainer
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lbl_TerminalID As System.Windows.Forms.Label
    Friend WithEvents txt_TerminalID As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Name As System.Windows.Forms.Label
    Friend WithEvents txt_Name As System.Windows.Forms.TextBox
    Friend WithEvents lbl_TerminalType As System.Windows.Forms.Label
    Friend WithEvents cbo_TerminalType As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_IPAddress As System.Windows.Forms.Label
    Friend WithEvents txt_IPAddress As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Port As System.Windows.Forms.Label
    Friend WithEvents txt_Port As System.Windows.Forms.TextBox
    Friend WithEvents lbl_SerialNo As System.Windows.Forms.Label
    Friend WithEvents txt_SerialNo As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Department As System.Windows.Forms.Label
    Friend WithEvents txt_Department As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Note As System.Windows.Forms.Label
    Friend WithEvents txt_Note As System.Windows.Forms.TextBox
    Friend WithEvents chk_IsTA As System.Windows.Forms.CheckBox
End Class
