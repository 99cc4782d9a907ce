' Holds a logon user's name, password, role, user type and limits by department and terminal.
Namespace DBData
Public Class UserEntity
    Public NickName As String = String.Empty
    Public Password As String = String.Empty
    Public RoleID As Integer = 0
    Public Note As String = String.Empty
    Public UserType As LogonUserType = LogonUserType.CommonUser

    Enum LogonUserType
        CommonUser = 0
        Administrator = 1
    End Enum

    ''' <summary>
    ''' The UserName setter only ever promotes: it sets UserType to Administrator when the name is
    ''' "system" in any letter case, and a later different name leaves Administrator in place.
    ''' </summary>
    Private _UserName As String = String.Empty
    Public Property UserName() As String
        Get
            Return _UserName
        End Get
        Set(ByVal value As String)
            _UserName = value
            ' A Nothing value throws a NullReferenceException here, because ToLower is called on
            ' it.
            If value.ToLower = "system" Then
                UserType = LogonUserType.Administrator
            End If
        End Set
    End Property

    Public IsDepartmentEnabled As Boolean = False
    Public DepartmentID As Integer = 0
    Public DepartmentName As String = String.Empty

    Public IsTerminalEnabled As Boolean = False
    Public TerminalList As New List(Of Integer)
End Class
End Namespace
