<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_LorrilorAdvancedSetting_custom_language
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
        Me.components = New System.ComponentModel.Container()
        Me.lbl_Select_Language = New System.Windows.Forms.Label()
        Me.btn_OK = New System.Windows.Forms.Button()
        Me.btn_cancel = New System.Windows.Forms.Button()
        Me.lbl_Custom_Des = New System.Windows.Forms.Label()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.LorrilorKeyColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LorrilorValueColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txt_language = New System.Windows.Forms.TextBox()
        Me.btn_Apply = New System.Windows.Forms.Button()
        Me.txt_value = New System.Windows.Forms.TextBox()
        Me.pic_Find = New System.Windows.Forms.PictureBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btn_Export = New System.Windows.Forms.PictureBox()
        Me.btn_Import = New System.Windows.Forms.PictureBox()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pic_Find, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btn_Export, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btn_Import, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lbl_Select_Language
        '
        Me.lbl_Select_Language.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Select_Language.Location = New System.Drawing.Point(3, 58)
        Me.lbl_Select_Language.Name = "lbl_Select_Language"
        Me.lbl_Select_Language.Size = New System.Drawing.Size(94, 18)
        Me.lbl_Select_Language.TabIndex = 0
        Me.lbl_Select_Language.Text = "SelectedLanguage"
        Me.lbl_Select_Language.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'btn_OK
        '
        Me.btn_OK.Location = New System.Drawing.Point(331, 410)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(75, 23)
        Me.btn_OK.TabIndex = 1
        Me.btn_OK.Text = "OK"
        Me.btn_OK.UseVisualStyleBackColor = True
        '
        'btn_cancel
        '
        Me.btn_cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_cancel.Location = New System.Drawing.Point(493, 410)
        Me.btn_cancel.Name = "btn_cancel"
        Me.btn_cancel.Size = New System.Drawing.Size(75, 23)
        Me.btn_cancel.TabIndex = 2
        Me.btn_cancel.Text = "Cancel"
        Me.btn_cancel.UseVisualStyleBackColor = True
        '
        'lbl_Custom_Des
        '
        Me.lbl_Custom_Des.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Custom_Des.Location = New System.Drawing.Point(29, 15)
        Me.lbl_Custom_Des.Name = "lbl_Custom_Des"
        Me.lbl_Custom_Des.Size = New System.Drawing.Size(516, 31)
        Me.lbl_Custom_Des.TabIndex = 4
        Me.lbl_Custom_Des.Text = "Description"
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.BackgroundColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.DataGridView1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.LorrilorKeyColumn, Me.LorrilorValueColumn})
        Me.DataGridView1.Location = New System.Drawing.Point(13, 88)
        Me.DataGridView1.MultiSelect = False
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.RowHeadersWidth = 10
        Me.DataGridView1.RowTemplate.Height = 23
        Me.DataGridView1.Size = New System.Drawing.Size(555, 311)
        Me.DataGridView1.TabIndex = 5
        '
        'LorrilorKeyColumn
        '
        Me.LorrilorKeyColumn.DataPropertyName = "Key"
        Me.LorrilorKeyColumn.HeaderText = "Key"
        Me.LorrilorKeyColumn.Name = "LorrilorKeyColumn"
        Me.LorrilorKeyColumn.ReadOnly = True
        Me.LorrilorKeyColumn.Width = 200
        '
        'LorrilorValueColumn
        '
        Me.LorrilorValueColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.LorrilorValueColumn.DataPropertyName = "Value"
        Me.LorrilorValueColumn.HeaderText = "Value"
        Me.LorrilorValueColumn.Name = "LorrilorValueColumn"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.Label3.Location = New System.Drawing.Point(1, 49)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(580, 1)
        Me.Label3.TabIndex = 7
        '
        'txt_language
        '
        Me.txt_language.Location = New System.Drawing.Point(101, 55)
        Me.txt_language.Name = "txt_language"
        Me.txt_language.ReadOnly = True
        Me.txt_language.Size = New System.Drawing.Size(467, 21)
        Me.txt_language.TabIndex = 9
        '
        'btn_Apply
        '
        Me.btn_Apply.Location = New System.Drawing.Point(412, 410)
        Me.btn_Apply.Name = "btn_Apply"
        Me.btn_Apply.Size = New System.Drawing.Size(75, 23)
        Me.btn_Apply.TabIndex = 10
        Me.btn_Apply.Text = "Apply"
        Me.btn_Apply.UseVisualStyleBackColor = True
        '
        'txt_value
        '
        Me.txt_value.Location = New System.Drawing.Point(13, 411)
        Me.txt_value.Name = "txt_value"
        Me.txt_value.Size = New System.Drawing.Size(132, 21)
        Me.txt_value.TabIndex = 12
        '
        'pic_Find
        '
        Me.pic_Find.Image = My.Resources.Resources.find
        Me.pic_Find.Location = New System.Drawing.Point(151, 412)
        Me.pic_Find.Name = "pic_Find"
        Me.pic_Find.Size = New System.Drawing.Size(19, 19)
        Me.pic_Find.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pic_Find.TabIndex = 14
        Me.pic_Find.TabStop = False
        '
        'btn_Export
        '
        Me.btn_Export.Image = My.Resources.Resources.export
        Me.btn_Export.Location = New System.Drawing.Point(204, 412)
        Me.btn_Export.Name = "btn_Export"
        Me.btn_Export.Size = New System.Drawing.Size(19, 19)
        Me.btn_Export.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.btn_Export.TabIndex = 16
        Me.btn_Export.TabStop = False
        '
        'btn_Import
        '
        Me.btn_Import.Image = My.Resources.Resources.import
        Me.btn_Import.Location = New System.Drawing.Point(238, 412)
        Me.btn_Import.Name = "btn_Import"
        Me.btn_Import.Size = New System.Drawing.Size(19, 19)
        Me.btn_Import.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.btn_Import.TabIndex = 16
        Me.btn_Import.TabStop = False
        '
        'frm_option_custom_language
        '
        Me.AcceptButton = Me.btn_OK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btn_cancel
        Me.ClientSize = New System.Drawing.Size(580, 440)
        Me.Controls.Add(Me.btn_Import)
        Me.Controls.Add(Me.btn_Export)
        Me.Controls.Add(Me.pic_Find)
        Me.Controls.Add(Me.txt_value)
        Me.Controls.Add(Me.btn_Apply)
        Me.Controls.Add(Me.txt_language)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.lbl_Custom_Des)
        Me.Controls.Add(Me.btn_cancel)
        Me.Controls.Add(Me.btn_OK)
        Me.Controls.Add(Me.lbl_Select_Language)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_option_custom_language"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Language Text"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pic_Find, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btn_Export, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btn_Import, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbl_Select_Language As System.Windows.Forms.Label
    Friend WithEvents btn_OK As System.Windows.Forms.Button
    Friend WithEvents btn_cancel As System.Windows.Forms.Button
    Friend WithEvents lbl_Custom_Des As System.Windows.Forms.Label
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txt_language As System.Windows.Forms.TextBox
    Friend WithEvents btn_Apply As System.Windows.Forms.Button
    Friend WithEvents txt_value As System.Windows.Forms.TextBox
    Friend WithEvents LorrilorKeyColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LorrilorValueColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents pic_Find As System.Windows.Forms.PictureBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btn_Export As System.Windows.Forms.PictureBox
    Friend WithEvents btn_Import As System.Windows.Forms.PictureBox
End Class
