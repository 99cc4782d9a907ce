<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Monitor_Map_Add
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
        Me.pnl_Bottom = New System.Windows.Forms.Panel
        Me.btn_ClearAllDoor = New System.Windows.Forms.Button
        Me.btn_OK = New System.Windows.Forms.Button
        Me.btn_Cancel = New System.Windows.Forms.Button
        Me.btn_BrowseImage = New System.Windows.Forms.Button
        Me.pic_Image = New System.Windows.Forms.PictureBox
        Me.pnl_Middle = New System.Windows.Forms.Panel
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.pnl_Top = New System.Windows.Forms.Panel
        Me.lbl_Tip = New System.Windows.Forms.Label
        Me.lbl_Name = New System.Windows.Forms.Label
        Me.lbl_Description = New System.Windows.Forms.Label
        Me.txt_Name = New System.Windows.Forms.TextBox
        Me.txt_Note = New System.Windows.Forms.TextBox
        Me.pnl_Bottom.SuspendLayout()
        CType(Me.pic_Image, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl_Middle.SuspendLayout()
        Me.pnl_Top.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnl_Bottom
        '
        Me.pnl_Bottom.BackColor = System.Drawing.Color.Transparent
        Me.pnl_Bottom.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnl_Bottom.Controls.Add(Me.btn_ClearAllDoor)
        Me.pnl_Bottom.Controls.Add(Me.btn_OK)
        Me.pnl_Bottom.Controls.Add(Me.btn_Cancel)
        Me.pnl_Bottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnl_Bottom.Location = New System.Drawing.Point(0, 386)
        Me.pnl_Bottom.Name = "pnl_Bottom"
        Me.pnl_Bottom.Size = New System.Drawing.Size(684, 53)
        Me.pnl_Bottom.TabIndex = 3
        '
        'btn_ClearAllDoor
        '
        Me.btn_ClearAllDoor.Location = New System.Drawing.Point(10, 16)
        Me.btn_ClearAllDoor.Name = "btn_ClearAllDoor"
        Me.btn_ClearAllDoor.Size = New System.Drawing.Size(117, 23)
        Me.btn_ClearAllDoor.TabIndex = 3
        Me.btn_ClearAllDoor.Text = "Clear All Door"
        Me.btn_ClearAllDoor.UseVisualStyleBackColor = True
        '
        'btn_OK
        '
        Me.btn_OK.Location = New System.Drawing.Point(281, 16)
        Me.btn_OK.Name = "btn_OK"
        Me.btn_OK.Size = New System.Drawing.Size(94, 23)
        Me.btn_OK.TabIndex = 1
        Me.btn_OK.Text = "OK"
        Me.btn_OK.UseVisualStyleBackColor = True
        '
        'btn_Cancel
        '
        Me.btn_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_Cancel.Location = New System.Drawing.Point(392, 16)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(94, 23)
        Me.btn_Cancel.TabIndex = 2
        Me.btn_Cancel.Text = "Cancel"
        Me.btn_Cancel.UseVisualStyleBackColor = True
        '
        'btn_BrowseImage
        '
        Me.btn_BrowseImage.Location = New System.Drawing.Point(12, 50)
        Me.btn_BrowseImage.Name = "btn_BrowseImage"
        Me.btn_BrowseImage.Size = New System.Drawing.Size(117, 22)
        Me.btn_BrowseImage.TabIndex = 2
        Me.btn_BrowseImage.Text = "Select Image"
        Me.btn_BrowseImage.UseVisualStyleBackColor = True
        '
        'pic_Image
        '
        Me.pic_Image.Location = New System.Drawing.Point(3, 3)
        Me.pic_Image.Name = "pic_Image"
        Me.pic_Image.Size = New System.Drawing.Size(287, 152)
        Me.pic_Image.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pic_Image.TabIndex = 1
        Me.pic_Image.TabStop = False
        '
        'pnl_Middle
        '
        Me.pnl_Middle.AllowDrop = True
        Me.pnl_Middle.AutoScroll = True
        Me.pnl_Middle.BackColor = System.Drawing.Color.Transparent
        Me.pnl_Middle.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnl_Middle.Controls.Add(Me.pic_Image)
        Me.pnl_Middle.Location = New System.Drawing.Point(68, 170)
        Me.pnl_Middle.Name = "pnl_Middle"
        Me.pnl_Middle.Size = New System.Drawing.Size(542, 187)
        Me.pnl_Middle.TabIndex = 2
        '
        'pnl_Top
        '
        Me.pnl_Top.BackColor = System.Drawing.Color.Transparent
        Me.pnl_Top.Controls.Add(Me.lbl_Tip)
        Me.pnl_Top.Controls.Add(Me.btn_BrowseImage)
        Me.pnl_Top.Controls.Add(Me.lbl_Name)
        Me.pnl_Top.Controls.Add(Me.lbl_Description)
        Me.pnl_Top.Controls.Add(Me.txt_Name)
        Me.pnl_Top.Controls.Add(Me.txt_Note)
        Me.pnl_Top.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Top.Location = New System.Drawing.Point(0, 0)
        Me.pnl_Top.Name = "pnl_Top"
        Me.pnl_Top.Size = New System.Drawing.Size(684, 75)
        Me.pnl_Top.TabIndex = 0
        '
        'lbl_Tip
        '
        Me.lbl_Tip.AutoSize = True
        Me.lbl_Tip.Location = New System.Drawing.Point(179, 56)
        Me.lbl_Tip.Name = "lbl_Tip"
        Me.lbl_Tip.Size = New System.Drawing.Size(329, 12)
        Me.lbl_Tip.TabIndex = 3
        Me.lbl_Tip.Text = "Tip:Click to add door,move door to change the location"
        '
        'lbl_Name
        '
        Me.lbl_Name.Location = New System.Drawing.Point(-2, 9)
        Me.lbl_Name.Name = "lbl_Name"
        Me.lbl_Name.Size = New System.Drawing.Size(144, 12)
        Me.lbl_Name.TabIndex = 0
        Me.lbl_Name.Text = "Name"
        Me.lbl_Name.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbl_Description
        '
        Me.lbl_Description.Location = New System.Drawing.Point(-2, 34)
        Me.lbl_Description.Name = "lbl_Description"
        Me.lbl_Description.Size = New System.Drawing.Size(144, 12)
        Me.lbl_Description.TabIndex = 1
        Me.lbl_Description.Text = "Description"
        Me.lbl_Description.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_Name
        '
        Me.txt_Name.Location = New System.Drawing.Point(148, 3)
        Me.txt_Name.Name = "txt_Name"
        Me.txt_Name.Size = New System.Drawing.Size(240, 21)
        Me.txt_Name.TabIndex = 0
        '
        'txt_Note
        '
        Me.txt_Note.Location = New System.Drawing.Point(148, 29)
        Me.txt_Note.Name = "txt_Note"
        Me.txt_Note.Size = New System.Drawing.Size(527, 21)
        Me.txt_Note.TabIndex = 1
        '
        'frm_Monitor_Map_Add
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(687, 439)
        Me.Controls.Add(Me.pnl_Middle)
        Me.Controls.Add(Me.pnl_Top)
        Me.Controls.Add(Me.pnl_Bottom)
        Me.Name = "frm_Monitor_Map_Add"
        Me.Padding = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Add"
        Me.pnl_Bottom.ResumeLayout(False)
        CType(Me.pic_Image, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl_Middle.ResumeLayout(False)
        Me.pnl_Middle.PerformLayout()
        Me.pnl_Top.ResumeLayout(False)
        Me.pnl_Top.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnl_Bottom As System.Windows.Forms.Panel
    Friend WithEvents pic_Image As System.Windows.Forms.PictureBox
    Friend WithEvents pnl_Middle As System.Windows.Forms.Panel
    Friend WithEvents btn_BrowseImage As System.Windows.Forms.Button
    Friend WithEvents btn_OK As System.Windows.Forms.Button
    Friend WithEvents btn_Cancel As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents pnl_Top As System.Windows.Forms.Panel
    Friend WithEvents lbl_Name As System.Windows.Forms.Label
    Friend WithEvents lbl_Description As System.Windows.Forms.Label
    Friend WithEvents txt_Name As System.Windows.Forms.TextBox
    Friend WithEvents txt_Note As System.Windows.Forms.TextBox
    Friend WithEvents btn_ClearAllDoor As System.Windows.Forms.Button
    Friend WithEvents lbl_Tip As System.Windows.Forms.Label
End Class
