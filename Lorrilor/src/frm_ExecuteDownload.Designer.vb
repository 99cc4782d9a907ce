<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_ExecuteDownload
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
        Me.btn_Cancel = New System.Windows.Forms.Button()
        Me.lbl_CountOfProgress = New System.Windows.Forms.Label()
        Me.pro_Main = New System.Windows.Forms.ProgressBar()
        Me.lbl_TerminalAmount = New System.Windows.Forms.Label()
        Me.lbl_TerminalCurrent = New System.Windows.Forms.Label()
        Me.lbl_Status = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'btn_Cancel
        '
        Me.btn_Cancel.Location = New System.Drawing.Point(168, 105)
        Me.btn_Cancel.Name = "btn_Cancel"
        Me.btn_Cancel.Size = New System.Drawing.Size(92, 23)
        Me.btn_Cancel.TabIndex = 0
        Me.btn_Cancel.Text = "Cancel"
        Me.btn_Cancel.UseVisualStyleBackColor = True
        '
        'lbl_CountOfProgress
        '
        Me.lbl_CountOfProgress.Location = New System.Drawing.Point(8, 54)
        Me.lbl_CountOfProgress.Name = "lbl_CountOfProgress"
        Me.lbl_CountOfProgress.Size = New System.Drawing.Size(409, 12)
        Me.lbl_CountOfProgress.TabIndex = 1
        Me.lbl_CountOfProgress.Text = "1/100"
        Me.lbl_CountOfProgress.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbl_CountOfProgress.Visible = False
        '
        'pro_Main
        '
        Me.pro_Main.Location = New System.Drawing.Point(8, 69)
        Me.pro_Main.Maximum = 1000
        Me.pro_Main.Name = "pro_Main"
        Me.pro_Main.Size = New System.Drawing.Size(409, 23)
        Me.pro_Main.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.pro_Main.TabIndex = 2
        '
        'lbl_TerminalAmount
        '
        Me.lbl_TerminalAmount.AutoSize = True
        Me.lbl_TerminalAmount.Location = New System.Drawing.Point(10, 4)
        Me.lbl_TerminalAmount.Name = "lbl_TerminalAmount"
        Me.lbl_TerminalAmount.Size = New System.Drawing.Size(89, 12)
        Me.lbl_TerminalAmount.TabIndex = 3
        Me.lbl_TerminalAmount.Text = "TerminalAmount"
        '
        'lbl_TerminalCurrent
        '
        Me.lbl_TerminalCurrent.AutoSize = True
        Me.lbl_TerminalCurrent.Location = New System.Drawing.Point(10, 20)
        Me.lbl_TerminalCurrent.Name = "lbl_TerminalCurrent"
        Me.lbl_TerminalCurrent.Size = New System.Drawing.Size(95, 12)
        Me.lbl_TerminalCurrent.TabIndex = 4
        Me.lbl_TerminalCurrent.Text = "CurrentTerminal"
        '
        'lbl_Status
        '
        Me.lbl_Status.AutoSize = True
        Me.lbl_Status.Location = New System.Drawing.Point(10, 37)
        Me.lbl_Status.Name = "lbl_Status"
        Me.lbl_Status.Size = New System.Drawing.Size(71, 12)
        Me.lbl_Status.TabIndex = 5
        Me.lbl_Status.Text = "Downloading"
        '
        'frm_ExecuteDownload
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(422, 139)
        Me.ControlBox = False
        Me.Controls.Add(Me.lbl_Status)
        Me.Controls.Add(Me.lbl_TerminalCurrent)
        Me.Controls.Add(Me.lbl_TerminalAmount)
        Me.Controls.Add(Me.pro_Main)
        Me.Controls.Add(Me.lbl_CountOfProgress)
        Me.Controls.Add(Me.btn_Cancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frm_ExecuteDownload"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Download"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btn_Cancel As System.Windows.Forms.Button
    Friend WithEvents lbl_CountOfProgress As System.Windows.Forms.Label
    Friend WithEvents pro_Main As System.Windows.Forms.ProgressBar
    Friend WithEvents lbl_TerminalAmount As System.Windows.Forms.Label
    Friend WithEvents lbl_TerminalCurrent As System.Windows.Forms.Label
    Friend WithEvents lbl_Status As System.Windows.Forms.Label
End Class
