<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SetReportTemplateQueryFilterControl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.chk_Date = New System.Windows.Forms.CheckBox
        Me.lbl_From = New System.Windows.Forms.Label
        Me.dtp_DateFrom = New System.Windows.Forms.DateTimePicker
        Me.lbl_To = New System.Windows.Forms.Label
        Me.dtp_DateTo = New System.Windows.Forms.DateTimePicker
        Me.chk_Door = New System.Windows.Forms.CheckBox
        Me.lbl_ByDoor = New System.Windows.Forms.Label
        Me.cbo_Door = New System.Windows.Forms.ComboBox
        Me.SuspendLayout()
        '
        'chk_Date
        '
        Me.chk_Date.AutoSize = True
        Me.chk_Date.Location = New System.Drawing.Point(34, 55)
        Me.chk_Date.Name = "chk_Date"
        Me.chk_Date.Size = New System.Drawing.Size(15, 14)
        Me.chk_Date.TabIndex = 0
        Me.chk_Date.UseVisualStyleBackColor = True
        '
        'lbl_From
        '
        Me.lbl_From.Location = New System.Drawing.Point(50, 56)
        Me.lbl_From.Name = "lbl_From"
        Me.lbl_From.Size = New System.Drawing.Size(80, 12)
        Me.lbl_From.TabIndex = 1
        Me.lbl_From.Text = "From"
        Me.lbl_From.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'dtp_DateFrom
        '
        Me.dtp_DateFrom.CustomFormat = "yyyy-MM-dd"
        Me.dtp_DateFrom.Enabled = False
        Me.dtp_DateFrom.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtp_DateFrom.Location = New System.Drawing.Point(134, 52)
        Me.dtp_DateFrom.Name = "dtp_DateFrom"
        Me.dtp_DateFrom.Size = New System.Drawing.Size(107, 21)
        Me.dtp_DateFrom.TabIndex = 2
        '
        'lbl_To
        '
        Me.lbl_To.Location = New System.Drawing.Point(50, 86)
        Me.lbl_To.Name = "lbl_To"
        Me.lbl_To.Size = New System.Drawing.Size(80, 12)
        Me.lbl_To.TabIndex = 3
        Me.lbl_To.Text = "To"
        Me.lbl_To.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'dtp_DateTo
        '
        Me.dtp_DateTo.CustomFormat = "yyyy-MM-dd"
        Me.dtp_DateTo.Enabled = False
        Me.dtp_DateTo.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtp_DateTo.Location = New System.Drawing.Point(134, 82)
        Me.dtp_DateTo.Name = "dtp_DateTo"
        Me.dtp_DateTo.Size = New System.Drawing.Size(107, 21)
        Me.dtp_DateTo.TabIndex = 4
        '
        'chk_Door
        '
        Me.chk_Door.AutoSize = True
        Me.chk_Door.Location = New System.Drawing.Point(34, 117)
        Me.chk_Door.Name = "chk_Door"
        Me.chk_Door.Size = New System.Drawing.Size(15, 14)
        Me.chk_Door.TabIndex = 5
        Me.chk_Door.UseVisualStyleBackColor = True
        '
        'lbl_ByDoor
        '
        Me.lbl_ByDoor.Location = New System.Drawing.Point(50, 118)
        Me.lbl_ByDoor.Name = "lbl_ByDoor"
        Me.lbl_ByDoor.Size = New System.Drawing.Size(80, 12)
        Me.lbl_ByDoor.TabIndex = 6
        Me.lbl_ByDoor.Text = "Door"
        Me.lbl_ByDoor.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cbo_Door
        '
        Me.cbo_Door.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_Door.Enabled = False
        Me.cbo_Door.FormattingEnabled = True
        Me.cbo_Door.Location = New System.Drawing.Point(134, 114)
        Me.cbo_Door.Name = "cbo_Door"
        Me.cbo_Door.Size = New System.Drawing.Size(107, 20)
        Me.cbo_Door.TabIndex = 7
        '
        'SetReportTemplateQueryFilterControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.cbo_Door)
        Me.Controls.Add(Me.lbl_ByDoor)
        Me.Controls.Add(Me.chk_Door)
        Me.Controls.Add(Me.dtp_DateTo)
        Me.Controls.Add(Me.lbl_To)
        Me.Controls.Add(Me.dtp_DateFrom)
        Me.Controls.Add(Me.lbl_From)
        Me.Controls.Add(Me.chk_Date)
        Me.Name = "SetReportTemplateQueryFilterControl"
        Me.Size = New System.Drawing.Size(404, 214)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents chk_Date As System.Windows.Forms.CheckBox
    Friend WithEvents lbl_From As System.Windows.Forms.Label
    Friend WithEvents dtp_DateFrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents lbl_To As System.Windows.Forms.Label
    Friend WithEvents dtp_DateTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents chk_Door As System.Windows.Forms.CheckBox
    Friend WithEvents lbl_ByDoor As System.Windows.Forms.Label
    Friend WithEvents cbo_Door As System.Windows.Forms.ComboBox

End Class
