''' <summary>
''' Every Show overload passes its arguments to a new box from PubDefine.MyMessageBox, so each
''' dialog gets button captions from Lang and the form formatting, and the box's DialogResult is
''' returned unchanged.
''' </summary>
Public Class Message

    Public Shared Function Show(ByVal Text As String) As DialogResult
        Return PubDefine.MyMessageBox.Show(Text)
    End Function
    Public Shared Function Show(ByVal Text As String, ByVal Caption As String) As DialogResult
        Return PubDefine.MyMessageBox.Show(Text, Caption)
    End Function
    Public Shared Function Show(ByVal Text As String, ByVal Caption As String, ByVal Buttons As MessageBoxButtons) As DialogResult
        Return PubDefine.MyMessageBox.Show(Text, Caption, Buttons)
    End Function
    Public Shared Function Show(ByVal Text As String, ByVal Caption As String, ByVal Buttons As MessageBoxButtons, ByVal Icon As MessageBoxIcon) As DialogResult
        Return PubDefine.MyMessageBox.Show(Text, Caption, Buttons, Icon)
    End Function

End Class
