Imports System.Data.Common
Imports System.IO
Imports System.Text
Imports System.Reflection
Friend Class db2_1
	Private _cmd As DbCommand = Nothing

    Sub New(ByVal cmd As DbCommand)
        _cmd = cmd
    End Sub

    Function Start() As Integer
        Dim r As StreamReader = Nothing
        ' Runs one SQL script embedded in the assembly, read as UTF-16 text and sent as a single
        ' command on the shared DbCommand. Updator runs it before db2_0.
        Dim s As Stream = Me.GetType().Assembly.GetManifestResourceStream("dbhelper.Lorrilor2_1.sql")
        r = New StreamReader(s, Encoding.Unicode)
        r.BaseStream.Seek(0, SeekOrigin.Begin)
        Dim seq As String = r.ReadToEnd()
        r.Close()
        r = Nothing
        s.Close()
        s = Nothing
        _cmd.CommandText = seq
        ' The whole script executes as one batch, and its row count is returned.
        Return _cmd.ExecuteNonQuery()
    End Function

End Class
