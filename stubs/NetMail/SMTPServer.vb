' Stand-in for NetMail.SMTPServer of the maker's NetMail library: the SMTP settings every mail
' uses, set once by Lorrilor's MailCenter.ini from LorrilorEmailAlarm/*.
Public Class SMTPServer

    ''' <summary>Host name or address of the SMTP server.</summary>
    Public Shared Property SMTPServer As String = String.Empty
    Public Shared Property Port As Integer = 25
    Public Shared Property EnableSsl As Boolean = False
    Public Shared Property MailFrom As String = String.Empty
    Public Shared Property IsAuthorizationNeeded As Boolean = False
    Public Shared Property AuthorizeAccount As String = String.Empty
    Public Shared Property AuthorizePassword As String = String.Empty
    ''' <summary>Recipients, several separated by ';' or ','.</summary>
    Public Shared Property MailTo As String = String.Empty
    ''' <summary>Copy recipients, several separated by ';' or ',', or empty.</summary>
    Public Shared Property MailCC As String = String.Empty

End Class
