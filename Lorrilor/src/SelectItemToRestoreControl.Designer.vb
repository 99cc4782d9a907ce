<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SelectItemToRestoreControl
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
        Me.ListBox1 = New System.Windows.Forms.ListBox
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.txt_Path = New System.Windows.Forms.TextBox
        Me.pnl_ItemDetail = New System.Windows.Forms.Panel
        Me.btn_Browse = New System.Windows.Forms.Button
        Me.lbl_ItemList = New System.Windows.Forms.Label
        Me.lbl_FileList = New System.Windows.Forms.Label
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ListBox1
        '
        Me.ListBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.ItemHeight = 12
        Me.ListBox1.Location = New System.Drawing.Point(3, 56)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(114, 160)
        Me.ListBox1.TabIndex = 0
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 120.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.txt_Path, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.pnl_ItemDetail, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.btn_Browse, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.ListBox1, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.lbl_ItemList, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lbl_FileList, 0, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(12, 10)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.Padding = New System.Windows.Forms.Padding(0, 0, 20, 0)
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 23.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(344, 223)
        Me.TableLayoutPanel1.TabIndex = 1
        '
        'txt_Path
        '
        Me.txt_Path.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txt_Path.Location = New System.Drawing.Point(123, 3)
        Me.txt_Path.Name = "txt_Path"
        Me.txt_Path.Size = New System.Drawing.Size(198, 21)
        Me.txt_Path.TabIndex = 1
        '
        'pnl_ItemDetail
        '
        Me.pnl_ItemDetail.BackColor = System.Drawing.Color.White
        Me.pnl_ItemDetail.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_ItemDetail.Location = New System.Drawing.Point(123, 56)
        Me.pnl_ItemDetail.Name = "pnl_ItemDetail"
        Me.pnl_ItemDetail.Size = New System.Drawing.Size(198, 164)
        Me.pnl_ItemDetail.TabIndex = 2
        '
        'btn_Browse
        '
        Me.btn_Browse.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_Browse.Location = New System.Drawing.Point(42, 3)
        Me.btn_Browse.Name = "btn_Browse"
        Me.btn_Browse.Size = New System.Drawing.Size(75, 23)
        Me.btn_Browse.TabIndex = 0
        Me.btn_Browse.Text = "Browse"
        Me.btn_Browse.UseVisualStyleBackColor = True
        '
        'lbl_ItemList
        '
        Me.lbl_ItemList.AutoSize = True
        Me.lbl_ItemList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_ItemList.Location = New System.Drawing.Point(123, 30)
        Me.lbl_ItemList.Name = "lbl_ItemList"
        Me.lbl_ItemList.Size = New System.Drawing.Size(198, 23)
        Me.lbl_ItemList.TabIndex = 3
        Me.lbl_ItemList.Text = "Label1"
        Me.lbl_ItemList.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'lbl_FileList
        '
        Me.lbl_FileList.AutoSize = True
        Me.lbl_FileList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_FileList.Location = New System.Drawing.Point(3, 30)
        Me.lbl_FileList.Name = "lbl_FileList"
        Me.lbl_FileList.Size = New System.Drawing.Size(114, 23)
        Me.lbl_FileList.TabIndex = 3
        Me.lbl_FileList.Text = "Label1"
        Me.lbl_FileList.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'SelectItemToRestoreControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "SelectItemToRestoreControl"
        Me.Padding = New System.Windows.Forms.Padding(12, 10, 0, 0)
        Me.Size = New System.Drawing.Size(356, 233)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents pnl_ItemDetail As System.Windows.Forms.Panel
    Friend WithEvents txt_Path As System.Windows.Forms.TextBox
    Friend WithEvents btn_Browse As System.Windows.Forms.Button
    Friend WithEvents lbl_ItemList As System.Windows.Forms.Label
    Friend WithEvents lbl_FileList As System.Windows.Forms.Label

End Class
