<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TerminalInfoControl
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
        Me.lbl_Description = New System.Windows.Forms.Label
        Me.lv_Info = New System.Windows.Forms.ListView
        Me.ItemColumn = New System.Windows.Forms.ColumnHeader
        Me.ValueColumn = New System.Windows.Forms.ColumnHeader
        Me.SuspendLayout()
        '
        'lbl_Description
        '
        Me.lbl_Description.Dock = System.Windows.Forms.DockStyle.Top
        Me.lbl_Description.Location = New System.Drawing.Point(0, 0)
        Me.lbl_Description.Name = "lbl_Description"
        Me.lbl_Description.Size = New System.Drawing.Size(177, 20)
        Me.lbl_Description.TabIndex = 0
        Me.lbl_Description.Text = "Terminal information"
        Me.lbl_Description.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lv_Info
        '
        Me.lv_Info.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ItemColumn, Me.ValueColumn})
        Me.lv_Info.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lv_Info.FullRowSelect = True
        Me.lv_Info.GridLines = True
        Me.lv_Info.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lv_Info.Location = New System.Drawing.Point(0, 20)
        Me.lv_Info.MultiSelect = False
        Me.lv_Info.Name = "lv_Info"
        Me.lv_Info.Size = New System.Drawing.Size(177, 264)
        Me.lv_Info.TabIndex = 1
        Me.lv_Info.UseCompatibleStateImageBehavior = False
        Me.lv_Info.View = System.Windows.Forms.View.Details
        '
        'ItemColumn
        '
        Me.ItemColumn.Text = "Item"
        Me.ItemColumn.Width = 80
        '
        'ValueColumn
        '
        Me.ValueColumn.Text = "Value"
        Me.ValueColumn.Width = 90
        '
        'TerminalInfoControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lv_Info)
        Me.Controls.Add(Me.lbl_Description)
        Me.Name = "TerminalInfoControl"
        Me.Size = New System.Drawing.Size(177, 284)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lbl_Description As System.Windows.Forms.Label
    Friend WithEvents lv_Info As System.Windows.Forms.ListView
    Friend WithEvents ItemColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents ValueColumn As System.Windows.Forms.ColumnHeader

End Class
