Imports System.Data.SqlClient
Imports System.IO
Imports Xunit

''' <summary>
''' The SQL Server stand-in in-process on a free port, the schema from dbhelper's Updator, Pub's
''' connection set the way logon sets it, and one zone (doors 1 and 2; door 3 is outside it) with a
''' day of door logs through it.
''' </summary>
Public Class ZoneDatabase
    Implements IDisposable

    Public Shared ReadOnly Day As New DateTime(2026, 3, 2)
    Public ReadOnly ZoneID As Integer
    Private ReadOnly Server As New SqlServer.Server
    Private ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "ZoneAppTests_" & Guid.NewGuid.ToString("N"))

    Public Sub New()
        Dim Port As Integer = Server.Start(0, Folder)
        Dim ConnStr As String = "Data Source=127.0.0.1," & Port & ";Initial Catalog=Zone;User ID=sa;Password=sa;Pooling=false;Connect Timeout=10"
        Using cn As New SqlConnection(ConnStr)
            cn.Open()
            Dim cmd As SqlCommand = cn.CreateCommand
            Dim t As Task(Of Boolean) = Task.Run(Function() New dbhelper.Updator(cmd).UpdateDatabase())
            Assert.True(t.Wait(60000) AndAlso t.Result, "UpdateDatabase failed")
        End Using
        Pub.DBFactory.SetConnectionString(ConnStr)
        Pub.DBFactory.SetDBType(Pub.DBFactory.DatabaseType.Mssql)

        Exec("INSERT INTO Door (DoorID,Name,TerminalID,DoorIndex) VALUES (1,'North In',1,1) INSERT INTO Door (DoorID,Name,TerminalID,DoorIndex) VALUES (2,'North Out',1,2)" &
             " INSERT INTO Door (DoorID,Name,TerminalID,DoorIndex) VALUES (3,'South',2,1)")
        For Each p As String() In {New String() {"1", "E1", "Ann"}, New String() {"2", "E2", "Bob"}, New String() {"3", "E3", "Cat"}, New String() {"4", "E4", "Dan"}}
            Exec("INSERT INTO Person (UserID,EmployeeID,Name,Department,IsDeleted) VALUES (@p0,@p1,@p2,'Ops',0)", CInt(p(0)), p(1), p(2))
        Next
        Dim Zone As New ZoneApp.DBEntity.ZoneEntity With {.ZoneName = "North", .Note = ""}
        Zone.DoorIDList.AddRange({1, 2})
        ZoneApp.DBStore.SaveZone(Zone)
        ZoneID = Zone.ZoneID

        ' (employee, terminal, door, time, in/out indication, event): 1 in, 2 out, 17 in during lock release
        Log("E1", 1, 1, Day.AddHours(-15), 1, 0)        ' the day before: outside the range
        Log("E1", 1, 1, Day.AddHours(8), 1, 0)
        Log("E2", 1, 1, Day.AddHours(8).AddMinutes(10), 1, 0)
        Log("E2", 1, 1, Day.AddHours(8).AddMinutes(20), 1, 0)   ' in again while in
        Log("E3", 1, 2, Day.AddHours(9), 2, 0)          ' out while out
        Log("E4", 2, 1, Day.AddHours(9), 1, 0)          ' another zone's door
        Log("E4", 1, 1, Day.AddHours(9).AddMinutes(5), 1, 6) ' refused: unauthorized
        Log("E1", 1, 2, Day.AddHours(9).AddMinutes(30), 2, 0)
        Log("E1", 1, 1, Day.AddHours(10), 17, 0)
        Log("E1", 1, 2, Day.AddHours(10).AddMinutes(45), 2, 0)
        Log("E2", 1, 2, Day.AddHours(11).AddMinutes(20), 2, 0)
        Log("E3", 1, 1, Day.AddHours(12), 1, 0)
    End Sub

    Private Sub Log(ByVal EmployeeID As String, ByVal TerminalID As Integer, ByVal DoorNo As Integer, ByVal Time As DateTime, ByVal InOut As Integer, ByVal EventID As Integer)
        Exec("INSERT INTO DoorLog (EmployeeID,TerminalID,DoorNo,[DateTime],InOutIndication,EventID) VALUES (@p0,@p1,@p2,@p3,@p4,@p5)", EmployeeID, TerminalID, DoorNo, Time, InOut, EventID)
    End Sub

    Public Shared Sub Exec(ByVal Sql As String, ByVal ParamArray Values() As Object)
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

    Public Sub Dispose() Implements IDisposable.Dispose
        Server.Stop()
        Try : Directory.Delete(Folder, True) : Catch : End Try
    End Sub
End Class
