<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TipBox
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.pnl_Title = New System.Windows.Forms.Panel
        Me.lbl_Title = New System.Windows.Forms.Label
        Me.btn_Close = New System.Windows.Forms.Label
        Me.lbl_Text = New System.Windows.Forms.Label
        Me.tmr_AutoClose = New System.Windows.Forms.Timer(Me.components)
        Me.pnl_Title.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnl_Title
        '
        Me.pnl_Title.BackColor = System.Drawing.Color.SteelBlue
        Me.pnl_Title.Controls.Add(Me.lbl_Title)
        Me.pnl_Title.Controls.Add(Me.btn_Close)
        Me.pnl_Title.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnl_Title.Location = New System.Drawing.Point(0, 0)
        Me.pnl_Title.Name = "pnl_Title"
        Me.pnl_Title.Size = New System.Drawing.Size(198, 20)
        Me.pnl_Title.TabIndex = 0
        '
        'lbl_Title
        '
        Me.lbl_Title.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_Title.Font = New System.Drawing.Font("SimSun", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lbl_Title.ForeColor = System.Drawing.Color.White
        Me.lbl_Title.Location = New System.Drawing.Point(0, 0)
        Me.lbl_Title.Name = "lbl_Title"
        Me.lbl_Title.Size = New System.Drawing.Size(178, 20)
        Me.lbl_Title.TabIndex = 0
        Me.lbl_Title.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btn_Close
        '
        Me.btn_Close.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btn_Close.Dock = System.Windows.Forms.DockStyle.Right
        Me.btn_Close.ForeColor = System.Drawing.Color.White
        Me.btn_Close.Location = New System.Drawing.Point(178, 0)
        Me.btn_Close.Name = "btn_Close"
        Me.btn_Close.Size = New System.Drawing.Size(20, 20)
        Me.btn_Close.TabIndex = 1
        Me.btn_Close.Text = "X"
        Me.btn_Close.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl_Text
        '
        Me.lbl_Text.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_Text.Location = New System.Drawing.Point(0, 20)
        Me.lbl_Text.Name = "lbl_Text"
        Me.lbl_Text.Padding = New System.Windows.Forms.Padding(4)
        Me.lbl_Text.Size = New System.Drawing.Size(198, 78)
        Me.lbl_Text.TabIndex = 1
        '
        'tmr_AutoClose
        '
        Me.tmr_AutoClose.Interval = 5000
        '
        'TipBox
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Info
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.lbl_Text)
        Me.Controls.Add(Me.pnl_Title)
        Me.Name = "TipBox"
        Me.Size = New System.Drawing.Size(200, 100)
        Me.pnl_Title.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnl_Title As System.Windows.Forms.Panel
    Friend WithEvents lbl_Title As System.Windows.Forms.Label
    Friend WithEvents btn_Close As System.Windows.Forms.Label
    Friend WithEvents lbl_Text As System.Windows.Forms.Label
    Friend WithEvents tmr_AutoClose As System.Windows.Forms.Timer

End Class
