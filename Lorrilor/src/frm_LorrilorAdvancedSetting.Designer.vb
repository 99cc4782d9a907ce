<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_LorrilorAdvancedSetting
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
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.Tab_Display = New System.Windows.Forms.TabPage()
        Me.cbo_DisplayStyle = New System.Windows.Forms.ComboBox()
        Me.lbl_DisplayStyle = New System.Windows.Forms.Label()
        Me.grb_LeftBar = New System.Windows.Forms.GroupBox()
        Me.rad_LeftBar_Tree = New System.Windows.Forms.RadioButton()
        Me.rad_LeftBar_None = New System.Windows.Forms.RadioButton()
        Me.rad_LeftBar_Icon = New System.Windows.Forms.RadioButton()
        Me.grb_display_language = New System.Windows.Forms.GroupBox()
        Me.btn_display_custom_Lang = New System.Windows.Forms.Button()
        Me.cbo_Language = New System.Windows.Forms.ComboBox()
        Me.lbl_display_language = New System.Windows.Forms.Label()
        Me.Tab_Network = New System.Windows.Forms.TabPage()
        Me.rad_ManualIP = New System.Windows.Forms.RadioButton()
        Me.rad_AutoIP = New System.Windows.Forms.RadioButton()
        Me.lbl_MaxmiumAuxiliaryThread = New System.Windows.Forms.Label()
        Me.lbl_ListenIP = New System.Windows.Forms.Label()
        Me.lbl_ServerIP = New System.Windows.Forms.Label()
        Me.lbl_ServerPort = New System.Windows.Forms.Label()
        Me.lbl_TcpPort = New System.Windows.Forms.Label()
        Me.txt_ListenIP = New System.Windows.Forms.TextBox()
        Me.txt_ServerIP = New System.Windows.Forms.TextBox()
        Me.txt_ThreadAmount = New System.Windows.Forms.TextBox()
        Me.txt_ServerPort = New System.Windows.Forms.TextBox()
        Me.txt_ListenPort = New System.Windows.Forms.TextBox()
        Me.btn_OK = New System.Windows.Forms.Button()
        Me.btn_Cancel = New System.Windows.Forms.Button()
        Me.TabControl1.SuspendLayout()
        Me.Tab_Display.SuspendLayout()
        Me.grb_LeftBar.SuspendLayout()
        Me.grb_display_language.SuspendLayout()
        Me.Tab_Network.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.Tab_Display)
        Me.TabControl1.Controls.Add(Me.Tab_Network)
        Me.TabControl1.Location = New System.Drawing.Point(12, 12)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(447, 319)
        Me.TabControl1.TabIndex = 0
        '
        'Tab_Display
        '
        Me.Tab_Display.Controls.Add(Me.cbo_DisplayStyle)
        Me.Tab_Display.Controls.Add(Me.lbl_DisplayStyle)
        Me.Tab_Display.Controls.Add(Me.grb_LeftBar)
        Me.Tab_Display.Controls.Add(Me.grb_display_language)
        Me.Tab_Display.Location = New System.Drawing.Point(4, 21)
        Me.Tab_Display.Name = "Tab_Display"
        Me.Tab_Display.Padding = New System.Windows.Forms.Padding(3)
        Me.Tab_Display.Size = New System.Drawing.Size(439, 294)
        Me.Tab_Display.TabIndex = 1
        Me.Tab_Display.Text = "Display"
        Me.Tab_Display.UseVisualStyleBackColor = True
        '
        'cbo_DisplayStyle
        '
        Me.cbo_DisplayStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_DisplayStyle.FormattingEnabled = True
        Me.cbo_DisplayStyle.Location = New System.Drawing.Point(36, 268)
        Me.cbo_DisplayStyle.Name = "cbo_DisplayStyle"
        Me.cbo_DisplayStyle.Size = New System.Drawing.Size(131, 20)
        Me.cbo_DisplayStyle.TabIndex = 5
        Me.cbo_DisplayStyle.Visible = False
        '
        'lbl_DisplayStyle
        '
        Me.lbl_DisplayStyle.AutoSize = True
        Me.lbl_DisplayStyle.Location = New System.Drawing.Point(34, 253)
        Me.lbl_DisplayStyle.Name = "lbl_DisplayStyle"
        Me.lbl_DisplayStyle.Size = New System.Drawing.Size(83, 12)
        Me.lbl_DisplayStyle.TabIndex = 4
        Me.lbl_DisplayStyle.Text = "Display Style"
        Me.lbl_DisplayStyle.Visible = False
        '
        'grb_LeftBar
        '
        Me.grb_LeftBar.Controls.Add(Me.rad_LeftBar_Tree)
        Me.grb_LeftBar.Controls.Add(Me.rad_LeftBar_None)
        Me.grb_LeftBar.Controls.Add(Me.rad_LeftBar_Icon)
        Me.grb_LeftBar.Location = New System.Drawing.Point(10, 6)
        Me.grb_LeftBar.Name = "grb_LeftBar"
        Me.grb_LeftBar.Size = New System.Drawing.Size(417, 82)
        Me.grb_LeftBar.TabIndex = 3
        Me.grb_LeftBar.TabStop = False
        Me.grb_LeftBar.Text = "Left Bar"
        '
        'rad_LeftBar_Tree
        '
        Me.rad_LeftBar_Tree.AutoSize = True
        Me.rad_LeftBar_Tree.Location = New System.Drawing.Point(26, 60)
        Me.rad_LeftBar_Tree.Name = "rad_LeftBar_Tree"
        Me.rad_LeftBar_Tree.Size = New System.Drawing.Size(125, 16)
        Me.rad_LeftBar_Tree.TabIndex = 0
        Me.rad_LeftBar_Tree.TabStop = True
        Me.rad_LeftBar_Tree.Text = "Display with tree"
        Me.rad_LeftBar_Tree.UseVisualStyleBackColor = True
        '
        'rad_LeftBar_None
        '
        Me.rad_LeftBar_None.AutoSize = True
        Me.rad_LeftBar_None.Location = New System.Drawing.Point(26, 14)
        Me.rad_LeftBar_None.Name = "rad_LeftBar_None"
        Me.rad_LeftBar_None.Size = New System.Drawing.Size(107, 16)
        Me.rad_LeftBar_None.TabIndex = 0
        Me.rad_LeftBar_None.TabStop = True
        Me.rad_LeftBar_None.Text = "Do not display"
        Me.rad_LeftBar_None.UseVisualStyleBackColor = True
        '
        'rad_LeftBar_Icon
        '
        Me.rad_LeftBar_Icon.AutoSize = True
        Me.rad_LeftBar_Icon.Location = New System.Drawing.Point(26, 36)
        Me.rad_LeftBar_Icon.Name = "rad_LeftBar_Icon"
        Me.rad_LeftBar_Icon.Size = New System.Drawing.Size(125, 16)
        Me.rad_LeftBar_Icon.TabIndex = 0
        Me.rad_LeftBar_Icon.TabStop = True
        Me.rad_LeftBar_Icon.Text = "Display with Icon"
        Me.rad_LeftBar_Icon.UseVisualStyleBackColor = True
        '
        'grb_display_language
        '
        Me.grb_display_language.Controls.Add(Me.btn_display_custom_Lang)
        Me.grb_display_language.Controls.Add(Me.cbo_Language)
        Me.grb_display_language.Controls.Add(Me.lbl_display_language)
        Me.grb_display_language.Location = New System.Drawing.Point(10, 94)
        Me.grb_display_language.Name = "grb_display_language"
        Me.grb_display_language.Size = New System.Drawing.Size(417, 92)
        Me.grb_display_language.TabIndex = 2
        Me.grb_display_language.TabStop = False
        Me.grb_display_language.Text = "Language"
        '
        'btn_display_custom_Lang
        '
        Me.btn_display_custom_Lang.Location = New System.Drawing.Point(271, 62)
        Me.btn_display_custom_Lang.Name = "btn_display_custom_Lang"
        Me.btn_display_custom_Lang.Size = New System.Drawing.Size(138, 23)
        Me.btn_display_custom_Lang.TabIndex = 3
        Me.btn_display_custom_Lang.Text = "Custom Language"
        Me.btn_display_custom_Lang.UseVisualStyleBackColor = True
        '
        'cbo_Language
        '
        Me.cbo_Language.DropDownHeight = 300
        Me.cbo_Language.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_Language.FormattingEnabled = True
        Me.cbo_Language.IntegralHeight = False
        Me.cbo_Language.Location = New System.Drawing.Point(26, 37)
        Me.cbo_Language.Name = "cbo_Language"
        Me.cbo_Language.Size = New System.Drawing.Size(383, 20)
        Me.cbo_Language.Sorted = True
        Me.cbo_Language.TabIndex = 2
        '
        'lbl_display_language
        '
        Me.lbl_display_language.AutoSize = True
        Me.lbl_display_language.Location = New System.Drawing.Point(24, 23)
        Me.lbl_display_language.Name = "lbl_display_language"
        Me.lbl_display_language.Size = New System.Drawing.Size(107, 12)
        Me.lbl_display_language.TabIndex = 1
        Me.lbl_display_language.Text = "DisplayedLanguage"
        Me.lbl_display_language.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Tab_Network
        '
        Me.Tab_Network.Controls.Add(Me.rad_ManualIP)
        Me.Tab_Network.Controls.Add(Me.rad_AutoIP)
        Me.Tab_Network.Controls.Add(Me.lbl_MaxmiumAuxiliaryThread)
        Me.Tab_Network.Controls.Add(Me.lbl_ListenIP)
        Me.Tab_Network.Controls.Add(Me.lbl_ServerIP)
        Me.Tab_Network.Controls.Add(Me.lbl_ServerPort)
        Me.Tab_Network.Controls.Add(Me.lbl_TcpPort)
        Me.Tab_Network.Controls.Add(Me.txt_ListenIP)
        Me.Tab_Network.Controls.Add(Me.txt_ServerIP)
        Me.Tab_Network.Controls.Add(Me.txt_ThreadAmount)
        Me.Tab_Network.Controls.Add(Me.txt_ServerPort)
        Me.Tab_Network.Controls.Add(Me.txt_ListenPort)
        Me.Tab_Network.Location = New System.Drawing.Point(4, 21)
        Me.Tab_Network.Name = "Tab_Network"
        Me.Tab_Network.Size = New System.Drawing.Size(439, 294)
        Me.Tab_Network.TabIndex = 2
        Me.Tab_Network.Text = "Network"
        Me.Tab_Network.UseVisualStyleBackColor = True
        '
        'rad_ManualIP
        '
        Me.rad_ManualIP.AutoSize = True
        Me.rad_ManualIP.Location = New System.Drawing.Point(126, 214)
        Me.rad_ManualIP.Name = "rad_ManualIP"
        Me.rad_ManualIP.Size = New System.Drawing.Size(59, 16)
        Me.rad_ManualIP.TabIndex = 2
        Me.rad_ManualIP.TabStop = True
        Me.rad_ManualIP.Text = "Manual"
        Me.rad_ManualIP.UseVisualStyleBackColor = True
        Me.rad_ManualIP.Visible = False
        '
        'rad_AutoIP
        '
        Me.rad_AutoIP.AutoSize = True
        Me.rad_AutoIP.Location = New System.Drawing.Point(37, 213)
        Me.rad_AutoIP.Name = "rad_AutoIP"
        Me.rad_AutoIP.Size = New System.Drawing.Size(47, 16)
        Me.rad_AutoIP.TabIndex = 2
        Me.rad_AutoIP.TabStop = True
        Me.rad_AutoIP.Text = "Auto"
        Me.rad_AutoIP.UseVisualStyleBackColor = True
        Me.rad_AutoIP.Visible = False
        '
        'lbl_MaxmiumAuxiliaryThread
        '
        Me.lbl_MaxmiumAuxiliaryThread.AutoSize = True
        Me.lbl_MaxmiumAuxiliaryThread.Location = New System.Drawing.Point(35, 87)
        Me.lbl_MaxmiumAuxiliaryThread.Name = "lbl_MaxmiumAuxiliaryThread"
        Me.lbl_MaxmiumAuxiliaryThread.Size = New System.Drawing.Size(137, 12)
        Me.lbl_MaxmiumAuxiliaryThread.TabIndex = 1
        Me.lbl_MaxmiumAuxiliaryThread.Text = "MaxmiumAuxiliaryThread"
        '
        'lbl_ListenIP
        '
        Me.lbl_ListenIP.AutoSize = True
        Me.lbl_ListenIP.Location = New System.Drawing.Point(35, 197)
        Me.lbl_ListenIP.Name = "lbl_ListenIP"
        Me.lbl_ListenIP.Size = New System.Drawing.Size(59, 12)
        Me.lbl_ListenIP.TabIndex = 1
        Me.lbl_ListenIP.Text = "Listen IP"
        Me.lbl_ListenIP.Visible = False
        '
        'lbl_ServerIP
        '
        Me.lbl_ServerIP.AutoSize = True
        Me.lbl_ServerIP.Location = New System.Drawing.Point(35, 26)
        Me.lbl_ServerIP.Name = "lbl_ServerIP"
        Me.lbl_ServerIP.Size = New System.Drawing.Size(59, 12)
        Me.lbl_ServerIP.TabIndex = 1
        Me.lbl_ServerIP.Text = "Server IP"
        '
        'lbl_ServerPort
        '
        Me.lbl_ServerPort.AutoSize = True
        Me.lbl_ServerPort.Location = New System.Drawing.Point(268, 26)
        Me.lbl_ServerPort.Name = "lbl_ServerPort"
        Me.lbl_ServerPort.Size = New System.Drawing.Size(71, 12)
        Me.lbl_ServerPort.TabIndex = 1
        Me.lbl_ServerPort.Text = "Server Port"
        '
        'lbl_TcpPort
        '
        Me.lbl_TcpPort.AutoSize = True
        Me.lbl_TcpPort.Location = New System.Drawing.Point(35, 250)
        Me.lbl_TcpPort.Name = "lbl_TcpPort"
        Me.lbl_TcpPort.Size = New System.Drawing.Size(83, 12)
        Me.lbl_TcpPort.TabIndex = 1
        Me.lbl_TcpPort.Text = "Terminal Port"
        Me.lbl_TcpPort.Visible = False
        '
        'txt_ListenIP
        '
        Me.txt_ListenIP.Location = New System.Drawing.Point(205, 213)
        Me.txt_ListenIP.Name = "txt_ListenIP"
        Me.txt_ListenIP.Size = New System.Drawing.Size(100, 21)
        Me.txt_ListenIP.TabIndex = 0
        Me.txt_ListenIP.Visible = False
        '
        'txt_ServerIP
        '
        Me.txt_ServerIP.Location = New System.Drawing.Point(37, 41)
        Me.txt_ServerIP.Name = "txt_ServerIP"
        Me.txt_ServerIP.Size = New System.Drawing.Size(135, 21)
        Me.txt_ServerIP.TabIndex = 0
        '
        'txt_ThreadAmount
        '
        Me.txt_ThreadAmount.Location = New System.Drawing.Point(37, 102)
        Me.txt_ThreadAmount.Name = "txt_ThreadAmount"
        Me.txt_ThreadAmount.Size = New System.Drawing.Size(135, 21)
        Me.txt_ThreadAmount.TabIndex = 2
        Me.txt_ThreadAmount.Text = "25"
        '
        'txt_ServerPort
        '
        Me.txt_ServerPort.Location = New System.Drawing.Point(270, 41)
        Me.txt_ServerPort.Name = "txt_ServerPort"
        Me.txt_ServerPort.Size = New System.Drawing.Size(100, 21)
        Me.txt_ServerPort.TabIndex = 1
        Me.txt_ServerPort.Text = "2002"
        '
        'txt_ListenPort
        '
        Me.txt_ListenPort.Location = New System.Drawing.Point(37, 265)
        Me.txt_ListenPort.Name = "txt_ListenPort"
        Me.txt_ListenPort.Size = New System.Drawing.Size(100, 21)
        Me.txt_ListenPort.TabIndex = 0
        Me.txt_ListenPort.Text = "2000"
        Me.txt_ListenPort.Visible = False
        '
        'btn_OK
        '
        Me.btn_OK.Location = New System.Drawing.Point(299, 337)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(75, 23)
        Me.btn_OK.TabIndex = 1
        Me.btn_OK.Text = "OK"
        Me.btn_OK.UseVisualStyleBackColor = True
        '
        'btn_Cancel
        '
        Me.btn_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_Cancel.Location = New System.Drawing.Point(380, 337)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(75, 23)
        Me.btn_Cancel.TabIndex = 1
        Me.btn_Cancel.Text = "Cancel"
        Me.btn_Cancel.UseVisualStyleBackColor = True
        '
        'frm_LorrilorAdvancedSetting
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btn_Cancel
        Me.ClientSize = New System.Drawing.Size(483, 368)
        Me.Controls.Add(Me.btn_Cancel)
        Me.Controls.Add(Me.btn_OK)
        Me.Controls.Add(Me.TabControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_LorrilorAdvancedSetting"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Tag = "519"
        Me.Text = "Lorrilor Advanced Setting"
        Me.TabControl1.ResumeLayout(False)
        Me.Tab_Display.ResumeLayout(False)
        Me.Tab_Display.PerformLayout()
        Me.grb_LeftBar.ResumeLayout(False)
        Me.grb_LeftBar.PerformLayout()
        Me.grb_display_language.ResumeLayout(False)
        Me.grb_display_language.PerformLayout()
        Me.Tab_Network.ResumeLayout(False)
        Me.Tab_Network.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents Tab_Display As System.Windows.Forms.TabPage
    Friend WithEvents Tab_Network As System.Windows.Forms.TabPage
    Friend WithEvents btn_OK As System.Windows.Forms.Button
    Friend WithEvents btn_Cancel As System.Windows.Forms.Button
    Friend WithEvents lbl_MaxmiumAuxiliaryThread As System.Windows.Forms.Label
    Friend WithEvents lbl_TcpPort As System.Windows.Forms.Label
    Friend WithEvents txt_ListenPort As System.Windows.Forms.TextBox
    Friend WithEvents txt_ThreadAmount As System.Windows.Forms.TextBox
    Friend WithEvents lbl_ListenIP As System.Windows.Forms.Label
    Friend WithEvents txt_ListenIP As System.Windows.Forms.TextBox
    Friend WithEvents rad_ManualIP As System.Windows.Forms.RadioButton
    Friend WithEvents rad_AutoIP As System.Windows.Forms.RadioButton
    Friend WithEvents grb_display_language As System.Windows.Forms.GroupBox
    Friend WithEvents btn_display_custom_Lang As System.Windows.Forms.Button
    Friend WithEvents cbo_Language As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_display_language As System.Windows.Forms.Label
    Friend WithEvents grb_LeftBar As System.Windows.Forms.GroupBox
    Friend WithEvents rad_LeftBar_Tree As System.Windows.Forms.RadioButton
    Friend WithEvents rad_LeftBar_None As System.Windows.Forms.RadioButton
    Friend WithEvents rad_LeftBar_Icon As System.Windows.Forms.RadioButton
    Friend WithEvents cbo_DisplayStyle As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_DisplayStyle As System.Windows.Forms.Label
    Friend WithEvents lbl_ServerPort As System.Windows.Forms.Label
    Friend WithEvents txt_ServerPort As System.Windows.Forms.TextBox
    Friend WithEvents lbl_ServerIP As System.Windows.Forms.Label
    Friend WithEvents txt_ServerIP As System.Windows.Forms.TextBox
End Class
