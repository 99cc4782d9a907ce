<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SettingControl
    Inherits System.Windows.Forms.UserControl

    'UserControl 覆寫 Dispose 以清除元件清單。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    '為 Windows Form 設計工具的必要項
    Private components As System.ComponentModel.IContainer

    '注意: 以下為 Windows Form 設計工具所需的程序
    '可以使用 Windows Form 設計工具進行修改。
    '請勿使用程式碼編輯器進行修改。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.txt_Value = New System.Windows.Forms.TextBox
        Me.lst_List = New System.Windows.Forms.ListBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.btn_Delete = New System.Windows.Forms.Button
        Me.btn_Down = New System.Windows.Forms.Button
        Me.btn_Up = New System.Windows.Forms.Button
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.btn_Add = New System.Windows.Forms.Button
        Me.lbl_Caption = New System.Windows.Forms.Label
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 4
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 14.28571!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 71.42857!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 90.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 14.28571!))
        Me.TableLayoutPanel1.Controls.Add(Me.txt_Value, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lst_List, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel2, 2, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 31)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(387, 245)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'txt_Value
        '
        Me.txt_Value.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txt_Value.Location = New System.Drawing.Point(45, 3)
        Me.txt_Value.Name = "txt_Value"
        Me.txt_Value.Size = New System.Drawing.Size(206, 21)
        Me.txt_Value.TabIndex = 0
        '
        'lst_List
        '
        Me.lst_List.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lst_List.FormattingEnabled = True
        Me.lst_List.ItemHeight = 12
        Me.lst_List.Location = New System.Drawing.Point(45, 33)
        Me.lst_List.Name = "lst_List"
        Me.lst_List.Size = New System.Drawing.Size(206, 184)
        Me.lst_List.TabIndex = 2
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btn_Delete)
        Me.Panel1.Controls.Add(Me.btn_Down)
        Me.Panel1.Controls.Add(Me.btn_Up)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(257, 33)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(84, 189)
        Me.Panel1.TabIndex = 3
        '
        'btn_Delete
        '
        Me.btn_Delete.Location = New System.Drawing.Point(4, 81)
        Me.btn_Delete.Name = "btn_Delete"
        Me.btn_Delete.Size = New System.Drawing.Size(75, 23)
        Me.btn_Delete.TabIndex = 5
        Me.btn_Delete.Text = "Remove"
        Me.btn_Delete.UseVisualStyleBackColor = True
        '
        'btn_Down
        '
        Me.btn_Down.Location = New System.Drawing.Point(4, 32)
        Me.btn_Down.Name = "btn_Down"
        Me.btn_Down.Size = New System.Drawing.Size(75, 23)
        Me.btn_Down.TabIndex = 4
        Me.btn_Down.Text = "Down"
        Me.btn_Down.UseVisualStyleBackColor = True
        '
        'btn_Up
        '
        Me.btn_Up.Location = New System.Drawing.Point(4, 3)
        Me.btn_Up.Name = "btn_Up"
        Me.btn_Up.Size = New System.Drawing.Size(75, 23)
        Me.btn_Up.TabIndex = 3
        Me.btn_Up.Text = "Up"
        Me.btn_Up.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.btn_Add)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(257, 3)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(84, 24)
        Me.Panel2.TabIndex = 4
        '
        'btn_Add
        '
        Me.btn_Add.Location = New System.Drawing.Point(4, 1)
        Me.btn_Add.Name = "btn_Add"
        Me.btn_Add.Size = New System.Drawing.Size(75, 23)
        Me.btn_Add.TabIndex = 1
        Me.btn_Add.Text = "Add"
        Me.btn_Add.UseVisualStyleBackColor = True
        '
        'lbl_Caption
        '
        Me.lbl_Caption.BackColor = System.Drawing.Color.Transparent
        Me.lbl_Caption.Dock = System.Windows.Forms.DockStyle.Top
        Me.lbl_Caption.Location = New System.Drawing.Point(0, 0)
        Me.lbl_Caption.Name = "lbl_Caption"
        Me.lbl_Caption.Padding = New System.Windows.Forms.Padding(20, 0, 20, 0)
        Me.lbl_Caption.Size = New System.Drawing.Size(387, 31)
        Me.lbl_Caption.TabIndex = 1
        Me.lbl_Caption.Text = "Description"
        Me.lbl_Caption.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SettingControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.lbl_Caption)
        Me.Name = "SettingControl"
        Me.Size = New System.Drawing.Size(387, 276)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lbl_Caption As System.Windows.Forms.Label
    Friend WithEvents btn_Add As System.Windows.Forms.Button
    Friend WithEvents txt_Value As System.Windows.Forms.TextBox
    Friend WithEvents lst_List As System.Windows.Forms.ListBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btn_Delete As System.Windows.Forms.Button
    Friend WithEvents btn_Down As System.Windows.Forms.Button
    Friend WithEvents btn_Up As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel

End Class
