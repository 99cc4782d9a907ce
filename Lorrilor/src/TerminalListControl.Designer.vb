<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TerminalListControl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Control Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.  Do not modify it
    'using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.dgv1 = New System.Windows.Forms.DataGridView
        Me.ChannelIDColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.StatusColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TerminalIDColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.NameColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ProtocolColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.IPColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.MacColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.SerialNoColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ModelNameColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.FirmvareVersionColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TerminalTypeColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.IsTA = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Department = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.FPSizeColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.NoteColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.PortColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        CType(Me.dgv1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgv1
        '
        Me.dgv1.AllowUserToAddRows = False
        Me.dgv1.AllowUserToDeleteRows = False
        Me.dgv1.AllowUserToResizeRows = False
        Me.dgv1.BackgroundColor = System.Drawing.Color.White
        Me.dgv1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgv1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ChannelIDColumn, Me.StatusColumn, Me.TerminalIDColumn, Me.NameColumn, Me.ProtocolColumn, Me.IPColumn, Me.MacColumn, Me.SerialNoColumn, Me.ModelNameColumn, Me.FirmvareVersionColumn, Me.TerminalTypeColumn, Me.IsTA, Me.Department, Me.FPSizeColumn, Me.NoteColumn, Me.PortColumn})
        Me.dgv1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgv1.Location = New System.Drawing.Point(0, 0)
        Me.dgv1.Name = "dgv1"
        Me.dgv1.ReadOnly = True
        Me.dgv1.RowHeadersVisible = False
        Me.dgv1.RowHeadersWidth = 11
        Me.dgv1.RowTemplate.Height = 20
        Me.dgv1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgv1.Size = New System.Drawing.Size(482, 263)
        Me.dgv1.TabIndex = 1
        '
        'ChannelIDColumn
        '
        Me.ChannelIDColumn.DataPropertyName = "ChannelID"
        Me.ChannelIDColumn.HeaderText = "ChannelID"
        Me.ChannelIDColumn.Name = "ChannelIDColumn"
        Me.ChannelIDColumn.ReadOnly = True
        Me.ChannelIDColumn.Visible = False
        '
        'StatusColumn
        '
        Me.StatusColumn.DataPropertyName = "Status"
        Me.StatusColumn.HeaderText = "Status"
        Me.StatusColumn.Name = "StatusColumn"
        Me.StatusColumn.ReadOnly = True
        Me.StatusColumn.Width = 70
        '
        'TerminalIDColumn
        '
        Me.TerminalIDColumn.DataPropertyName = "TerminalID"
        Me.TerminalIDColumn.HeaderText = "TerminalID"
        Me.TerminalIDColumn.Name = "TerminalIDColumn"
        Me.TerminalIDColumn.ReadOnly = True
        '
        'NameColumn
        '
        Me.NameColumn.DataPropertyName = "Name"
        Me.NameColumn.HeaderText = "TerminalName"
        Me.NameColumn.Name = "NameColumn"
        Me.NameColumn.ReadOnly = True
        '
        'ProtocolColumn
        '
        Me.ProtocolColumn.DataPropertyName = "Protocol"
        Me.ProtocolColumn.HeaderText = "Protocol"
        Me.ProtocolColumn.Name = "ProtocolColumn"
        Me.ProtocolColumn.ReadOnly = True
        Me.ProtocolColumn.Visible = False
        '
        'IPColumn
        '
        Me.IPColumn.DataPropertyName = "IPAddress"
        Me.IPColumn.HeaderText = "IP Address"
        Me.IPColumn.Name = "IPColumn"
        Me.IPColumn.ReadOnly = True
        '
        'MacColumn
        '
        Me.MacColumn.DataPropertyName = "MacAddress"
        Me.MacColumn.HeaderText = "Mac Address"
        Me.MacColumn.Name = "MacColumn"
        Me.MacColumn.ReadOnly = True
        Me.MacColumn.Width = 120
        '
        'SerialNoColumn
        '
        Me.SerialNoColumn.DataPropertyName = "SerialNo"
        Me.SerialNoColumn.HeaderText = "Serial No"
        Me.SerialNoColumn.Name = "SerialNoColumn"
        Me.SerialNoColumn.ReadOnly = True
        '
        'ModelNameColumn
        '
        Me.ModelNameColumn.DataPropertyName = "ModelName"
        Me.ModelNameColumn.HeaderText = "ModelName"
        Me.ModelNameColumn.Name = "ModelNameColumn"
        Me.ModelNameColumn.ReadOnly = True
        Me.ModelNameColumn.Width = 120
        '
        'FirmvareVersionColumn
        '
        Me.FirmvareVersionColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.FirmvareVersionColumn.DataPropertyName = "FirmwareVersion"
        Me.FirmvareVersionColumn.HeaderText = "FirmwareVersion"
        Me.FirmvareVersionColumn.Name = "FirmvareVersionColumn"
        Me.FirmvareVersionColumn.ReadOnly = True
        Me.FirmvareVersionColumn.Width = 105
        '
        'TerminalTypeColumn
        '
        Me.TerminalTypeColumn.DataPropertyName = "TerminalType"
        Me.TerminalTypeColumn.HeaderText = "TerminalType"
        Me.TerminalTypeColumn.Name = "TerminalTypeColumn"
        Me.TerminalTypeColumn.ReadOnly = True
        Me.TerminalTypeColumn.Visible = False
        '
        'IsTA
        '
        Me.IsTA.DataPropertyName = "IsTA"
        Me.IsTA.HeaderText = "IsTA"
        Me.IsTA.Name = "IsTA"
        Me.IsTA.ReadOnly = True
        '
        'Department
        '
        Me.Department.DataPropertyName = "Department"
        Me.Department.HeaderText = "Department"
        Me.Department.Name = "Department"
        Me.Department.ReadOnly = True
        '
        'FPSizeColumn
        '
        Me.FPSizeColumn.DataPropertyName = "FPSize"
        Me.FPSizeColumn.HeaderText = "FPSize"
        Me.FPSizeColumn.Name = "FPSizeColumn"
        Me.FPSizeColumn.ReadOnly = True
        Me.FPSizeColumn.Visible = False
        '
        'NoteColumn
        '
        Me.NoteColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.NoteColumn.DataPropertyName = "Note"
        Me.NoteColumn.HeaderText = "Note"
        Me.NoteColumn.MinimumWidth = 120
        Me.NoteColumn.Name = "NoteColumn"
        Me.NoteColumn.ReadOnly = True
        '
        'PortColumn
        '
        Me.PortColumn.DataPropertyName = "Port"
        Me.PortColumn.HeaderText = "Port"
        Me.PortColumn.Name = "PortColumn"
        Me.PortColumn.ReadOnly = True
        Me.PortColumn.Visible = False
        '
        'TerminalListControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.dgv1)
        Me.Name = "TerminalListControl"
        Me.Size = New System.Drawing.Size(482, 263)
        CType(Me.dgv1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dgv1 As System.Windows.Forms.DataGridView
    Friend WithEvents ChannelIDColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents StatusColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TerminalIDColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NameColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ProtocolColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents IPColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MacColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SerialNoColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ModelNameColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FirmvareVersionColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TerminalTypeColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents IsTA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Department As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FPSizeColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NoteColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PortColumn As System.Windows.Forms.DataGridViewTextBoxColumn

End Class
