Imports System.IO
Imports TaldaLia.Entity
Imports Xunit

Public Class EventCenterServiceTests

    Private Shared Sub Exec(ByVal Sql As String, ParamArray Values() As Object)
        Using cn As Common.DbConnection = Pub.DBFactory.CreateConnection()
            cn.Open()
            Using cmd As Common.DbCommand = cn.CreateCommand
                cmd.CommandText = Sql
                For i As Integer = 0 To Values.Length - 1
                    Dim p As Common.DbParameter = cmd.CreateParameter
                    p.ParameterName = "@p" & i
                    p.Value = Values(i)
                    cmd.Parameters.Add(p)
                Next
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub RealtimeDoorLog_IsFilledFromTheDatabase_AndRaisedAgain()
        Dim Folder As String = Path.Combine(Path.GetTempPath(), "PubTests_" & Guid.NewGuid.ToString("N"))
        Dim Sql As New SqlServer.Server
        Dim Port As Integer = Sql.Start(0, Folder)
        Dim Raised As TaldaLia.Service.ExecuteArgz = Nothing
        Dim Handler As Pub.EventCenter.OnRealtimeTransactionEventHandler = Sub(Ea) Raised = Ea
        Try
            ' As the logon sets it from what the server hands over.
            Pub.DBFactory.SetConnectionString("Data Source=127.0.0.1," & Port & ";Initial Catalog=EventCenter;User ID=sa;Password=sa")
            Pub.DBFactory.SetDBType(Pub.DBFactory.DatabaseType.Mssql)
            Exec("CREATE TABLE Person (ID bigint IDENTITY(1,1), UserID bigint, EmployeeID nvarchar(20), CardNo nvarchar(20), Name nvarchar(50), Department nvarchar(50), PersonalPhone nvarchar(20), IsDeleted bit)")
            Exec("CREATE TABLE Door (DoorID int, Name nvarchar(50), TerminalID int, DoorIndex int)")
            Exec("INSERT INTO Person (UserID,EmployeeID,CardNo,Name,Department,PersonalPhone,IsDeleted) VALUES (@p0,@p1,@p2,@p3,@p4,@p5,0)", 5, "E5", "123", "Ann", "Ops", "555")
            Exec("INSERT INTO Door (DoorID,Name,TerminalID,DoorIndex) VALUES (@p0,@p1,@p2,@p3)", 3, "Front", 1, 2)
            Pub.ini.DoIni()
            AddHandler Pub.EventCenter.OnRealtimeTransaction, Handler

            ' The way the server link hands a realtime log to the client.
            Dim Log As New DoorLogEntity With {.TerminalID = 1, .DoorNo = CType(2, TaldaLia.Define.DoorNo), .UserID = 5, .InOutIndicationInt32 = 1, .EventAlarmCodeInt32 = 0}
            TaldaLia.Service.Events.RaiseDoorlogRealtimeTransaction(Log)

            Assert.NotNull(Raised)
            Assert.Same(Log, Raised.EntityList(0))
            Assert.Equal("E5", Log.EmployeeID)
            Assert.Equal("Ann", Log.UserName)
            Assert.Equal("Ops", Log.Department)
            Assert.Equal("123", Log.CardNo)
            Assert.Equal(3, Log.DoorID)
            Assert.Equal("Front", Log.DoorName)
            Assert.Equal(Pub.DortavoDefine.GetEventAlarmCodeString(0), Log.EventAlarmCode)
            Assert.Equal(Pub.DortavoDefine.GetInOutIndicationString(1), Log.InOutIndication)

            ' A log from a door the database does not know is raised with a placeholder name.
            Dim Unknown As New DoorLogEntity With {.TerminalID = 9, .DoorNo = CType(1, TaldaLia.Define.DoorNo)}
            TaldaLia.Service.Events.RaiseDoorlogRealtimeTransaction(Unknown)
            Assert.Same(Unknown, Raised.EntityList(0))
            Assert.Equal("[TID:9,DoorNo:1]", Unknown.DoorName)
        Finally
            RemoveHandler Pub.EventCenter.OnRealtimeTransaction, Handler
            Sql.Stop()
            Try : Directory.Delete(Folder, True) : Catch : End Try
        End Try
    End Sub

End Class
