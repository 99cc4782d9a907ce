' Implements iDB for the SQL Server family. It fills in missing fields of log entities (person,
' door, function key, photo, DIO door) by looking them up in the database. PatchDoorlog runs on a
' command supplied by the caller. PatchIPCameraCaptured and PatchDIOlog open and close their own
' DBFactory connections, and GetDoorName opens its own connection too. WriteLog trims long details
' before passing them to Func.WriteLog.
Imports TaldaLia.Entity
Imports System.IO

Friend Class DB_MSSQL
    Implements iDB

    ''' <summary>
    ''' With no matching door, ExecuteScalar returns Nothing and so does this method.
    ''' </summary>
    Public Function GetDoorName(TerminalID As Integer, DoorIndex As Integer) As String Implements iDB.GetDoorName
        Dim DoorName As String = String.Empty
        Dim cn As System.Data.Common.DbConnection = DBFactory.CreateConnection
        Dim cmd = cn.CreateCommand
        cmd.CommandText = "SELECT [Name] FROM [Door] WHERE TerminalID=" & TerminalID & " AND DoorIndex=" & DoorIndex
        cn.Open()
        DoorName = cmd.ExecuteScalar
        cn.Close()

        cn.Dispose()
        cn = Nothing
        Return DoorName
    End Function

    ''' <summary>
    ''' cmd must already sit on an open connection. Its CommandText is overwritten for each lookup,
    ''' and the card parameter it adds is removed again, so the caller gets the command back with no
    ''' new parameters.
    ''' </summary>
    Public Sub PatchDoorlog(En As DoorLogEntity, cmd As System.Data.Common.DbCommand) Implements iDB.PatchDoorlog
        Dim reader As Common.DbDataReader = Nothing
        ' A positive UserID wins. The card lookup runs only when UserID is 0 or less and CardNo is
        ' neither empty nor "0".
        If En.UserID > 0 Then
            cmd.CommandText = "SELECT top 1 EmployeeID,Department,Name,CardNo,PersonalPhone FROM Person WHERE UserID=" & En.UserID & " AND IsDeleted=0"
            reader = cmd.ExecuteReader
            While reader.Read()
                En.EmployeeID = reader("EmployeeID")
                ' A card number already on the log is kept; only an empty one is filled from
                ' Person.
                If String.IsNullOrEmpty(En.CardNo) Then En.CardNo = reader("CardNo").ToString
                En.Department = reader("Department")
                En.UserName = reader("Name")
                En.PersonalPhone = reader("PersonalPhone").ToString.Trim
                Exit While
            End While
            reader.Close()
        ElseIf En.CardNo <> String.Empty AndAlso En.CardNo <> "0" Then
            cmd.CommandText = "SELECT top 1 UserID,EmployeeID,Department,Name,PersonalPhone FROM Person WHERE CardNo=@CardNo AND IsDeleted=0"
            Dim CardPara = cmd.CreateParameter
            CardPara.ParameterName = "@CardNo"
            CardPara.Value = En.CardNo
            CardPara.DbType = DbType.String
            cmd.Parameters.Add(CardPara)
            reader = cmd.ExecuteReader
            While reader.Read()
                En.UserID = reader("UserID")
                En.EmployeeID = reader("EmployeeID")
                En.Department = reader("Department")
                En.UserName = reader("Name")
                En.PersonalPhone = reader("PersonalPhone").ToString.Trim
                Exit While
            End While
            reader.Close()
            ' Removed so the later function-key and door queries on the same command do not carry
            ' a parameter they do not use.
            cmd.Parameters.Remove(CardPara)
        End If
        If En.FunctionKeyInt32 > 0 Then
            cmd.CommandText = "select top 1 * from FunctionKey where FKeyID=" & En.FunctionKeyInt32
            reader = cmd.ExecuteReader
            While reader.Read()
                En.FunctionKey = reader("FKeyDescription")
            End While
            reader.Close()
        End If
        ' Always runs; with no matching door, DoorID and DoorName keep their previous values.
        cmd.CommandText = "SELECT top 1 DoorID,Name FROM Door WHERE TerminalID=" & En.TerminalID & " AND DoorIndex=" & En.DoorNo
        reader = cmd.ExecuteReader
        While reader.Read()
            En.DoorID = reader("DoorID")
            En.DoorName = reader("Name").ToString
        End While

        reader.Close()
        reader = Nothing
    End Sub

    ''' <summary>
    ''' Two queries share one command. First the person is found by UserID. Then, by the EmployeeID
    ''' that query set, the photo is found.
    ''' </summary>
    Public Sub PatchIPCameraCaptured(En As IPCameraCapturedInJPEGEntity) Implements iDB.PatchIPCameraCaptured '依据UserID项填充UserName, Photo进行Join型取值
        Dim Cn As System.Data.Common.DbConnection = DBFactory.CreateConnection()
        Cn.Open()
        Dim Cmd As System.Data.Common.DbCommand = Cn.CreateCommand
        Cmd.CommandText = "SELECT EmployeeID,Department,Name,CardNo FROM Person WHERE UserID=" & En.UserID & " AND IsDeleted=0"
        Dim R As System.Data.Common.DbDataReader = Cmd.ExecuteReader
        While R.Read()
            En.EmployeeID = R("EmployeeID")
            If String.IsNullOrEmpty(En.CardNo) Then En.CardNo = R("CardNo").ToString
            En.Department = R("Department")
            En.UserName = R("Name")
            Exit While
        End While
        R.Close()

        Cmd.CommandText = "SELECT Person_Photo.Photo FROM [Person_Photo] WHERE EmployeeID=@EmployeeID"
        Dim Para = Cmd.CreateParameter
        Para.ParameterName = "@EmployeeID"
        ' If no person row matched, EmployeeID may still be Nothing, so the parameter gets an
        ' empty string.
        Para.Value = If(En.EmployeeID, String.Empty)
        Para.DbType = DbType.String
        Cmd.Parameters.Add(Para)
        R = Cmd.ExecuteReader
        While R.Read()
            Dim mdata() As Byte = R(0)
            Dim mstream As System.IO.MemoryStream = New System.IO.MemoryStream(mdata)
            ' A Bitmap copy: an Image made by FromStream needs its stream, which is disposed next.
            En.Photo = New System.Drawing.Bitmap(System.Drawing.Image.FromStream(mstream))
            mstream.Dispose()
            ' The raw bytes are kept next to the decoded Bitmap.
            En.PhotoBytes = mdata
            Exit While
        End While
        R.Close()
        Cn.Close()
        Cn.Dispose()
    End Sub

    Public Sub WriteLog(Action As String, Detail As String) Implements iDB.WriteLog
        ' A detail of over 500 characters becomes its first 490 plus " ...", e.g. 600 characters
        ' become 494; exactly 500 is left as is.
        If Detail.Length > 500 Then
            Detail = Detail.Substring(0, 490)
            Detail = Detail & " ..."
        End If
        Func.WriteLog(Action, Detail)
    End Sub

    Public Sub PatchDIOlog(En As DIOLogEntity) Implements iDB.PatchDIOlog
        ' LogType None returns before any connection is opened.
        Select Case En.LogType
            Case DIOLogEntity.TypeOfLog.None
                Exit Sub
            Case Else
        End Select
        Dim Cn As System.Data.Common.DbConnection = DBFactory.CreateConnection()
        Cn.Open()
        Dim Cmd As System.Data.Common.DbCommand = Cn.CreateCommand
        Dim R As System.Data.Common.DbDataReader = Nothing

        ' RelayNo is matched against DoorNo, and LogType against InOutID.
        Cmd.CommandText = "select top 1 * from DIODoor where MacAddress=@MacAddress and DoorNo=" & En.RelayNo & " and InOutID=" & En.LogType
        Dim Para = Cmd.CreateParameter
        Para.ParameterName = "@MacAddress"
        Para.Value = If(En.MacAddress, String.Empty)
        Para.DbType = DbType.String
        Cmd.Parameters.Add(Para)
        R = Cmd.ExecuteReader
        ' No matching row leaves DoorID and DoorName unchanged.
        While R.Read()
            En.DoorID = R("DoorID")
            En.DoorName = R("DoorName")
        End While
        R.Close()
        R = Nothing
        Cn.Close()
        Cn.Dispose()
    End Sub
End Class
