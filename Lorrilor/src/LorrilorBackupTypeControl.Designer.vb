<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LorrilorBackupTypeControl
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
        Me.rad_SelectedData = New System.Windows.Forms.RadioButton
        Me.rad_WholeDatabase = New System.Windows.Forms.RadioButton
        Me.SuspendLayout()
        '
        'rad_SelectedData
        '
        Me.rad_SelectedData.AutoSize = True
        Me.rad_SelectedData.Location = New System.Drawing.Point(34, 36)
        Me.rad_SelectedData.Name = "rad_SelectedData"
        Me.rad_SelectedData.Size = New System.Drawing.Size(101, 16)
        Me.rad_SelectedData.TabIndex = 0
        Me.rad_SelectedData.TabStop = True
        Me.rad_SelectedData.Text = "Selected Data"
        Me.rad_SelectedData.UseVisualStyleBackColor = True
        '
        'rad_WholeDatabase
        '
        Me.rad_WholeDatabase.AutoSize = True
        Me.rad_WholeDatabase.Location = New System.Drawing.Point(34, 85)
        Me.rad_WholeDatabase.Name = "rad_WholeDatabase"
        Me.rad_WholeDatabase.Size = New System.Drawing.Size(131, 16)
        Me.rad_WholeDatabase.TabIndex = 0
        Me.rad_WholeDatabase.TabStop = True
        Me.rad_WholeDatabase.Text = "the Whole Database"
        Me.rad_WholeDatabase.UseVisualStyleBackColor = True
        '
        'LorrilorBackupTypeControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.rad_WholeDatabase)
        Me.Controls.Add(Me.rad_SelectedData)
        Me.Name = "LorrilorBackupTypeControl"
        Me.Size = New System.Drawing.Size(242, 150)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents rad_SelectedData As System.Windows.Forms.RadioButton
    Friend WithEvents rad_WholeDatabase As System.Windows.Forms.RadioButton

End Class
