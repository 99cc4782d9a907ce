<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_Person_FastReg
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
        Me.components = New System.ComponentModel.Container()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.pnlTerminal = New System.Windows.Forms.Panel()
        Me.cmbTerminal = New System.Windows.Forms.ComboBox()
        Me.cmbDoor = New System.Windows.Forms.ComboBox()
        Me.lblTerminal = New System.Windows.Forms.Label()
        Me.lblDoor = New System.Windows.Forms.Label()
        Me.cmbDevice = New System.Windows.Forms.ComboBox()
        Me.lblFrom = New System.Windows.Forms.Label()
        Me.btnStop = New System.Windows.Forms.Button()
        Me.btnStart = New System.Windows.Forms.Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.btnDelete = New System.Windows.Forms.LinkLabel()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.lblDes = New System.Windows.Forms.Label()
        Me.lblTotal = New System.Windows.Forms.Label()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CardNo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Note = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Timer_303U = New System.Windows.Forms.Timer(Me.components)
        Me.pnlFrom = New System.Windows.Forms.Panel()
        Me.Panel1.SuspendLayout()
        Me.pnlTerminal.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlFrom.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.pnlFrom)
        Me.Panel1.Controls.Add(Me.pnlTerminal)
        Me.Panel1.Controls.Add(Me.btnStop)
        Me.Panel1.Controls.Add(Me.btnStart)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(872, 72)
        Me.Panel1.TabIndex = 0
        '
        'pnlTerminal
        '
        Me.pnlTerminal.Controls.Add(Me.cmbTerminal)
        Me.pnlTerminal.Controls.Add(Me.cmbDoor)
        Me.pnlTerminal.Controls.Add(Me.lblTerminal)
        Me.pnlTerminal.Controls.Add(Me.lblDoor)
        Me.pnlTerminal.Location = New System.Drawing.Point(237, 12)
        Me.pnlTerminal.Name = "pnlTerminal"
        Me.pnlTerminal.Size = New System.Drawing.Size(352, 48)
        Me.pnlTerminal.TabIndex = 3
        Me.pnlTerminal.Visible = False
        '
        'cmbTerminal
        '
        Me.cmbTerminal.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTerminal.FormattingEnabled = True
        Me.cmbTerminal.Location = New System.Drawing.Point(3, 21)
        Me.cmbTerminal.Name = "cmbTerminal"
        Me.cmbTerminal.Size = New System.Drawing.Size(148, 20)
        Me.cmbTerminal.TabIndex = 2
        '
        'cmbDoor
        '
        Me.cmbDoor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDoor.FormattingEnabled = True
        Me.cmbDoor.Location = New System.Drawing.Point(179, 21)
        Me.cmbDoor.Name = "cmbDoor"
        Me.cmbDoor.Size = New System.Drawing.Size(148, 20)
        Me.cmbDoor.TabIndex = 2
        '
        'lblTerminal
        '
        Me.lblTerminal.Location = New System.Drawing.Point(1, 6)
        Me.lblTerminal.Name = "lblTerminal"
        Me.lblTerminal.Size = New System.Drawing.Size(130, 13)
        Me.lblTerminal.TabIndex = 1
        Me.lblTerminal.Text = "Terminal"
        Me.lblTerminal.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblDoor
        '
        Me.lblDoor.Location = New System.Drawing.Point(177, 6)
        Me.lblDoor.Name = "lblDoor"
        Me.lblDoor.Size = New System.Drawing.Size(130, 13)
        Me.lblDoor.TabIndex = 1
        Me.lblDoor.Text = "Door"
        Me.lblDoor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbDevice
        '
        Me.cmbDevice.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDevice.FormattingEnabled = True
        Me.cmbDevice.Location = New System.Drawing.Point(14, 23)
        Me.cmbDevice.Name = "cmbDevice"
        Me.cmbDevice.Size = New System.Drawing.Size(148, 20)
        Me.cmbDevice.TabIndex = 2
        '
        'lblFrom
        '
        Me.lblFrom.Location = New System.Drawing.Point(12, 8)
        Me.lblFrom.Name = "lblFrom"
        Me.lblFrom.Size = New System.Drawing.Size(130, 13)
        Me.lblFrom.TabIndex = 1
        Me.lblFrom.Text = "From"
        Me.lblFrom.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnStop
        '
        Me.btnStop.Location = New System.Drawing.Point(747, 25)
        Me.btnStop.Name = "btnStop"
        Me.btnStop.Size = New System.Drawing.Size(104, 28)
        Me.btnStop.TabIndex = 0
        Me.btnStop.Text = "Stop"
        Me.btnStop.UseVisualStyleBackColor = True
        '
        'btnStart
        '
        Me.btnStart.Location = New System.Drawing.Point(625, 25)
        Me.btnStart.Name = "btnStart"
        Me.btnStart.Size = New System.Drawing.Size(104, 28)
        Me.btnStart.TabIndex = 0
        Me.btnStart.Text = "Start"
        Me.btnStart.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.Controls.Add(Me.btnDelete)
        Me.Panel2.Controls.Add(Me.btnCancel)
        Me.Panel2.Controls.Add(Me.btnSave)
        Me.Panel2.Controls.Add(Me.lblDes)
        Me.Panel2.Controls.Add(Me.lblTotal)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 503)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(872, 59)
        Me.Panel2.TabIndex = 1
        '
        'btnDelete
        '
        Me.btnDelete.AutoSize = True
        Me.btnDelete.LinkBehavior = System.Windows.Forms.LinkBehavior.NeverUnderline
        Me.btnDelete.Location = New System.Drawing.Point(801, 5)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(41, 12)
        Me.btnDelete.TabIndex = 2
        Me.btnDelete.TabStop = True
        Me.btnDelete.Text = "Delete"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(460, 19)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(104, 28)
        Me.btnCancel.TabIndex = 0
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(340, 19)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(104, 28)
        Me.btnSave.TabIndex = 0
        Me.btnSave.Text = "Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'lblDes
        '
        Me.lblDes.Location = New System.Drawing.Point(5, 41)
        Me.lblDes.Name = "lblDes"
        Me.lblDes.Size = New System.Drawing.Size(300, 13)
        Me.lblDes.TabIndex = 1
        Me.lblDes.Text = "Des"
        Me.lblDes.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTotal
        '
        Me.lblTotal.Location = New System.Drawing.Point(5, 4)
        Me.lblTotal.Name = "lblTotal"
        Me.lblTotal.Size = New System.Drawing.Size(120, 13)
        Me.lblTotal.TabIndex = 1
        Me.lblTotal.Text = "Total"
        Me.lblTotal.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToResizeRows = False
        Me.DataGridView1.BackgroundColor = System.Drawing.Color.White
        Me.DataGridView1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ID, Me.CardNo, Me.Note})
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Location = New System.Drawing.Point(0, 72)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.RowTemplate.Height = 20
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(872, 431)
        Me.DataGridView1.TabIndex = 2
        '
        'ID
        '
        Me.ID.DataPropertyName = "ID"
        Me.ID.HeaderText = "ID"
        Me.ID.Name = "ID"
        Me.ID.ReadOnly = True
        Me.ID.Visible = False
        '
        'CardNo
        '
        Me.CardNo.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.CardNo.DataPropertyName = "CardNo"
        Me.CardNo.HeaderText = "CardNo"
        Me.CardNo.Name = "CardNo"
        Me.CardNo.ReadOnly = True
        '
        'Note
        '
        Me.Note.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Note.DataPropertyName = "Note"
        Me.Note.HeaderText = "Note"
        Me.Note.Name = "Note"
        Me.Note.ReadOnly = True
        '
        'Timer_303U
        '
        Me.Timer_303U.Interval = 300
        '
        'pnlFrom
        '
        Me.pnlFrom.Controls.Add(Me.cmbDevice)
        Me.pnlFrom.Controls.Add(Me.lblFrom)
        Me.pnlFrom.Location = New System.Drawing.Point(34, 10)
        Me.pnlFrom.Name = "pnlFrom"
        Me.pnlFrom.Size = New System.Drawing.Size(200, 50)
        Me.pnlFrom.TabIndex = 4
        '
        'frm_Person_FastReg
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(872, 562)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_Person_FastReg"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frm_Person_FastReg"
        Me.Panel1.ResumeLayout(False)
        Me.pnlTerminal.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlFrom.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents cmbDevice As System.Windows.Forms.ComboBox
    Friend WithEvents lblFrom As System.Windows.Forms.Label
    Friend WithEvents btnStart As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents cmbDoor As System.Windows.Forms.ComboBox
    Friend WithEvents lblDoor As System.Windows.Forms.Label
    Friend WithEvents cmbTerminal As System.Windows.Forms.ComboBox
    Friend WithEvents lblTerminal As System.Windows.Forms.Label
    Friend WithEvents pnlTerminal As System.Windows.Forms.Panel
    Friend WithEvents btnStop As System.Windows.Forms.Button
    Friend WithEvents lblTotal As System.Windows.Forms.Label
    Friend WithEvents btnDelete As System.Windows.Forms.LinkLabel
    Friend WithEvents ID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CardNo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Note As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents lblDes As System.Windows.Forms.Label
    Friend WithEvents Timer_303U As System.Windows.Forms.Timer
    Friend WithEvents pnlFrom As System.Windows.Forms.Panel
End Class
