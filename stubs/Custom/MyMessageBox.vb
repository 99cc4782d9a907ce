' Stand-in for Custom.MyMessageBox of the maker's Custom library: a message box whose button
' captions are set by the caller (Pub.PubDefine.MyMessageBox sets them from the language file).
' Show puts up the box as a dialog and returns the button pressed, like MessageBox.Show.
Public Class MyMessageBox
    Inherits Form

    Public Property Yes As String = "&Yes"
    Public Property No As String = "&No"
    Public Property OK As String = "OK"
    Public Property Cancel As String = "Cancel"
    Public Property Retry As String = "&Retry"
    Public Property Abort As String = "&Abort"
    Public Property Ignore As String = "&Ignore"

    Private ReadOnly pic_Icon As New PictureBox
    Private ReadOnly lbl_Text As New Label
    Private ReadOnly pnl_Buttons As New FlowLayoutPanel

    Public Sub New()
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.AutoSize = True
        Me.AutoSizeMode = AutoSizeMode.GrowAndShrink
        Me.Padding = New Padding(12)

        pic_Icon.Size = New Size(32, 32)
        pic_Icon.Location = New Point(12, 12)
        pic_Icon.SizeMode = PictureBoxSizeMode.Zoom

        lbl_Text.AutoSize = True
        lbl_Text.MaximumSize = New Size(480, 0)
        lbl_Text.Location = New Point(56, 16)

        pnl_Buttons.AutoSize = True
        pnl_Buttons.FlowDirection = FlowDirection.LeftToRight
        pnl_Buttons.WrapContents = False

        Me.Controls.Add(pic_Icon)
        Me.Controls.Add(lbl_Text)
        Me.Controls.Add(pnl_Buttons)
    End Sub

    Public Overloads Function Show(ByVal Text As String) As DialogResult
        Return Show(Text, "", MessageBoxButtons.OK, MessageBoxIcon.None)
    End Function

    Public Overloads Function Show(ByVal Text As String, ByVal Caption As String) As DialogResult
        Return Show(Text, Caption, MessageBoxButtons.OK, MessageBoxIcon.None)
    End Function

    Public Overloads Function Show(ByVal Text As String, ByVal Caption As String, ByVal Buttons As MessageBoxButtons) As DialogResult
        Return Show(Text, Caption, Buttons, MessageBoxIcon.None)
    End Function

    Public Overloads Function Show(ByVal Text As String, ByVal Caption As String, ByVal Buttons As MessageBoxButtons, ByVal Icon As MessageBoxIcon) As DialogResult
        Me.Text = Caption
        lbl_Text.Text = Text

        Select Case Icon
            Case MessageBoxIcon.Error
                pic_Icon.Image = SystemIcons.Error.ToBitmap()
            Case MessageBoxIcon.Question
                pic_Icon.Image = SystemIcons.Question.ToBitmap()
            Case MessageBoxIcon.Warning
                pic_Icon.Image = SystemIcons.Warning.ToBitmap()
            Case MessageBoxIcon.Information
                pic_Icon.Image = SystemIcons.Information.ToBitmap()
            Case Else
                pic_Icon.Image = Nothing
        End Select
        Dim hasIcon As Boolean = pic_Icon.Image IsNot Nothing
        pic_Icon.Visible = hasIcon
        lbl_Text.Left = If(hasIcon, 56, 12)

        pnl_Buttons.Controls.Clear()
        Me.AcceptButton = Nothing
        Me.CancelButton = Nothing
        Select Case Buttons
            Case MessageBoxButtons.OKCancel
                AddButton(OK, DialogResult.OK)
                AddButton(Cancel, DialogResult.Cancel)
            Case MessageBoxButtons.AbortRetryIgnore
                AddButton(Abort, DialogResult.Abort)
                AddButton(Retry, DialogResult.Retry)
                AddButton(Ignore, DialogResult.Ignore)
            Case MessageBoxButtons.YesNoCancel
                AddButton(Yes, DialogResult.Yes)
                AddButton(No, DialogResult.No)
                AddButton(Cancel, DialogResult.Cancel)
            Case MessageBoxButtons.YesNo
                AddButton(Yes, DialogResult.Yes)
                AddButton(No, DialogResult.No)
            Case MessageBoxButtons.RetryCancel
                AddButton(Retry, DialogResult.Retry)
                AddButton(Cancel, DialogResult.Cancel)
            Case Else
                AddButton(OK, DialogResult.OK)
        End Select
        If Me.CancelButton Is Nothing Then Me.CancelButton = Me.AcceptButton
        pnl_Buttons.Location = New Point(12, Math.Max(lbl_Text.Bottom, If(hasIcon, pic_Icon.Bottom, 0)) + 16)

        Return Me.ShowDialog()
    End Function

    Private Sub AddButton(ByVal Caption As String, ByVal Result As DialogResult)
        Dim btn As New Button
        btn.Text = Caption
        btn.DialogResult = Result
        btn.AutoSize = True
        pnl_Buttons.Controls.Add(btn)
        If Me.AcceptButton Is Nothing Then Me.AcceptButton = btn
        If Result = DialogResult.Cancel OrElse Result = DialogResult.No Then Me.CancelButton = btn
    End Sub

End Class
