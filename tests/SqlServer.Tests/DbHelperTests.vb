Imports System.Data.SqlClient
Imports System.Threading.Tasks
Imports Xunit

''' <summary>dbhelper's upgrade, run through SqlClient against the stand-in.</summary>
Public Class DbHelperTests
    Inherits StandIn

    Private Shared Function Upgrade(ByVal cmd As SqlCommand) As Boolean
        ' Updator shows a message box on failure; the wait keeps a failure from hanging the run.
        Dim t As Task(Of Boolean) = Task.Run(Function() New dbhelper.Updator(cmd).UpdateDatabase())
        Assert.True(t.Wait(60000), "UpdateDatabase did not finish")
        Return t.Result
    End Function

    Private Shared Function Scalar(ByVal cmd As SqlCommand, ByVal sql As String) As Object
        cmd.CommandText = sql
        Return cmd.ExecuteScalar()
    End Function

    Private Shared Function Schema(ByVal cmd As SqlCommand) As String
        Dim sb As New Text.StringBuilder()
        cmd.CommandText = "select id, name from syscolumns order by id, colid"
        Using r As SqlDataReader = cmd.ExecuteReader()
            While r.Read()
                sb.Append(r.GetString(0)).Append(".").Append(r.GetString(1)).Append(" ")
            End While
        End Using
        Return sb.ToString()
    End Function

    <Fact>
    Public Sub UpdateDatabase_CreatesTheSchemaOnce()
        Using cn As SqlConnection = Open()
            Dim cmd As SqlCommand = cn.CreateCommand()
            Assert.True(Upgrade(cmd))
            Assert.Equal(20180104L, Scalar(cmd, "select VerInt from DBVersion"))
            Dim first As String = Schema(cmd)
            Assert.Contains("Person.ModifyDate", first)
            Assert.Contains("Person_FingerImage.Finger10", first)
            Assert.Contains("Department.DepChild", first)
            Assert.Equal(1, Scalar(cmd, "select RoleID from Users where UserName='system'"))
            Assert.Equal("Administrator", Scalar(cmd, "select RoleName from Roles where RoleID=1"))
            ' the fixed groups a new person's first slots take (frm_Person_Add.ClearAll selects the second)
            Assert.Equal(2, Scalar(cmd, "select count(*) from [Group] where GroupID in (0,1)"))

            ' a second run finds the version and changes nothing
            Assert.True(Upgrade(cmd))
            Assert.Equal(first, Schema(cmd))
            ' and the whole upgrade can run again on a database that has everything
            Scalar(cmd, "update DBVersion set VerInt=0")
            Assert.True(Upgrade(cmd))
            Assert.Equal(first, Schema(cmd))
            Assert.Equal(1, Scalar(cmd, "select count(*) from Users"))
            Assert.Equal(1, Scalar(cmd, "select count(*) from DBVersion"))
            Assert.Equal(20180104L, Scalar(cmd, "select VerInt from DBVersion"))
        End Using
    End Sub

    <Fact>
    Public Sub UpdateDatabase_MergesDepartmentChildren()
        Using cn As SqlConnection = Open()
            Dim cmd As SqlCommand = cn.CreateCommand()
            Assert.True(Upgrade(cmd))
            Scalar(cmd, "insert into Department(Department,DepChild) values(N'Sales\',N'East') insert into Department(Department,DepChild) values(N'Plant',N'')")
            Scalar(cmd, "update DBVersion set VerInt=0")
            Assert.True(Upgrade(cmd))
            Assert.Equal(1, Scalar(cmd, "select count(*) from Department where Department=N'Sales\East' and DepChild=''"))
            Assert.Equal(1, Scalar(cmd, "select count(*) from Department where Department=N'Plant'"))
            Assert.Equal(2, Scalar(cmd, "select count(*) from Department"))
        End Using
    End Sub

    <Fact>
    Public Sub UpdateDatabase_AddsTheMissingColumnsOfAnOlderCatalog()
        Using cn As SqlConnection = Open()
            Dim cmd As SqlCommand = cn.CreateCommand()
            Scalar(cmd, "create table Person (EmployeeID nvarchar(450) not null primary key, Name nvarchar(50)) create table Terminal (TerminalID int)" &
                " insert into Person(EmployeeID,Name) values('e1','A') insert into Person(EmployeeID,Name) values('e2','B')")
            Assert.True(Upgrade(cmd))
            ' db2_0's ALTERs: the identity numbers the rows there are, the defaults fill them
            Assert.Equal(2L, Scalar(cmd, "select ID from Person where EmployeeID='e2'"))
            Assert.Equal(0, Scalar(cmd, "select count(*) from Person where IsDeleted<>0 or ModifyDate is null or PersonGroupID<>0"))
            Assert.Equal(3L, Convert.ToInt64(Scalar(cmd, "insert into Person(EmployeeID,Name) values('e3','C') select @@IDENTITY")))
            Assert.Contains("Terminal.InOut", Schema(cmd))
        End Using
    End Sub
End Class
