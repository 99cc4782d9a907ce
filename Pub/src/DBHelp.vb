' Shared helpers that each open their own DBFactory connection, read one stored image blob with a
' parameterized query, and return it as an Image, or Nothing when no row matches. WriteLog only
' forwards to DBWorker.
Imports TaldaLia.Entity

Public Class DBHelp
    ''' <summary>
    ''' Only the first row is used. The MemoryStream is left open because an Image made by
    ''' FromStream needs its stream for as long as the image lives.
    ''' </summary>
    Public Shared Function GetUserPhotoByEmployeeID(EmployeeID As String) As Image
        Dim img As System.Drawing.Image = Nothing
        Dim cn As System.Data.Common.DbConnection = DBFactory.CreateConnection
        cn.Open()
        Dim cmd As System.Data.Common.DbCommand = cn.CreateCommand
        Dim Para = cmd.CreateParameter
        Para.ParameterName = "@EmployeeID"
        Para.Value = EmployeeID
        Para.DbType = DbType.String
        cmd.Parameters.Add(Para)

        cmd.CommandText = "SELECT Person_Photo.Photo FROM [Person_Photo] WHERE Person_Photo.EmployeeID=@EmployeeID"
        Dim Reader As System.Data.Common.DbDataReader = cmd.ExecuteReader
        While Reader.Read()
            ' A NULL Photo value is DBNull, and casting it to Byte() throws.
            Dim mstream As New System.IO.MemoryStream(CType(Reader(0), Byte()))
            img = Image.FromStream(mstream)
            Exit While
        End While
        Reader.Close()
        cn.Close()
        cn = Nothing
        Return img
    End Function

    ''' <summary>
    ''' Finds the captured picture for one door log, matching terminal, door, timestamp and log
    ''' index all together.
    ''' </summary>
    Public Shared Function GetCaputedImage(Log As DoorLogEntity) As Image
        Dim img As Image = Nothing
        Dim cn As System.Data.Common.DbConnection = DBFactory.CreateConnection
        cn.Open()
        Dim cmd As System.Data.Common.DbCommand = cn.CreateCommand
        cmd.Parameters.Clear()

        Dim Para = cmd.CreateParameter
        Para.ParameterName = "@DateTime"
        Para.DbType = DbType.DateTime
        Para.Value = Log.EntryDate
        cmd.Parameters.Add(Para)

        Para = cmd.CreateParameter
        Para.ParameterName = "@TerminalID"
        Para.DbType = DbType.Int64
        Para.Value = Log.TerminalID
        cmd.Parameters.Add(Para)

        Para = cmd.CreateParameter
        Para.ParameterName = "@DoorNo"
        Para.DbType = DbType.Int64
        Para.Value = Log.DoorNo
        cmd.Parameters.Add(Para)

        Para = cmd.CreateParameter
        Para.ParameterName = "@LogIndex"
        Para.DbType = DbType.Int64
        Para.Value = Log.LogIndex
        cmd.Parameters.Add(Para)

        ' DateTime must equal EntryDate exactly, so an EntryDate with different precision finds no
        ' row.
        cmd.CommandText = "SELECT TOP 1 CapturedImage FROM DoorCaptured WHERE TerminalID=@TerminalID AND DoorNo=@DoorNo AND DateTime=@DateTime AND LogIndex=@LogIndex"

        Dim Reader As System.Data.Common.DbDataReader = cmd.ExecuteReader
        While Reader.Read()
            Dim mstream As New System.IO.MemoryStream(CType(Reader(0), Byte()))
            img = Image.FromStream(mstream)
            Exit While
        End While
        Reader.Close()
        cn.Close()
        cn = Nothing
        Return img
    End Function

    Public Shared Sub WriteLog(Action As String, Detail As String)
        ' Kept here so callers of DBHelp do not reference DBWorker directly.
        DBWorker.WriteLog(Action, Detail)
    End Sub

End Class
