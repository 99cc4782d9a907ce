<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SelectLorrilorItemToBackupControl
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
        Me.chk_Holiday = New System.Windows.Forms.CheckBox
        Me.chk_TimeSet_TimeZone_Group_Door = New System.Windows.Forms.CheckBox
        Me.chk_Terminal = New System.Windows.Forms.CheckBox
        Me.chk_WorkTitle = New System.Windows.Forms.CheckBox
        Me.chk_Department = New System.Windows.Forms.CheckBox
        Me.chk_Person = New System.Windows.Forms.CheckBox
        Me.btn_SelectAll = New System.Windows.Forms.Button
        Me.btn_SelectNone = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'chk_Holiday
        '
        Me.chk_Holiday.AutoSize = True
        Me.chk_Holiday.Location = New System.Drawing.Point(34, 128)
        Me.chk_Holiday.Name = "chk_Holiday"
        Me.chk_Holiday.Size = New System.Drawing.Size(66, 16)
        Me.chk_Holiday.TabIndex = 10
        Me.chk_Holiday.Text = "Holiday"
        Me.chk_Holiday.UseVisualStyleBackColor = True
        '
        'chk_TimeSet_TimeZone_Group_Door
        '
        Me.chk_TimeSet_TimeZone_Group_Door.AutoSize = True
        Me.chk_TimeSet_TimeZone_Group_Door.Location = New System.Drawing.Point(34, 107)
        Me.chk_TimeSet_TimeZone_Group_Door.Name = "chk_TimeSet_TimeZone_Group_Door"
        Me.chk_TimeSet_TimeZone_Group_Door.Size = New System.Drawing.Size(186, 16)
        Me.chk_TimeSet_TimeZone_Group_Door.TabIndex = 4
        Me.chk_TimeSet_TimeZone_Group_Door.Text = "TimeSet TimeZone Door Group"
        Me.chk_TimeSet_TimeZone_Group_Door.UseVisualStyleBackColor = True
        '
        'chk_Terminal
        '
        Me.chk_Terminal.AutoSize = True
        Me.chk_Terminal.Location = New System.Drawing.Point(34, 40)
        Me.chk_Terminal.Name = "chk_Terminal"
        Me.chk_Terminal.Size = New System.Drawing.Size(72, 16)
        Me.chk_Terminal.TabIndex = 3
        Me.chk_Terminal.Text = "Terminal"
        Me.chk_Terminal.UseVisualStyleBackColor = True
        '
        'chk_WorkTitle
        '
        Me.chk_WorkTitle.AutoSize = True
        Me.chk_WorkTitle.Location = New System.Drawing.Point(34, 85)
        Me.chk_WorkTitle.Name = "chk_WorkTitle"
        Me.chk_WorkTitle.Size = New System.Drawing.Size(84, 16)
        Me.chk_WorkTitle.TabIndex = 5
        Me.chk_WorkTitle.Text = "Work Title"
        Me.chk_WorkTitle.UseVisualStyleBackColor = True
        '
        'chk_Department
        '
        Me.chk_Department.AutoSize = True
        Me.chk_Department.Location = New System.Drawing.Point(34, 62)
        Me.chk_Department.Name = "chk_Department"
        Me.chk_Department.Size = New System.Drawing.Size(84, 16)
        Me.chk_Department.TabIndex = 7
        Me.chk_Department.Text = "Department"
        Me.chk_Department.UseVisualStyleBackColor = True
        '
        'chk_Person
        '
        Me.chk_Person.AutoSize = True
        Me.chk_Person.Location = New System.Drawing.Point(34, 18)
        Me.chk_Person.Name = "chk_Person"
        Me.chk_Person.Size = New System.Drawing.Size(60, 16)
        Me.chk_Person.TabIndex = 6
        Me.chk_Person.Text = "Person"
        Me.chk_Person.UseVisualStyleBackColor = True
        '
        'btn_SelectAll
        '
        Me.btn_SelectAll.Location = New System.Drawing.Point(34, 170)
        Me.btn_SelectAll.Name = "btn_SelectAll"
        Me.btn_SelectAll.Size = New System.Drawing.Size(83, 23)
        Me.btn_SelectAll.TabIndex = 12
        Me.btn_SelectAll.Text = "All"
        Me.btn_SelectAll.UseVisualStyleBackColor = True
        '
        'btn_SelectNone
        '
        Me.btn_SelectNone.Location = New System.Drawing.Point(123, 170)
        Me.btn_SelectNone.Name = "btn_SelectNone"
        Me.btn_SelectNone.Size = New System.Drawing.Size(83, 23)
        Me.btn_SelectNone.TabIndex = 11
        Me.btn_SelectNone.Text = "None"
        Me.btn_SelectNone.UseVisualStyleBackColor = True
        '
        'SelectLorrilorItemToBackupControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.btn_SelectNone)
        Me.Controls.Add(Me.btn_SelectAll)
        Me.Controls.Add(Me.chk_Holiday)
        Me.Controls.Add(Me.chk_TimeSet_TimeZone_Group_Door)
        Me.Controls.Add(Me.chk_Terminal)
        Me.Controls.Add(Me.chk_WorkTitle)
        Me.Controls.Add(Me.chk_Department)
        Me.Controls.Add(Me.chk_Person)
        Me.Name = "SelectLorrilorItemToBackupControl"
        Me.Size = New System.Drawing.Size(321, 205)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents chk_Holiday As System.Windows.Forms.CheckBox
    Friend WithEvents chk_TimeSet_TimeZone_Group_Door As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Terminal As System.Windows.Forms.CheckBox
    Friend WithEvents chk_WorkTitle As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Department As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Person As System.Windows.Forms.CheckBox
    Friend WithEvents btn_SelectAll As System.Windows.Forms.Button
    Friend WithEvents btn_SelectNone As System.Windows.Forms.Button

End Class
