' Brings the database schema up to the level in iVersion. It reads DBVersion, and if the stored
' value is missing or lower, it runs the db2_1 script and then the db2_0 steps on the same command
' before stamping the new version. Callers check the Boolean result and read ErrorMessage when it
' is False.
Imports System.Data.Common
Imports System
'''<summary>
'''如果数据库版本有修按照日期修改这个号
'''</summary>
Public Class Updator
    Private _cmd As DbCommand = Nothing
    ''' <summary>
    ''' Holds the message of the exception that made UpdateDatabase return False, and stays empty
    ''' otherwise.
    ''' </summary>
    Public ErrorMessage As String = [String].Empty

    Private iVersion As Long = 20180104
    ''' <summary>
    ''' The command is required because every step, including db2_1 and db2_0, reuses this one
    ''' instance along with its connection and any transaction it carries.
    ''' </summary>
    Sub New(ByVal cmd As DbCommand)
        If IsNothing(cmd) Then
            Throw New ArgumentNullException()
        End If
        _cmd = cmd
    End Sub

    Function UpdateDatabase() As Boolean
        Try
            ' Any failure while reading or seeding DBVersion is swallowed here, so the upgrade
            ' steps below still run.
            Try
                With _cmd
                    .CommandText = "select top 1 VerInt from DBVersion"
                    Dim newversion As Object = .ExecuteScalar()
                    ' An empty DBVersion table makes ExecuteScalar return Nothing, so a row with
                    ' VerInt 0 is seeded, giving the final update a row to change.
                    If newversion IsNot DBNull.Value AndAlso Not IsNothing(newversion) Then
                        Dim versiondb As Long = CLng(newversion)
                        ' A stored value equal to or above iVersion returns True without touching
                        ' the schema, while a lower value falls through to the upgrade.
                        If versiondb >= Me.iVersion Then
                            Return True
                        End If
                    Else
                        .CommandText = "insert into DBVersion(Version,VerInt,UT) values('2.2',0,NULL)"
                        .ExecuteNonQuery()
                    End If
                End With
            Catch ex As Exception
            End Try
            Dim d As New db2_1(_cmd)
            d.Start()
            Dim w As New db2_0(_cmd)
            w.Start()
            ' The version is written only after both steps finish, so an exception in either one
            ' leaves the old value and the next call retries the whole upgrade.
            _cmd.CommandText = "update DBVersion set VerInt=" + Me.iVersion.ToString() + ",Version=2.2"
            _cmd.ExecuteNonQuery()
        Catch ex As Exception
            ' The full exception text is shown in a message box before the method reports failure.
            MsgBox(ex.ToString())
            ErrorMessage = ex.Message
            Return False
        End Try
        Return True
    End Function
End Class
