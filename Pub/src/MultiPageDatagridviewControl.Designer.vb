<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MultiPageDatagridviewControl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides Dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.pnl_Paging = New System.Windows.Forms.Panel()
        Me.lbl_Total = New System.Windows.Forms.Label()
        Me.btn_Last = New System.Windows.Forms.Button()
        Me.btn_Next = New System.Windows.Forms.Button()
        Me.lbl_Page = New System.Windows.Forms.Label()
        Me.btn_Previous = New System.Windows.Forms.Button()
        Me.btn_First = New System.Windows.Forms.Button()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl_Paging.SuspendLayout()
        Me.SuspendLayout()
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.BackgroundColor = System.Drawing.SystemColors.Window
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Location = New System.Drawing.Point(0, 0)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(480, 292)
        Me.DataGridView1.TabIndex = 0
        '
        'pnl_Paging
        '
        Me.pnl_Paging.Controls.Add(Me.lbl_Total)
        Me.pnl_Paging.Controls.Add(Me.btn_Last)
        Me.pnl_Paging.Controls.Add(Me.btn_Next)
        Me.pnl_Paging.Controls.Add(Me.lbl_Page)
        Me.pnl_Paging.Controls.Add(Me.btn_Previous)
        Me.pnl_Paging.Controls.Add(Me.btn_First)
        Me.pnl_Paging.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnl_Paging.Location = New System.Drawing.Point(0, 292)
        Me.pnl_Paging.Name = "pnl_Paging"
        Me.pnl_Paging.Size = New System.Drawing.Size(480, 28)
        Me.pnl_Paging.TabIndex = 1
        '
        'btn_First
        '
        Me.btn_First.Location = New System.Drawing.Point(3, 3)
        Me.btn_First.Name = "btn_First"
        Me.btn_First.Size = New System.Drawing.Size(32, 22)
        Me.btn_First.TabIndex = 0
        Me.btn_First.Text = "|<"
        Me.btn_First.UseVisualStyleBackColor = True
        '
        'btn_Previous
        '
        Me.btn_Previous.Location = New System.Drawing.Point(37, 3)
        Me.btn_Previous.Name = "btn_Previous"
        Me.btn_Previous.Size = New System.Drawing.Size(32, 22)
        Me.btn_Previous.TabIndex = 1
        Me.btn_Previous.Text = "<"
        Me.btn_Previous.UseVisualStyleBackColor = True
        '
        'lbl_Page
        '
        Me.lbl_Page.Location = New System.Drawing.Point(71, 3)
        Me.lbl_Page.Name = "lbl_Page"
        Me.lbl_Page.Size = New System.Drawing.Size(90, 22)
        Me.lbl_Page.TabIndex = 2
        Me.lbl_Page.Text = "0 / 0"
        Me.lbl_Page.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btn_Next
        '
        Me.btn_Next.Location = New System.Drawing.Point(163, 3)
        Me.btn_Next.Name = "btn_Next"
        Me.btn_Next.Size = New System.Drawing.Size(32, 22)
        Me.btn_Next.TabIndex = 3
        Me.btn_Next.Text = ">"
        Me.btn_Next.UseVisualStyleBackColor = True
        '
        'btn_Last
        '
        Me.btn_Last.Location = New System.Drawing.Point(197, 3)
        Me.btn_Last.Name = "btn_Last"
        Me.btn_Last.Size = New System.Drawing.Size(32, 22)
        Me.btn_Last.TabIndex = 4
        Me.btn_Last.Text = ">|"
        Me.btn_Last.UseVisualStyleBackColor = True
        '
        'lbl_Total
        '
        Me.lbl_Total.AutoSize = True
        Me.lbl_Total.Location = New System.Drawing.Point(240, 8)
        Me.lbl_Total.Name = "lbl_Total"
        Me.lbl_Total.Size = New System.Drawing.Size(0, 12)
        Me.lbl_Total.TabIndex = 5
        '
        'MultiPageDatagridviewControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.pnl_Paging)
        Me.Name = "MultiPageDatagridviewControl"
        Me.Size = New System.Drawing.Size(480, 320)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl_Paging.ResumeLayout(False)
        Me.pnl_Paging.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents pnl_Paging As System.Windows.Forms.Panel
    Friend WithEvents btn_First As System.Windows.Forms.Button
    Friend WithEvents btn_Previous As System.Windows.Forms.Button
    Friend WithEvents lbl_Page As System.Windows.Forms.Label
    Friend WithEvents btn_Next As System.Windows.Forms.Button
    Friend WithEvents btn_Last As System.Windows.Forms.Button
    Friend WithEvents lbl_Total As System.Windows.Forms.Label

End Class
