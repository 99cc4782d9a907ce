' Stand-in for NetMail.MailMan of the maker's NetMail library: one HTML mail sent with the
' settings in SMTPServer, through System.Net.Mail.SmtpClient.
Imports System.Net
Imports System.Net.Mail

Public Class MailMan

    Public Property MailSubject As String = String.Empty
    ''' <summary>The body, as HTML.</summary>
    Public Property MailText As String = String.Empty
    ''' <summary>Why the last Send failed; empty after a successful one.</summary>
    Public Property ErrorMessage As String = String.Empty

    ''' <summary>Sends the mail. Returns 0 when the server took it, -1 otherwise (see ErrorMessage).</summary>
    Public Function Send() As Integer
        ErrorMessage = String.Empty
        Try
            Using msg As New MailMessage()
                msg.From = New MailAddress(SMTPServer.MailFrom)
                AddAddresses(msg.To, SMTPServer.MailTo)
                AddAddresses(msg.CC, SMTPServer.MailCC)
                msg.Subject = MailSubject
                msg.Body = MailText
                msg.IsBodyHtml = True
                msg.SubjectEncoding = Text.Encoding.UTF8
                msg.BodyEncoding = Text.Encoding.UTF8
                Using client As New SmtpClient(SMTPServer.SMTPServer, SMTPServer.Port)
                    client.EnableSsl = SMTPServer.EnableSsl
                    If SMTPServer.IsAuthorizationNeeded Then
                        client.Credentials = New NetworkCredential(SMTPServer.AuthorizeAccount, SMTPServer.AuthorizePassword)
                    End If
                    client.Send(msg)
                End Using
            End Using
            Return 0
        Catch ex As Exception
            ErrorMessage = ex.Message
            If ex.InnerException IsNot Nothing Then ErrorMessage &= " " & ex.InnerException.Message
            Return -1
        End Try
    End Function

    Private Shared Sub AddAddresses(ByVal List As MailAddressCollection, ByVal Addresses As String)
        If String.IsNullOrEmpty(Addresses) Then Exit Sub
        For Each a As String In Addresses.Split(New Char() {";"c, ","c}, StringSplitOptions.RemoveEmptyEntries)
            If a.Trim <> "" Then List.Add(a.Trim)
        Next
    End Sub

End Class
