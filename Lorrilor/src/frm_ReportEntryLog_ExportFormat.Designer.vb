<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_ReportEntryLog_ExportFormat
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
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
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.Tab_txt = New System.Windows.Forms.TabPage()
        Me.chk_ColumnHeaderVisible_txt = New System.Windows.Forms.CheckBox()
        Me.grp_Symbol_Text = New System.Windows.Forms.GroupBox()
        Me.btn_AddSymbol_TXT = New System.Windows.Forms.Button()
        Me.txt_Symbol_TXT = New System.Windows.Forms.TextBox()
        Me.lbl_Symbol_Text = New System.Windows.Forms.Label()
        Me.grp_Preview_Text = New System.Windows.Forms.GroupBox()
        Me.btn_Clear_Txt = New System.Windows.Forms.Button()
        Me.btn_Undo_TXT = New System.Windows.Forms.Button()
        Me.txt_PreviewTXT = New System.Windows.Forms.TextBox()
        Me.grp_SelectFeild_Text = New System.Windows.Forms.GroupBox()
        Me.btn_AddFeild_TXT = New System.Windows.Forms.Button()
        Me.lbl_AvailableFeild_Text = New System.Windows.Forms.Label()
        Me.lbl_Digit_Text = New System.Windows.Forms.Label()
        Me.cbo_Digit_TXT = New System.Windows.Forms.ComboBox()
        Me.cbo_Feild_TXT = New System.Windows.Forms.ComboBox()
        Me.Tab_Excel = New System.Windows.Forms.TabPage()
        Me.chk_ColumnHeaderVisible_Excel = New System.Windows.Forms.CheckBox()
        Me.grp_Preview_Excel = New System.Windows.Forms.GroupBox()
        Me.dgv_Excel = New System.Windows.Forms.DataGridView()
        Me.btn_Clear_Excel = New System.Windows.Forms.Button()
        Me.btn_Undo_Excel = New System.Windows.Forms.Button()
        Me.grp_SelectFeild_Excel = New System.Windows.Forms.GroupBox()
        Me.btn_AddFeild_Excel = New System.Windows.Forms.Button()
        Me.lbl_AvailableFeild_Excel = New System.Windows.Forms.Label()
        Me.cbo_Feild_Excel = New System.Windows.Forms.ComboBox()
        Me.Tab_Access = New System.Windows.Forms.TabPage()
        Me.grp_Preview_Access = New System.Windows.Forms.GroupBox()
        Me.dgv_Access = New System.Windows.Forms.DataGridView()
        Me.btn_Clear_Access = New System.Windows.Forms.Button()
        Me.btn_Undo_Access = New System.Windows.Forms.Button()
        Me.grp_SelectFeild_Access = New System.Windows.Forms.GroupBox()
        Me.btn_AddFeild_Access = New System.Windows.Forms.Button()
        Me.lbl_AvailableFeild_Access = New System.Windows.Forms.Label()
        Me.cbo_Feild_Access = New System.Windows.Forms.ComboBox()
        Me.TabControl1.SuspendLayout()
        Me.Tab_txt.SuspendLayout()
        Me.grp_Symbol_Text.SuspendLayout()
        Me.grp_Preview_Text.SuspendLayout()
        Me.grp_SelectFeild_Text.SuspendLayout()
        Me.Tab_Excel.SuspendLayout()
        Me.grp_Preview_Excel.SuspendLayout()
        CType(Me.dgv_Excel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_SelectFeild_Excel.SuspendLayout()
        Me.Tab_Access.SuspendLayout()
        Me.grp_Preview_Access.SuspendLayout()
        CType(Me.dgv_Access, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grp_SelectFeild_Access.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(302, 308)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(383, 308)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.Tab_txt)
        Me.TabControl1.Controls.Add(Me.Tab_Excel)
        Me.TabControl1.Controls.Add(Me.Tab_Access)
        Me.TabControl1.Location = New System.Drawing.Point(12, 12)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(446, 290)
        Me.TabControl1.TabIndex = 2
        '
        'Tab_txt
        '
        Me.Tab_txt.Controls.Add(Me.chk_ColumnHeaderVisible_txt)
        Me.Tab_txt.Controls.Add(Me.grp_Symbol_Text)
        Me.Tab_txt.Controls.Add(Me.grp_Preview_Text)
        Me.Tab_txt.Controls.Add(Me.grp_SelectFeild_Text)
        Me.Tab_txt.Location = New System.Drawing.Point(4, 21)
        Me.Tab_txt.Name = "Tab_txt"
        Me.Tab_txt.Padding = New System.Windows.Forms.Padding(3)
        Me.Tab_txt.Size = New System.Drawing.Size(438, 265)
        Me.Tab_txt.TabIndex = 0
        Me.Tab_txt.Text = "Text"
        Me.Tab_txt.UseVisualStyleBackColor = True
        '
        'chk_ColumnHeaderVisible_txt
        '
        Me.chk_ColumnHeaderVisible_txt.AutoSize = True
        Me.chk_ColumnHeaderVisible_txt.Location = New System.Drawing.Point(26, 246)
        Me.chk_ColumnHeaderVisible_txt.Name = "chk_ColumnHeaderVisible_txt"
        Me.chk_ColumnHeaderVisible_txt.Size = New System.Drawing.Size(150, 16)
        Me.chk_ColumnHeaderVisible_txt.TabIndex = 3
        Me.chk_ColumnHeaderVisible_txt.Text = "Column Header Visible"
        Me.chk_ColumnHeaderVisible_txt.UseVisualStyleBackColor = True
        '
        'grp_Symbol_Text
        '
        Me.grp_Symbol_Text.Controls.Add(Me.btn_AddSymbol_TXT)
        Me.grp_Symbol_Text.Controls.Add(Me.txt_Symbol_TXT)
        Me.grp_Symbol_Text.Controls.Add(Me.lbl_Symbol_Text)
        Me.grp_Symbol_Text.Location = New System.Drawing.Point(9, 88)
        Me.grp_Symbol_Text.Name = "grp_Symbol_Text"
        Me.grp_Symbol_Text.Size = New System.Drawing.Size(418, 56)
        Me.grp_Symbol_Text.TabIndex = 2
        Me.grp_Symbol_Text.TabStop = False
        Me.grp_Symbol_Text.Text = "Optional"
        '
        'btn_AddSymbol_TXT
        '
        Me.btn_AddSymbol_TXT.Location = New System.Drawing.Point(334, 28)
        Me.btn_AddSymbol_TXT.Name = "btn_AddSymbol_TXT"
        Me.btn_AddSymbol_TXT.Size = New System.Drawing.Size(75, 23)
        Me.btn_AddSymbol_TXT.TabIndex = 2
        Me.btn_AddSymbol_TXT.Text = "Add"
        Me.btn_AddSymbol_TXT.UseVisualStyleBackColor = True
        '
        'txt_Symbol_TXT
        '
        Me.txt_Symbol_TXT.Location = New System.Drawing.Point(17, 30)
        Me.txt_Symbol_TXT.Name = "txt_Symbol_TXT"
        Me.txt_Symbol_TXT.Size = New System.Drawing.Size(121, 21)
        Me.txt_Symbol_TXT.TabIndex = 1
        '
        'lbl_Symbol_Text
        '
        Me.lbl_Symbol_Text.AutoSize = True
        Me.lbl_Symbol_Text.Location = New System.Drawing.Point(15, 15)
        Me.lbl_Symbol_Text.Name = "lbl_Symbol_Text"
        Me.lbl_Symbol_Text.Size = New System.Drawing.Size(83, 12)
        Me.lbl_Symbol_Text.TabIndex = 0
        Me.lbl_Symbol_Text.Text = "Insert Symbol"
        '
        'grp_Preview_Text
        '
        Me.grp_Preview_Text.Controls.Add(Me.btn_Clear_Txt)
        Me.grp_Preview_Text.Controls.Add(Me.btn_Undo_TXT)
        Me.grp_Preview_Text.Controls.Add(Me.txt_PreviewTXT)
        Me.grp_Preview_Text.Location = New System.Drawing.Point(9, 150)
        Me.grp_Preview_Text.Name = "grp_Preview_Text"
        Me.grp_Preview_Text.Size = New System.Drawing.Size(418, 80)
        Me.grp_Preview_Text.TabIndex = 2
        Me.grp_Preview_Text.TabStop = False
        Me.grp_Preview_Text.Text = "Preview"
        '
        'btn_Clear_Txt
        '
        Me.btn_Clear_Txt.Location = New System.Drawing.Point(334, 45)
        Me.btn_Clear_Txt.Name = "btn_Clear_Txt"
        Me.btn_Clear_Txt.Size = New System.Drawing.Size(75, 23)
        Me.btn_Clear_Txt.TabIndex = 2
        Me.btn_Clear_Txt.Text = "Clear"
        Me.btn_Clear_Txt.UseVisualStyleBackColor = True
        '
        'btn_Undo_TXT
        '
        Me.btn_Undo_TXT.Location = New System.Drawing.Point(334, 16)
        Me.btn_Undo_TXT.Name = "btn_Undo_TXT"
        Me.btn_Undo_TXT.Size = New System.Drawing.Size(75, 23)
        Me.btn_Undo_TXT.TabIndex = 2
        Me.btn_Undo_TXT.Text = "Undo"
        Me.btn_Undo_TXT.UseVisualStyleBackColor = True
        '
        'txt_PreviewTXT
        '
        Me.txt_PreviewTXT.Location = New System.Drawing.Point(17, 13)
        Me.txt_PreviewTXT.Multiline = True
        Me.txt_PreviewTXT.Name = "txt_PreviewTXT"
        Me.txt_PreviewTXT.ReadOnly = True
        Me.txt_PreviewTXT.Size = New System.Drawing.Size(311, 61)
        Me.txt_PreviewTXT.TabIndex = 0
        '
        'grp_SelectFeild_Text
        '
        Me.grp_SelectFeild_Text.Controls.Add(Me.btn_AddFeild_TXT)
        Me.grp_SelectFeild_Text.Controls.Add(Me.lbl_AvailableFeild_Text)
        Me.grp_SelectFeild_Text.Controls.Add(Me.lbl_Digit_Text)
        Me.grp_SelectFeild_Text.Controls.Add(Me.cbo_Digit_TXT)
        Me.grp_SelectFeild_Text.Controls.Add(Me.cbo_Feild_TXT)
        Me.grp_SelectFeild_Text.Location = New System.Drawing.Point(9, 13)
        Me.grp_SelectFeild_Text.Name = "grp_SelectFeild_Text"
        Me.grp_SelectFeild_Text.Size = New System.Drawing.Size(418, 69)
        Me.grp_SelectFeild_Text.TabIndex = 2
        Me.grp_SelectFeild_Text.TabStop = False
        Me.grp_SelectFeild_Text.Text = "Basic"
        '
        'btn_AddFeild_TXT
        '
        Me.btn_AddFeild_TXT.Location = New System.Drawing.Point(334, 29)
        Me.btn_AddFeild_TXT.Name = "btn_AddFeild_TXT"
        Me.btn_AddFeild_TXT.Size = New System.Drawing.Size(75, 23)
        Me.btn_AddFeild_TXT.TabIndex = 2
        Me.btn_AddFeild_TXT.Text = "Add"
        Me.btn_AddFeild_TXT.UseVisualStyleBackColor = True
        '
        'lbl_AvailableFeild_Text
        '
        Me.lbl_AvailableFeild_Text.AutoSize = True
        Me.lbl_AvailableFeild_Text.Location = New System.Drawing.Point(15, 17)
        Me.lbl_AvailableFeild_Text.Name = "lbl_AvailableFeild_Text"
        Me.lbl_AvailableFeild_Text.Size = New System.Drawing.Size(95, 12)
        Me.lbl_AvailableFeild_Text.TabIndex = 0
        Me.lbl_AvailableFeild_Text.Text = "Available Feild"
        '
        'lbl_Digit_Text
        '
        Me.lbl_Digit_Text.AutoSize = True
        Me.lbl_Digit_Text.Location = New System.Drawing.Point(209, 17)
        Me.lbl_Digit_Text.Name = "lbl_Digit_Text"
        Me.lbl_Digit_Text.Size = New System.Drawing.Size(35, 12)
        Me.lbl_Digit_Text.TabIndex = 0
        Me.lbl_Digit_Text.Text = "Digit"
        '
        'cbo_Digit_TXT
        '
        Me.cbo_Digit_TXT.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_Digit_TXT.FormattingEnabled = True
        Me.cbo_Digit_TXT.Location = New System.Drawing.Point(211, 32)
        Me.cbo_Digit_TXT.Name = "cbo_Digit_TXT"
        Me.cbo_Digit_TXT.Size = New System.Drawing.Size(83, 20)
        Me.cbo_Digit_TXT.TabIndex = 1
        '
        'cbo_Feild_TXT
        '
        Me.cbo_Feild_TXT.DropDownHeight = 200
        Me.cbo_Feild_TXT.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_Feild_TXT.FormattingEnabled = True
        Me.cbo_Feild_TXT.IntegralHeight = False
        Me.cbo_Feild_TXT.Location = New System.Drawing.Point(17, 32)
        Me.cbo_Feild_TXT.Name = "cbo_Feild_TXT"
        Me.cbo_Feild_TXT.Size = New System.Drawing.Size(121, 20)
        Me.cbo_Feild_TXT.TabIndex = 1
        '
        'Tab_Excel
        '
        Me.Tab_Excel.Controls.Add(Me.chk_ColumnHeaderVisible_Excel)
        Me.Tab_Excel.Controls.Add(Me.grp_Preview_Excel)
        Me.Tab_Excel.Controls.Add(Me.grp_SelectFeild_Excel)
        Me.Tab_Excel.Location = New System.Drawing.Point(4, 21)
        Me.Tab_Excel.Name = "Tab_Excel"
        Me.Tab_Excel.Padding = New System.Windows.Forms.Padding(3)
        Me.Tab_Excel.Size = New System.Drawing.Size(438, 265)
        Me.Tab_Excel.TabIndex = 1
        Me.Tab_Excel.Text = "Excel"
        Me.Tab_Excel.UseVisualStyleBackColor = True
        '
        'chk_ColumnHeaderVisible_Excel
        '
        Me.chk_ColumnHeaderVisible_Excel.AutoSize = True
        Me.chk_ColumnHeaderVisible_Excel.Location = New System.Drawing.Point(27, 90)
        Me.chk_ColumnHeaderVisible_Excel.Name = "chk_ColumnHeaderVisible_Excel"
        Me.chk_ColumnHeaderVisible_Excel.Size = New System.Drawing.Size(150, 16)
        Me.chk_ColumnHeaderVisible_Excel.TabIndex = 5
        Me.chk_ColumnHeaderVisible_Excel.Text = "Column Header Visible"
        Me.chk_ColumnHeaderVisible_Excel.UseVisualStyleBackColor = True
        '
        'grp_Preview_Excel
        '
        Me.grp_Preview_Excel.Controls.Add(Me.dgv_Excel)
        Me.grp_Preview_Excel.Controls.Add(Me.btn_Clear_Excel)
        Me.grp_Preview_Excel.Controls.Add(Me.btn_Undo_Excel)
        Me.grp_Preview_Excel.Location = New System.Drawing.Point(10, 147)
        Me.grp_Preview_Excel.Name = "grp_Preview_Excel"
        Me.grp_Preview_Excel.Size = New System.Drawing.Size(418, 105)
        Me.grp_Preview_Excel.TabIndex = 4
        Me.grp_Preview_Excel.TabStop = False
        Me.grp_Preview_Excel.Text = "Preview"
        '
        'dgv_Excel
        '
        Me.dgv_Excel.AllowUserToAddRows = False
        Me.dgv_Excel.AllowUserToDeleteRows = False
        Me.dgv_Excel.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Excel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgv_Excel.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Excel.Location = New System.Drawing.Point(17, 17)
        Me.dgv_Excel.Name = "dgv_Excel"
        Me.dgv_Excel.ReadOnly = True
        Me.dgv_Excel.RowHeadersVisible = False
        Me.dgv_Excel.RowTemplate.Height = 23
        Me.dgv_Excel.Size = New System.Drawing.Size(313, 79)
        Me.dgv_Excel.TabIndex = 3
        '
        'btn_Clear_Excel
        '
        Me.btn_Clear_Excel.Location = New System.Drawing.Point(334, 65)
        Me.btn_Clear_Excel.Name = "btn_Clear_Excel"
        Me.btn_Clear_Excel.Size = New System.Drawing.Size(75, 23)
        Me.btn_Clear_Excel.TabIndex = 2
        Me.btn_Clear_Excel.Text = "Clear"
        Me.btn_Clear_Excel.UseVisualStyleBackColor = True
        '
        'btn_Undo_Excel
        '
        Me.btn_Undo_Excel.Location = New System.Drawing.Point(334, 36)
        Me.btn_Undo_Excel.Name = "btn_Undo_Excel"
        Me.btn_Undo_Excel.Size = New System.Drawing.Size(75, 23)
        Me.btn_Undo_Excel.TabIndex = 2
        Me.btn_Undo_Excel.Text = "Undo"
        Me.btn_Undo_Excel.UseVisualStyleBackColor = True
        '
        'grp_SelectFeild_Excel
        '
        Me.grp_SelectFeild_Excel.Controls.Add(Me.btn_AddFeild_Excel)
        Me.grp_SelectFeild_Excel.Controls.Add(Me.lbl_AvailableFeild_Excel)
        Me.grp_SelectFeild_Excel.Controls.Add(Me.cbo_Feild_Excel)
        Me.grp_SelectFeild_Excel.Location = New System.Drawing.Point(10, 15)
        Me.grp_SelectFeild_Excel.Name = "grp_SelectFeild_Excel"
        Me.grp_SelectFeild_Excel.Size = New System.Drawing.Size(418, 69)
        Me.grp_SelectFeild_Excel.TabIndex = 3
        Me.grp_SelectFeild_Excel.TabStop = False
        Me.grp_SelectFeild_Excel.Text = "Basic"
        '
        'btn_AddFeild_Excel
        '
        Me.btn_AddFeild_Excel.Location = New System.Drawing.Point(334, 29)
        Me.btn_AddFeild_Excel.Name = "btn_AddFeild_Excel"
        Me.btn_AddFeild_Excel.Size = New System.Drawing.Size(75, 23)
        Me.btn_AddFeild_Excel.TabIndex = 2
        Me.btn_AddFeild_Excel.Text = "Add"
        Me.btn_AddFeild_Excel.UseVisualStyleBackColor = True
        '
        'lbl_AvailableFeild_Excel
        '
        Me.lbl_AvailableFeild_Excel.AutoSize = True
        Me.lbl_AvailableFeild_Excel.Location = New System.Drawing.Point(15, 17)
        Me.lbl_AvailableFeild_Excel.Name = "lbl_AvailableFeild_Excel"
        Me.lbl_AvailableFeild_Excel.Size = New System.Drawing.Size(95, 12)
        Me.lbl_AvailableFeild_Excel.TabIndex = 0
        Me.lbl_AvailableFeild_Excel.Text = "Available Feild"
        '
        'cbo_Feild_Excel
        '
        Me.cbo_Feild_Excel.DropDownHeight = 200
        Me.cbo_Feild_Excel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_Feild_Excel.FormattingEnabled = True
        Me.cbo_Feild_Excel.IntegralHeight = False
        Me.cbo_Feild_Excel.Location = New System.Drawing.Point(17, 32)
        Me.cbo_Feild_Excel.Name = "cbo_Feild_Excel"
        Me.cbo_Feild_Excel.Size = New System.Drawing.Size(121, 20)
        Me.cbo_Feild_Excel.TabIndex = 1
        '
        'Tab_Access
        '
        Me.Tab_Access.Controls.Add(Me.grp_Preview_Access)
        Me.Tab_Access.Controls.Add(Me.grp_SelectFeild_Access)
        Me.Tab_Access.Location = New System.Drawing.Point(4, 21)
        Me.Tab_Access.Name = "Tab_Access"
        Me.Tab_Access.Size = New System.Drawing.Size(438, 265)
        Me.Tab_Access.TabIndex = 2
        Me.Tab_Access.Text = "Access"
        Me.Tab_Access.UseVisualStyleBackColor = True
        '
        'grp_Preview_Access
        '
        Me.grp_Preview_Access.Controls.Add(Me.dgv_Access)
        Me.grp_Preview_Access.Controls.Add(Me.btn_Clear_Access)
        Me.grp_Preview_Access.Controls.Add(Me.btn_Undo_Access)
        Me.grp_Preview_Access.Location = New System.Drawing.Point(10, 147)
        Me.grp_Preview_Access.Name = "grp_Preview_Access"
        Me.grp_Preview_Access.Size = New System.Drawing.Size(418, 105)
        Me.grp_Preview_Access.TabIndex = 4
        Me.grp_Preview_Access.TabStop = False
        Me.grp_Preview_Access.Text = "Preview"
        '
        'dgv_Access
        '
        Me.dgv_Access.AllowUserToAddRows = False
        Me.dgv_Access.AllowUserToDeleteRows = False
        Me.dgv_Access.BackgroundColor = System.Drawing.Color.White
        Me.dgv_Access.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgv_Access.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv_Access.Location = New System.Drawing.Point(17, 17)
        Me.dgv_Access.Name = "dgv_Access"
        Me.dgv_Access.ReadOnly = True
        Me.dgv_Access.RowHeadersVisible = False
        Me.dgv_Access.RowTemplate.Height = 23
        Me.dgv_Access.Size = New System.Drawing.Size(313, 79)
        Me.dgv_Access.TabIndex = 4
        '
        'btn_Clear_Access
        '
        Me.btn_Clear_Access.Location = New System.Drawing.Point(334, 65)
        Me.btn_Clear_Access.Name = "btn_Clear_Access"
        Me.btn_Clear_Access.Size = New System.Drawing.Size(75, 23)
        Me.btn_Clear_Access.TabIndex = 2
        Me.btn_Clear_Access.Text = "Clear"
        Me.btn_Clear_Access.UseVisualStyleBackColor = True
        '
        'btn_Undo_Access
        '
        Me.btn_Undo_Access.Location = New System.Drawing.Point(334, 36)
        Me.btn_Undo_Access.Name = "btn_Undo_Access"
        Me.btn_Undo_Access.Size = New System.Drawing.Size(75, 23)
        Me.btn_Undo_Access.TabIndex = 2
        Me.btn_Undo_Access.Text = "Undo"
        Me.btn_Undo_Access.UseVisualStyleBackColor = True
        '
        'grp_SelectFeild_Access
        '
        Me.grp_SelectFeild_Access.Controls.Add(Me.btn_AddFeild_Access)
        Me.grp_SelectFeild_Access.Controls.Add(Me.lbl_AvailableFeild_Access)
        Me.grp_SelectFeild_Access.Controls.Add(Me.cbo_Feild_Access)
        Me.grp_SelectFeild_Access.Location = New System.Drawing.Point(10, 15)
        Me.grp_SelectFeild_Access.Name = "grp_SelectFeild_Access"
        Me.grp_SelectFeild_Access.Size = New System.Drawing.Size(418, 69)
        Me.grp_SelectFeild_Access.TabIndex = 3
        Me.grp_SelectFeild_Access.TabStop = False
        Me.grp_SelectFeild_Access.Text = "Basic"
        '
        'btn_AddFeild_Access
        '
        Me.btn_AddFeild_Access.Location = New System.Drawing.Point(334, 29)
        Me.btn_AddFeild_Access.Name = "btn_AddFeild_Access"
        Me.btn_AddFeild_Access.Size = New System.Drawing.Size(75, 23)
        Me.btn_AddFeild_Access.TabIndex = 2
        Me.btn_AddFeild_Access.Text = "Add"
        Me.btn_AddFeild_Access.UseVisualStyleBackColor = True
        '
        'lbl_AvailableFeild_Access
        '
        Me.lbl_AvailableFeild_Access.AutoSize = True
        Me.lbl_AvailableFeild_Access.Location = New System.Drawing.Point(15, 17)
        Me.lbl_AvailableFeild_Access.Name = "lbl_AvailableFeild_Access"
        Me.lbl_AvailableFeild_Access.Size = New System.Drawing.Size(95, 12)
        Me.lbl_AvailableFeild_Access.TabIndex = 0
        Me.lbl_AvailableFeild_Access.Text = "Available Feild"
        '
        'cbo_Feild_Access
        '
        Me.cbo_Feild_Access.DropDownHeight = 200
        Me.cbo_Feild_Access.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_Feild_Access.FormattingEnabled = True
        Me.cbo_Feild_Access.IntegralHeight = False
        Me.cbo_Feild_Access.Location = New System.Drawing.Point(17, 32)
        Me.cbo_Feild_Access.Name = "cbo_Feild_Access"
        Me.cbo_Feild_Access.Size = New System.Drawing.Size(121, 20)
        Me.cbo_Feild_Access.TabIndex = 1
        '
        'frm_ReportEntryLog_ExportFormat
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(481, 337)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_ReportEntryLog_ExportFormat"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Export Format"
        Me.TabControl1.ResumeLayout(False)
        Me.Tab_txt.ResumeLayout(False)
        Me.Tab_txt.PerformLayout()
        Me.grp_Symbol_Text.ResumeLayout(False)
        Me.grp_Symbol_Text.PerformLayout()
        Me.grp_Preview_Text.ResumeLayout(False)
        Me.grp_Preview_Text.PerformLayout()
        Me.grp_SelectFeild_Text.ResumeLayout(False)
        Me.grp_SelectFeild_Text.PerformLayout()
        Me.Tab_Excel.ResumeLayout(False)
        Me.Tab_Excel.PerformLayout()
        Me.grp_Preview_Excel.ResumeLayout(False)
        CType(Me.dgv_Excel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp_SelectFeild_Excel.ResumeLayout(False)
        Me.grp_SelectFeild_Excel.PerformLayout()
        Me.Tab_Access.ResumeLayout(False)
        Me.grp_Preview_Access.ResumeLayout(False)
        CType(Me.dgv_Access, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grp_SelectFeild_Access.ResumeLayout(False)
        Me.grp_SelectFeild_Access.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents Tab_txt As System.Windows.Forms.TabPage
    Friend WithEvents Tab_Excel As System.Windows.Forms.TabPage
    Friend WithEvents Tab_Access As System.Windows.Forms.TabPage
    Friend WithEvents grp_Preview_Text As System.Windows.Forms.GroupBox
    Friend WithEvents grp_SelectFeild_Text As System.Windows.Forms.GroupBox
    Friend WithEvents lbl_AvailableFeild_Text As System.Windows.Forms.Label
    Friend WithEvents lbl_Digit_Text As System.Windows.Forms.Label
    Friend WithEvents cbo_Digit_TXT As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_Feild_TXT As System.Windows.Forms.ComboBox
    Friend WithEvents grp_Symbol_Text As System.Windows.Forms.GroupBox
    Friend WithEvents txt_Symbol_TXT As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Symbol_Text As System.Windows.Forms.Label
    Friend WithEvents txt_PreviewTXT As System.Windows.Forms.TextBox
    Friend WithEvents btn_AddSymbol_TXT As System.Windows.Forms.Button
    Friend WithEvents btn_Clear_Txt As System.Windows.Forms.Button
    Friend WithEvents btn_Undo_TXT As System.Windows.Forms.Button
    Friend WithEvents btn_AddFeild_TXT As System.Windows.Forms.Button
    Friend WithEvents grp_Preview_Excel As System.Windows.Forms.GroupBox
    Friend WithEvents btn_Clear_Excel As System.Windows.Forms.Button
    Friend WithEvents btn_Undo_Excel As System.Windows.Forms.Button
    Friend WithEvents grp_SelectFeild_Excel As System.Windows.Forms.GroupBox
    Friend WithEvents btn_AddFeild_Excel As System.Windows.Forms.Button
    Friend WithEvents lbl_AvailableFeild_Excel As System.Windows.Forms.Label
    Friend WithEvents cbo_Feild_Excel As System.Windows.Forms.ComboBox
    Friend WithEvents grp_Preview_Access As System.Windows.Forms.GroupBox
    Friend WithEvents btn_Clear_Access As System.Windows.Forms.Button
    Friend WithEvents btn_Undo_Access As System.Windows.Forms.Button
    Friend WithEvents grp_SelectFeild_Access As System.Windows.Forms.GroupBox
    Friend WithEvents btn_AddFeild_Access As System.Windows.Forms.Button
    Friend WithEvents lbl_AvailableFeild_Access As System.Windows.Forms.Label
    Friend WithEvents cbo_Feild_Access As System.Windows.Forms.ComboBox
    Friend WithEvents dgv_Excel As System.Windows.Forms.DataGridView
    Friend WithEvents dgv_Access As System.Windows.Forms.DataGridView
    Friend WithEvents chk_ColumnHeaderVisible_txt As System.Windows.Forms.CheckBox
    Friend WithEvents chk_ColumnHeaderVisible_Excel As System.Windows.Forms.CheckBox

End Class
