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
            Dim Log As New DoorLogEntity With {.TerminalID = 1, .DoorNo = TaldaLia.Define.DoorNo.Door02, .UserID = 5, .InOutIndicationInt32 = 1, .EventAlarmCodeInt32 = 0}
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
            Dim Unknown As New DoorLogEntity With {.TerminalID = 9, .DoorNo = TaldaLia.Define.DoorNo.Door01}
            TaldaLia.Service.Events.RaiseDoorlogRealtimeTransaction(Unknown)
            Assert.Same(Unknown, Raised.EntityList(0))
            Assert.Equal("[TID:9,DoorNo:1]", Unknown.DoorName)
        Finally
            RemoveHandler Pub.EventCenter.OnRealtimeTransaction, Handler
            Sql.Stop()
            Try : Directory.Delete(Folder, True) : Catch : End Try
        End Try
    End Sub

    <Fact>
    Public Sub SoftwareRelayLog_ThatFailsItsCheck_LeavesTheNextLogOfTheBatchFilled()
        Dim Folder As String = Path.Combine(Path.GetTempPath(), "PubTests_" & Guid.NewGuid.ToString("N"))
        Dim Sql As New SqlServer.Server
        Dim Port As Integer = Sql.Start(0, Folder)
        Try
            Pub.DBFactory.SetConnectionString("Data Source=127.0.0.1," & Port & ";Initial Catalog=SoftVerify;User ID=sa;Password=sa")
            Pub.DBFactory.SetDBType(Pub.DBFactory.DatabaseType.Mssql)
            Exec("CREATE TABLE Person (ID bigint IDENTITY(1,1), UserID bigint, EmployeeID nvarchar(20), CardNo nvarchar(20), Name nvarchar(50), Department nvarchar(50), PersonalPhone nvarchar(20), IsDeleted bit, WorkStatus nvarchar(10), UserEnabled bit, CheckExpire bit, ExpireFrom datetime, ExpireTo datetime, Group01 int, Group02 int, Group03 int, Group04 int)")
            Exec("CREATE TABLE Door (DoorID int, Name nvarchar(50), TerminalID int, DoorIndex int)")
            ' Expiry checked, but no start date stored: the software check fails on this person.
            Exec("INSERT INTO Person (UserID,EmployeeID,CardNo,Name,Department,PersonalPhone,IsDeleted,WorkStatus,UserEnabled,CheckExpire,ExpireTo,Group01,Group02,Group03,Group04) VALUES (@p0,@p1,@p2,@p3,@p4,@p5,0,'1',1,1,@p6,1,0,0,0)", 5, "E5", "123", "Ann", "Ops", "555", New Date(2099, 1, 1))
            Exec("INSERT INTO Door (DoorID,Name,TerminalID,DoorIndex) VALUES (@p0,@p1,@p2,@p3)", 3, "Front", 1, 2)
            Pub.ini.DoIni()

            Dim Checked As New DoorLogEntity With {.TerminalID = 1, .DoorNo = TaldaLia.Define.DoorNo.Door02, .UserID = 5, .RelayType = TaldaLia.Define.RelayMode.Software}
            Dim NextLog As New DoorLogEntity With {.TerminalID = 1, .DoorNo = TaldaLia.Define.DoorNo.Door02, .UserID = 5}
            Dim Ea As New TaldaLia.Service.ExecuteArgz(String.Empty, Nothing) With {.CommandType = TaldaLia.Define.CommandType.RealtimeTransaction}
            Ea.EntityList = New List(Of TaldaLia.IEntity) From {Checked, NextLog}
            Pub.EventCenter.RaiseRealtimeDoorlog(Ea)

            Assert.Equal("Ann", NextLog.UserName)
            Assert.Equal("Front", NextLog.DoorName)
        Finally
            Sql.Stop()
            Try : Directory.Delete(Folder, True) : Catch : End Try
        End Try
    End Sub

End Class
