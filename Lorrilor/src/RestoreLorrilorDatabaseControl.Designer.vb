<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RestoreLorrilorDatabaseControl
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
        Me.lbl_DB_Des = New System.Windows.Forms.Label()
        Me.lbl_DBType_Tip = New System.Windows.Forms.Label()
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.col_FileName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.col_Date = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lbl_FileList = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.col_FilePath = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lbl_DB_Des
        '
        Me.lbl_DB_Des.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lbl_DB_Des.Location = New System.Drawing.Point(36, 44)
        Me.lbl_DB_Des.Name = "lbl_DB_Des"
        Me.lbl_DB_Des.Size = New System.Drawing.Size(280, 20)
        Me.lbl_DB_Des.TabIndex = 5
        Me.lbl_DB_Des.Text = "Label1"
        '
        'lbl_DBType_Tip
        '
        Me.lbl_DBType_Tip.AutoSize = True
        Me.lbl_DBType_Tip.Location = New System.Drawing.Point(17, 15)
        Me.lbl_DBType_Tip.Name = "lbl_DBType_Tip"
        Me.lbl_DBType_Tip.Size = New System.Drawing.Size(155, 12)
        Me.lbl_DBType_Tip.TabIndex = 4
        Me.lbl_DBType_Tip.Text = "Type of Database in using"
        '
        'ListView1
        '
        Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.col_FileName, Me.col_Date, Me.col_FilePath})
        Me.ListView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListView1.FullRowSelect = True
        Me.ListView1.Location = New System.Drawing.Point(5, 104)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.ShowItemToolTips = True
        Me.ListView1.Size = New System.Drawing.Size(331, 181)
        Me.ListView1.TabIndex = 6
        Me.ListView1.UseCompatibleStateImageBehavior = False
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        'col_FileName
        '
        Me.col_FileName.Text = "FileName"
        Me.col_FileName.Width = 100
        '
        'col_Date
        '
        Me.col_Date.Text = "Date"
        Me.col_Date.Width = 130
        '
        'lbl_FileList
        '
        Me.lbl_FileList.AutoSize = True
        Me.lbl_FileList.Location = New System.Drawing.Point(17, 86)
        Me.lbl_FileList.Name = "lbl_FileList"
        Me.lbl_FileList.Size = New System.Drawing.Size(101, 12)
        Me.lbl_FileList.TabIndex = 7
        Me.lbl_FileList.Text = "Backup File List"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.lbl_DBType_Tip)
        Me.Panel1.Controls.Add(Me.lbl_FileList)
        Me.Panel1.Controls.Add(Me.lbl_DB_Des)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(5, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(331, 104)
        Me.Panel1.TabIndex = 8
        '
        'col_FilePath
        '
        Me.col_FilePath.Text = "FilePath"
        Me.col_FilePath.Width = 180
        '
        'RestoreLorrilorDatabaseControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.ListView1)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "RestoreLorrilorDatabaseControl"
        Me.Padding = New System.Windows.Forms.Padding(5, 0, 5, 5)
        Me.Size = New System.Drawing.Size(341, 290)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lbl_DB_Des As System.Windows.Forms.Label
    Friend WithEvents lbl_DBType_Tip As System.Windows.Forms.Label
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents lbl_FileList As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents col_FileName As System.Windows.Forms.ColumnHeader
    Friend WithEvents col_Date As System.Windows.Forms.ColumnHeader
    Friend WithEvents col_FilePath As System.Windows.Forms.ColumnHeader

End Class
