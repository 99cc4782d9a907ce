' MSSQLDBStore: the operators, Users (UserName, NickName, Password: Pub.Encrypt text, RoleID, Note).
Partial Public Class MSSQLDBStore

    Public Function LoadUsers() As DataTable Implements iDBStore.LoadUsers
        Return GetDataTable("SELECT Users.UserName,Users.NickName,Users.RoleID,Roles.RoleName,Users.Note,Users.Password FROM Users LEFT JOIN Roles ON Users.RoleID=Roles.RoleID ORDER BY Users.UserName")
    End Function

    Public Function IsExistUserName(ByVal UserName As String) As Boolean Implements iDBStore.IsExistUserName
        Return CInt(ExecuteScalar("SELECT COUNT(*) FROM Users WHERE UserName=@UserName", P("@UserName", UserName))) > 0
    End Function

    Private Function UserParameters(ByVal En As DBData.UserEntity) As Common.DbParameter()
        Return {P("@UserName", En.UserName), P("@NickName", If(En.NickName, String.Empty)), P("@Password", If(En.Password, String.Empty)), P("@RoleID", En.RoleID), P("@Note", If(En.Note, String.Empty))}
    End Function

    Public Function AddUser(ByVal En As DBData.UserEntity) As Integer Implements iDBStore.AddUser
        Return ExecuteNonQuery("INSERT INTO Users (UserName,NickName,Password,RoleID,Note) VALUES (@UserName,@NickName,@Password,@RoleID,@Note)", UserParameters(En))
    End Function

    Public Function UpdateUser(ByVal En As DBData.UserEntity) As Integer Implements iDBStore.UpdateUser
        Return ExecuteNonQuery("UPDATE Users SET NickName=@NickName,Password=@Password,RoleID=@RoleID,Note=@Note WHERE UserName=@UserName", UserParameters(En))
    End Function

    Public Function UpdateUserPasswordByUserName(ByVal UserName As String, ByVal NewPassword As String) As Integer Implements iDBStore.UpdateUserPasswordByUserName
        Return ExecuteNonQuery("UPDATE Users SET Password=@Password WHERE UserName=@UserName", P("@UserName", UserName), P("@Password", NewPassword))
    End Function

    Public Function DeleteUser(ByVal IDList As List(Of String)) As Integer Implements iDBStore.DeleteUser
        Dim n As Integer = 0
        If IDList Is Nothing Then Return 0
        For Each name As String In IDList
            n += ExecuteNonQuery("DELETE FROM Users WHERE UserName=@UserName", P("@UserName", name))
        Next
        Return n
    End Function

    ' Password is the Pub.Encrypt text of what was typed; Pub.Encrypt gives the same text for the
    ' same password, so it matches the stored one as it is.
    Public Function IsUserNamePasswordMatch(ByVal UserName As String, ByVal Password As String) As Boolean Implements iDBStore.IsUserNamePasswordMatch
        Return CInt(ExecuteScalar("SELECT COUNT(*) FROM Users WHERE UserName=@UserName AND Password=@Password", P("@UserName", UserName), P("@Password", If(Password, String.Empty)))) > 0
    End Function

    ''' <summary>
    ''' Nothing when no operator has that name.
    ''' </summary>
    Public Function LoadUserByUserName(ByVal UserName As String) As DBData.UserEntity Implements iDBStore.LoadUserByUserName
        Using dt As DataTable = GetDataTable("SELECT UserName,NickName,Password,RoleID,Note FROM Users WHERE UserName=@UserName", P("@UserName", UserName))
            If dt.Rows.Count = 0 Then Return Nothing
            Dim row As DataRow = dt.Rows(0)
            Dim En As New DBData.UserEntity
            En.UserName = row("UserName").ToString()
            En.NickName = row("NickName").ToString()
            En.Password = row("Password").ToString()
            If row("RoleID") IsNot DBNull.Value Then En.RoleID = CInt(row("RoleID"))
            En.Note = row("Note").ToString()
            Return En
        End Using
    End Function
End Class
