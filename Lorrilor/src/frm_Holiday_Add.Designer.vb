<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Holiday_Add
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
        Me.lbl_HolidayID = New System.Windows.Forms.Label
        Me.txt_HolidayID = New System.Windows.Forms.TextBox
        Me.lbl_HolidayName = New System.Windows.Forms.Label
        Me.txt_Name = New System.Windows.Forms.TextBox
        Me.lbl_Month = New System.Windows.Forms.Label
        Me.nup_Month = New System.Windows.Forms.NumericUpDown
        Me.lbl_Day = New System.Windows.Forms.Label
        Me.nup_Day = New System.Windows.Forms.NumericUpDown
        Me.lbl_Note = New System.Windows.Forms.Label
        Me.txt_Note = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btn_OK = New System.Windows.Forms.Button
        Me.btn_Cancel = New System.Windows.Forms.Button
        CType(Me.nup_Month, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nup_Day, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lbl_HolidayID
        '
        Me.lbl_HolidayID.BackColor = System.Drawing.Color.Transparent
        Me.lbl_HolidayID.Location = New System.Drawing.Point(31, 30)
        Me.lbl_HolidayID.Name = "lbl_HolidayID"
        Me.lbl_HolidayID.Size = New System.Drawing.Size(100, 13)
        Me.lbl_HolidayID.TabIndex = 1
        Me.lbl_HolidayID.Text = "HolidayID"
        Me.lbl_HolidayID.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_HolidayID
        '
        Me.txt_HolidayID.BackColor = System.Drawing.Color.White
        Me.txt_HolidayID.Location = New System.Drawing.Point(134, 27)
        Me.txt_HolidayID.Name = "txt_HolidayID"
        Me.txt_HolidayID.Size = New System.Drawing.Size(123, 21)
        Me.txt_HolidayID.TabIndex = 0
        '
        'lbl_HolidayName
        '
        Me.lbl_HolidayName.BackColor = System.Drawing.Color.Transparent
        Me.lbl_HolidayName.Location = New System.Drawing.Point(31, 64)
        Me.lbl_HolidayName.Name = "lbl_HolidayName"
        Me.lbl_HolidayName.Size = New System.Drawing.Size(100, 13)
        Me.lbl_HolidayName.TabIndex = 1
        Me.lbl_HolidayName.Text = "Holiday Name"
        Me.lbl_HolidayName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_Name
        '
        Me.txt_Name.BackColor = System.Drawing.Color.White
        Me.txt_Name.Location = New System.Drawing.Point(134, 61)
        Me.txt_Name.MaxLength = 50
        Me.txt_Name.Name = "txt_Name"
        Me.txt_Name.Size = New System.Drawing.Size(123, 21)
        Me.txt_Name.TabIndex = 1
        '
        'lbl_Month
        '
        Me.lbl_Month.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Month.Location = New System.Drawing.Point(31, 98)
        Me.lbl_Month.Name = "lbl_Month"
        Me.lbl_Month.Size = New System.Drawing.Size(100, 13)
        Me.lbl_Month.TabIndex = 1
        Me.lbl_Month.Text = "Month"
        Me.lbl_Month.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nup_Month
        '
        Me.nup_Month.Location = New System.Drawing.Point(134, 94)
        Me.nup_Month.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.nup_Month.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nup_Month.Name = "nup_Month"
        Me.nup_Month.Size = New System.Drawing.Size(125, 21)
        Me.nup_Month.TabIndex = 2
        Me.nup_Month.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'lbl_Day
        '
        Me.lbl_Day.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Day.Location = New System.Drawing.Point(31, 132)
        Me.lbl_Day.Name = "lbl_Day"
        Me.lbl_Day.Size = New System.Drawing.Size(100, 13)
        Me.lbl_Day.TabIndex = 1
        Me.lbl_Day.Text = "Day"
        Me.lbl_Day.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nup_Day
        '
        Me.nup_Day.Location = New System.Drawing.Point(134, 128)
        Me.nup_Day.Maximum = New Decimal(New Integer() {31, 0, 0, 0})
        Me.nup_Day.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nup_Day.Name = "nup_Day"
        Me.nup_Day.Size = New System.Drawing.Size(125, 21)
        Me.nup_Day.TabIndex = 3
        Me.nup_Day.Value = New Decimal(New Integer() {1, 0, 0, 0})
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
        'txt_Note
        '
        Me.txt_Note.Location = New System.Drawing.Point(134, 164)
        Me.txt_Note.MaxLength = 500
        Me.txt_Note.Multiline = True
        Me.txt_Note.Name = "txt_Note"
        Me.txt_Note.Size = New System.Drawing.Size(175, 65)
        Me.txt_Note.TabIndex = 4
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
        'frm_Holiday_Add
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(327, 285)
        Me.Controls.Add(Me.btn_Cancel)
        Me.Controls.Add(Me.btn_OK)
        Me.Controls.Add(Me.lbl_HolidayID)
        Me.Controls.Add(Me.txt_HolidayID)
        Me.Controls.Add(Me.lbl_HolidayName)
        Me.Controls.Add(Me.txt_Name)
        Me.Controls.Add(Me.lbl_Month)
        Me.Controls.Add(Me.nup_Month)
        Me.Controls.Add(Me.lbl_Day)
        Me.Controls.Add(Me.nup_Day)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txt_Note)
        Me.Controls.Add(Me.lbl_Note)
        Me.Controls.Add(Me.Label7)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_Holiday_Add"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        CType(Me.nup_Month, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nup_Day, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbl_HolidayID As System.Windows.Forms.Label
    Friend WithEvents txt_HolidayID As System.Windows.Forms.TextBox
    Friend WithEvents lbl_HolidayName As System.Windows.Forms.Label
    Friend WithEvents txt_Name As System.Windows.Forms.TextBox
    Friend WithEvents lbl_Month As System.Windows.Forms.Label
    Friend WithEvents nup_Month As System.Windows.Forms.NumericUpDown
    Friend WithEvents lbl_Day As System.Windows.Forms.Label
    Friend WithEvents nup_Day As System.Windows.Forms.NumericUpDown
    Friend WithEvents lbl_Note As System.Windows.Forms.Label
    Friend WithEvents txt_Note As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btn_OK As System.Windows.Forms.Button
    Friend WithEvents btn_Cancel As System.Windows.Forms.Button
End Class
