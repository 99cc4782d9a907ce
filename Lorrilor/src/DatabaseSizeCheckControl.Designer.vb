<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DatabaseSizeCheckControl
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
        Me.lbl_DBType_Des = New System.Windows.Forms.Label
        Me.lbl_SizeUsed_Des = New System.Windows.Forms.Label
        Me.lbl_Status_Des = New System.Windows.Forms.Label
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.lbl_DBType = New System.Windows.Forms.Label
        Me.lbl_SizeUsed = New System.Windows.Forms.Label
        Me.lbl_Status = New System.Windows.Forms.Label
        Me.btnClose = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.lbl_Tip = New System.Windows.Forms.Label
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lbl_DBType_Des
        '
        Me.lbl_DBType_Des.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_DBType_Des.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lbl_DBType_Des.Location = New System.Drawing.Point(3, 5)
        Me.lbl_DBType_Des.Name = "lbl_DBType_Des"
        Me.lbl_DBType_Des.Size = New System.Drawing.Size(212, 50)
        Me.lbl_DBType_Des.TabIndex = 0
        Me.lbl_DBType_Des.Text = "Current Databaase"
        Me.lbl_DBType_Des.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_SizeUsed_Des
        '
        Me.lbl_SizeUsed_Des.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_SizeUsed_Des.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lbl_SizeUsed_Des.Location = New System.Drawing.Point(3, 55)
        Me.lbl_SizeUsed_Des.Name = "lbl_SizeUsed_Des"
        Me.lbl_SizeUsed_Des.Size = New System.Drawing.Size(212, 50)
        Me.lbl_SizeUsed_Des.TabIndex = 0
        Me.lbl_SizeUsed_Des.Text = "Size Used:"
        Me.lbl_SizeUsed_Des.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_Status_Des
        '
        Me.lbl_Status_Des.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_Status_Des.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lbl_Status_Des.Location = New System.Drawing.Point(3, 105)
        Me.lbl_Status_Des.Name = "lbl_Status_Des"
        Me.lbl_Status_Des.Size = New System.Drawing.Size(212, 50)
        Me.lbl_Status_Des.TabIndex = 0
        Me.lbl_Status_Des.Text = "Status"
        Me.lbl_Status_Des.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.lbl_Status_Des, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.lbl_SizeUsed_Des, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.lbl_DBType_Des, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lbl_DBType, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lbl_SizeUsed, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.lbl_Status, 1, 3)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 4
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(436, 155)
        Me.TableLayoutPanel1.TabIndex = 2
        '
        'lbl_DBType
        '
        Me.lbl_DBType.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_DBType.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lbl_DBType.Location = New System.Drawing.Point(221, 5)
        Me.lbl_DBType.Name = "lbl_DBType"
        Me.lbl_DBType.Size = New System.Drawing.Size(212, 50)
        Me.lbl_DBType.TabIndex = 4
        Me.lbl_DBType.Text = "SQL Server"
        Me.lbl_DBType.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_SizeUsed
        '
        Me.lbl_SizeUsed.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_SizeUsed.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lbl_SizeUsed.Location = New System.Drawing.Point(221, 55)
        Me.lbl_SizeUsed.Name = "lbl_SizeUsed"
        Me.lbl_SizeUsed.Size = New System.Drawing.Size(212, 50)
        Me.lbl_SizeUsed.TabIndex = 4
        Me.lbl_SizeUsed.Text = "1.2GB"
        Me.lbl_SizeUsed.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_Status
        '
        Me.lbl_Status.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_Status.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lbl_Status.Location = New System.Drawing.Point(221, 105)
        Me.lbl_Status.Name = "lbl_Status"
        Me.lbl_Status.Size = New System.Drawing.Size(212, 50)
        Me.lbl_Status.TabIndex = 4
        Me.lbl_Status.Text = "Normal"
        Me.lbl_Status.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.Location = New System.Drawing.Point(358, 6)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 25)
        Me.btnClose.TabIndex = 3
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnClose)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 242)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(436, 34)
        Me.Panel1.TabIndex = 4
        Me.Panel1.Visible = False
        '
        'lbl_Tip
        '
        Me.lbl_Tip.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_Tip.Font = New System.Drawing.Font("宋体", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lbl_Tip.Location = New System.Drawing.Point(0, 155)
        Me.lbl_Tip.Name = "lbl_Tip"
        Me.lbl_Tip.Size = New System.Drawing.Size(436, 87)
        Me.lbl_Tip.TabIndex = 4
        Me.lbl_Tip.Text = "Tips"
        Me.lbl_Tip.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DatabaseSizeCheckControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lbl_Tip)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "DatabaseSizeCheckControl"
        Me.Size = New System.Drawing.Size(436, 276)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lbl_DBType_Des As System.Windows.Forms.Label
    Friend WithEvents lbl_SizeUsed_Des As System.Windows.Forms.Label
    Friend WithEvents lbl_Status_Des As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents lbl_DBType As System.Windows.Forms.Label
    Friend WithEvents lbl_SizeUsed As System.Windows.Forms.Label
    Friend WithEvents lbl_Status As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lbl_Tip As System.Windows.Forms.Label

End Class
