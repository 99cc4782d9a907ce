Imports System.Data.SqlClient
Imports Xunit

''' <summary>What the program's SqlClient calls rely on: typed parameters and columns, identities, errors.</summary>
Public Class SqlClientTests
    Inherits StandIn

    <Fact>
    Public Sub Parameters_RoundTripWithTheirTypes()
        Using cn As SqlConnection = Open()
            Dim cmd As SqlCommand = cn.CreateCommand()
            cmd.CommandText = "create table [dbo].[Sample] ([ID] [bigint] IDENTITY (1, 1) NOT NULL, [N] [int] NULL, [S] [nvarchar] (50) NULL, [D] [datetime] NULL," &
                " [B] [bit] NULL, [F] [float] NULL, [M] [money] NULL, [P] [image] NULL, [T] [tinyint] NULL, [Sm] [smallint] NULL, [Dc] [decimal] (10, 2) NULL) ON [PRIMARY]"
            cmd.ExecuteNonQuery()
            cmd.CommandText = "insert into Sample(N,S,D,B,F,M,P,T,Sm,Dc) values(@N,@S,@D,@B,@F,@M,@P,@T,@Sm,@Dc) select SCOPE_IDENTITY()"
            Dim stamp As New DateTime(2024, 5, 6, 7, 8, 9)
            Dim values As Object() = {7, "O'Neil ü", stamp, True, 1.5, 12.34D, New Byte() {1, 0, 255}, CByte(5), CShort(300), 3.14D}
            Dim names As String() = {"@N", "@S", "@D", "@B", "@F", "@M", "@P", "@T", "@Sm", "@Dc"}
            For i As Integer = 0 To names.Length - 1
                cmd.Parameters.AddWithValue(names(i), values(i))
            Next
            Assert.Equal(1L, Convert.ToInt64(cmd.ExecuteScalar()))
            cmd.Parameters.AddWithValue("@more", "x")
            cmd.CommandText = "insert into Sample(S) values(@more)"
            Assert.Equal(1, cmd.ExecuteNonQuery())

            Dim dt As New DataTable()
            Using da As New SqlDataAdapter("select top 1 * from Sample where S like N'o''neil%' order by ID", cn)
                da.Fill(dt)
            End Using
            Assert.Equal(1, dt.Rows.Count)
            Dim types As Type() = {GetType(Long), GetType(Integer), GetType(String), GetType(DateTime), GetType(Boolean), GetType(Double), GetType(Decimal), GetType(Byte()), GetType(Byte), GetType(Short), GetType(Decimal)}
            For i As Integer = 0 To types.Length - 1
                Assert.Equal(types(i), dt.Columns(i).DataType)
            Next
            Assert.Equal(1L, dt.Rows(0)("ID"))
            For i As Integer = 0 To values.Length - 1
                Assert.Equal(values(i), dt.Rows(0)(i + 1))
            Next
        End Using
    End Sub

    <Fact>
    Public Sub AnError_RaisesSqlException_AndTheConnectionGoesOn()
        Using cn As SqlConnection = Open()
            Dim cmd As SqlCommand = cn.CreateCommand()
            cmd.CommandText = "select * from NoSuchTable"
            Dim ex As SqlException = Assert.Throws(Of SqlException)(Sub() cmd.ExecuteReader().Close())
            Assert.Contains("NoSuchTable", ex.Message)
            cmd.CommandText = "select @x"
            cmd.Parameters.AddWithValue("@x", 5)
            Assert.Equal(5, cmd.ExecuteScalar())
        End Using
    End Sub
End Class
