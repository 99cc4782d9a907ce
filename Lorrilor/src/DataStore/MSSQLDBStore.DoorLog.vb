' MSSQLDBStore: the entry logs. DoorLog (ID identity, TerminalID, DoorNo, [DateTime], LogIndex,
' UserID, EmployeeID, CardNo, EventID, InOutIndication, VerificationSource, FKeyID, IsExported),
' the camera snapshots DoorCaptured (TerminalID, DoorNo, [DateTime], LogIndex, CapturedImage) and
' the logs with a wrong time, ErrorDoorLog (ID identity, LogArrivalDateTime, the DoorLog columns).
' A saved log's LogArrivalDateTime is when it was stored. Loads join Person on EmployeeID for
' Name and Department, Door and Terminal for the names, and add Date and Time text columns.
Imports TaldaLia
Imports TaldaLia.Entity

Partial Public Class MSSQLDBStore

    Private _CapturedImageRootPath As String = String.Empty

#Region "Save"
    Private Shared Function EntitiesOf(ByVal Ea As TaldaLia.Service.ExecuteArgz) As List(Of IEntity)
        Dim lst As New List(Of IEntity)
        If Ea Is Nothing Then Return lst
        If Ea.EntityList IsNot Nothing Then
            lst.AddRange(Ea.EntityList)
        ElseIf Ea.CallbackEntity IsNot Nothing Then
            lst.Add(Ea.CallbackEntity)
        End If
        Return lst
    End Function

    ' A download brings thousands of logs: they are written over one connection. A log DoorLog
    ' already holds (same terminal, door, log index, time and user: a face terminal's logs all
    ' carry log index 0) is not stored again.
    Private Sub InsertDoorLogs(ByVal Ea As TaldaLia.Service.ExecuteArgz)
        Dim logs As List(Of DoorLogEntity) = EntitiesOf(Ea).OfType(Of DoorLogEntity)().ToList()
        If logs.Count = 0 Then Return
        Using cn As Common.DbConnection = OpenConnection()
            For Each En As DoorLogEntity In logs
                Dim tid As Integer = If(En.TerminalID <> 0, En.TerminalID, Ea.TerminalID)
                Using cmd As Common.DbCommand = NewCommand(cn, "IF NOT EXISTS (SELECT 1 FROM DoorLog WHERE TerminalID=@TerminalID AND DoorNo=@DoorNo AND LogIndex=@LogIndex AND [DateTime]=@DateTime AND UserID=@UserID) INSERT INTO DoorLog (TerminalID,DoorNo,[DateTime],LogIndex,UserID,EmployeeID,CardNo,EventID,EventAlarmCode,InOutIndication,VerificationSource,FKeyID,LogArrivalDateTime,IsExported) VALUES (@TerminalID,@DoorNo,@DateTime,@LogIndex,@UserID,@EmployeeID,@CardNo,@EventID,@EventID,@InOutIndication,@VerificationSource,@FKeyID,@LogArrivalDateTime,0)",
                    {P("@TerminalID", tid), P("@DoorNo", CInt(En.DoorNo)), P("@DateTime", En.EntryDate), P("@LogIndex", En.LogIndex), P("@UserID", CLng(En.UserID)),
                    P("@EmployeeID", If(En.EmployeeID, String.Empty)), P("@CardNo", If(En.CardNo, String.Empty)), P("@EventID", En.EventAlarmCodeInt32),
                    P("@InOutIndication", En.InOutIndicationInt32), P("@VerificationSource", En.VerificationSourceInt32), P("@FKeyID", En.FunctionKeyInt32), P("@LogArrivalDateTime", Now)})
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End Using
    End Sub

    Public Sub SaveDoorLogRealtimeTransaction(ByVal Ea As TaldaLia.Service.ExecuteArgz) Implements iDBStore.SaveDoorLogRealtimeTransaction
        InsertDoorLogs(Ea)
    End Sub

    Public Sub SaveDoorLog(ByVal Ea As TaldaLia.Service.ExecuteArgz) Implements iDBStore.SaveDoorLog
        InsertDoorLogs(Ea)
    End Sub

    Public Sub SaveRealtimeCapturedImageData(ByVal Ea As TaldaLia.Service.ExecuteArgz) Implements iDBStore.SaveRealtimeCapturedImageData
        For Each ie As IEntity In EntitiesOf(Ea)
            Dim En As IPCameraCapturedInJPEGEntity = TryCast(ie, IPCameraCapturedInJPEGEntity)
            If En Is Nothing Then Continue For
            Dim bytes As Byte() = En.CapturedImageBytes
            If bytes Is Nothing AndAlso En.CapturedImage IsNot Nothing Then
                Using ms As New IO.MemoryStream
                    En.CapturedImage.Save(ms, Drawing.Imaging.ImageFormat.Jpeg)
                    bytes = ms.ToArray()
                End Using
            End If
            If bytes Is Nothing Then Continue For
            Dim tid As Integer = If(En.TerminalID <> 0, En.TerminalID, Ea.TerminalID)
            ExecuteNonQuery("INSERT INTO DoorCaptured (TerminalID,DoorNo,[DateTime],LogIndex,CapturedImage) VALUES (@TerminalID,@DoorNo,@DateTime,@LogIndex,@CapturedImage)",
                P("@TerminalID", tid), P("@DoorNo", CInt(En.DoorNo)), P("@DateTime", En.EntryDate), P("@LogIndex", En.LogIndex), PBytes("@CapturedImage", bytes))
        Next
    End Sub
#End Region

#Region "Load"
    Private Function DoorLogSelect(ByVal DisplayImage As Boolean) As String
        Dim sql As String = "SELECT DoorLog.ID,DoorLog.[DateTime],DoorLog.TerminalID,DoorLog.DoorNo,Door.DoorID,Door.Name AS DoorName,DoorLog.LogIndex,DoorLog.UserID,DoorLog.EmployeeID,DoorLog.CardNo,Person.Name,Person.Department,DoorLog.EventID,DoorLog.InOutIndication,DoorLog.VerificationSource,DoorLog.FKeyID,DoorLog.IsExported,DoorLog.LogArrivalDateTime,Terminal.Name AS TerminalName"
        If DisplayImage Then sql &= ",DoorCaptured.CapturedImage"
        sql &= " FROM DoorLog LEFT JOIN Person ON DoorLog.EmployeeID=Person.EmployeeID LEFT JOIN Door ON DoorLog.TerminalID=Door.TerminalID AND DoorLog.DoorNo=Door.DoorIndex LEFT JOIN Terminal ON DoorLog.TerminalID=Terminal.TerminalID"
        If DisplayImage Then sql &= " LEFT JOIN DoorCaptured ON DoorLog.TerminalID=DoorCaptured.TerminalID AND DoorLog.DoorNo=DoorCaptured.DoorNo AND DoorLog.[DateTime]=DoorCaptured.[DateTime] AND DoorLog.LogIndex=DoorCaptured.LogIndex"
        Return sql & " WHERE 1=1" & _TerminalFindStr
    End Function

    ''' <summary>
    ''' Adds the Date and Time columns of the DateTime column: the whole time in both, which the grids
    ''' format yyyy-MM-dd and HH:mm:ss (the export reads every part from Date); with FullDate, texts
    ''' (yyyy-MM-dd HH:mm:ss and HH:mm:ss).
    ''' </summary>
    Private Shared Function AddDateAndTime(ByVal dt As DataTable, ByVal FullDate As Boolean) As DataTable
        dt.Columns.Add("Date", If(FullDate, GetType(String), GetType(DateTime)))
        dt.Columns.Add("Time", If(FullDate, GetType(String), GetType(DateTime)))
        For Each row As DataRow In dt.Rows
            If row("DateTime") Is DBNull.Value Then Continue For
            Dim d As DateTime = CDate(row("DateTime"))
            row("Date") = If(FullDate, CObj(d.ToString("yyyy-MM-dd HH:mm:ss")), d)
            row("Time") = If(FullDate, CObj(d.ToString("HH:mm:ss")), d)
        Next
        Return dt
    End Function

    Public Function LoadDoorLog(ByVal FindStr As String, Optional ByVal DisplayImage As Boolean = False) As DataTable Implements iDBStore.LoadDoorLog
        Return AddDateAndTime(GetDataTable(DoorLogSelect(DisplayImage) & FindStr & " ORDER BY DoorLog.[DateTime] DESC,DoorLog.ID DESC"), False)
    End Function

    ''' <summary>
    ''' Note "1" (or "True") asks for the captured images as well.
    ''' </summary>
    Public Function LoadDoorlogPage(ByVal CurrentPage As Integer, ByVal PageSize As Integer, ByVal FindStr As String, ByRef TotalCount As Integer, ByVal Note As String) As DataTable Implements iDBStore.LoadDoorlogPage
        Dim DisplayImage As Boolean = (Note = "1" OrElse String.Equals(Note, "True", StringComparison.OrdinalIgnoreCase))
        Return AddDateAndTime(GetDataTablePage(DoorLogSelect(DisplayImage) & FindStr, "DoorLog.[DateTime] DESC,DoorLog.ID DESC", CurrentPage, PageSize, TotalCount), False)
    End Function

    ''' <summary>
    ''' Keeps the first and the last record of each group of rows that KeyOf gives the same key,
    ''' the rows ordered by group and time; NewDate is the day of each record.
    ''' </summary>
    Private Shared Function FirstAndLast(ByVal dt As DataTable, ByVal KeyOf As Func(Of DataRow, String)) As DataTable
        dt.Columns.Add("NewDate", GetType(String))
        For Each row As DataRow In dt.Rows
            row("NewDate") = CDate(row("DateTime")).ToString("yyyy-MM-dd")
        Next
        Dim rows = dt.Rows.Cast(Of DataRow)().OrderBy(Function(r) KeyOf(r)).ThenBy(Function(r) CDate(r("DateTime"))).ToList()
        Dim result As DataTable = dt.Clone()
        Dim i As Integer = 0
        While i < rows.Count
            Dim j As Integer = i
            While j + 1 < rows.Count AndAlso KeyOf(rows(j + 1)) = KeyOf(rows(i))
                j += 1
            End While
            result.ImportRow(rows(i))
            If j > i Then result.ImportRow(rows(j))
            i = j + 1
        End While
        Return result
    End Function

    Private Function FirstAndLastSelect(ByVal DisplayImage As Boolean) As String
        Dim sql As String = "SELECT DoorLog.[DateTime],DoorLog.TerminalID,DoorLog.DoorNo,DoorLog.UserID,DoorLog.EmployeeID,DoorLog.CardNo AS CardNO,Person.Name,Person.Department"
        If DisplayImage Then sql &= ",DoorCaptured.CapturedImage"
        sql &= " FROM DoorLog LEFT JOIN Person ON DoorLog.EmployeeID=Person.EmployeeID"
        If DisplayImage Then sql &= " LEFT JOIN DoorCaptured ON DoorLog.TerminalID=DoorCaptured.TerminalID AND DoorLog.DoorNo=DoorCaptured.DoorNo AND DoorLog.[DateTime]=DoorCaptured.[DateTime] AND DoorLog.LogIndex=DoorCaptured.LogIndex"
        Return sql & " WHERE 1=1" & _TerminalFindStr
    End Function

    Public Function LoadUser_LogFirstAndLast(ByVal FindStr As String, Optional ByVal DisplayImage As Boolean = False) As DataTable Implements iDBStore.LoadUser_LogFirstAndLast
        Dim dt As DataTable = GetDataTable(FirstAndLastSelect(DisplayImage) & " AND DoorLog.EmployeeID<>''" & FindStr)
        Return FirstAndLast(dt, Function(r) r("NewDate") & vbTab & r("EmployeeID").ToString())
    End Function

    Public Function LoadDoor_LogFirstAndLast(ByVal FindStr As String, Optional ByVal DisplayImage As Boolean = False) As DataTable Implements iDBStore.LoadDoor_LogFirstAndLast
        Dim dt As DataTable = GetDataTable(FirstAndLastSelect(DisplayImage) & FindStr)
        Return FirstAndLast(dt, Function(r) r("NewDate") & vbTab & CInt(r("TerminalID")).ToString("D10") & vbTab & CInt(r("DoorNo")).ToString("D10"))
    End Function
#End Region

    Public Function DeleteAllDoorlog() As Boolean Implements iDBStore.DeleteAllDoorlog
        ExecuteNonQuery("DELETE FROM DoorCaptured")
        ExecuteNonQuery("DELETE FROM DoorLog")
        Return True
    End Function

    Public Function MarkDoorlogAsExported(ByVal IDList As List(Of Long)) As Boolean Implements iDBStore.MarkDoorlogAsExported
        If IDList Is Nothing OrElse IDList.Count = 0 Then Return False
        Return ExecuteNonQuery("UPDATE DoorLog SET IsExported=1 WHERE ID IN (" & InList(IDList) & ")") > 0
    End Function

    Public Sub DeleteDoorLog(ByVal lst As List(Of ULong)) Implements iDBStore.DeleteDoorLog
        If lst Is Nothing OrElse lst.Count = 0 Then Return
        ExecuteNonQuery("DELETE FROM DoorLog WHERE ID IN (" & InList(lst) & ")")
    End Sub

#Region "ErrorDoorLog"
    Public Function LoadErrorlogPage(ByVal CurrentPage As Integer, ByVal PageSize As Integer, ByVal FindStr As String, ByRef TotalCount As Integer, ByVal Note As String) As DataTable Implements iDBStore.LoadErrorlogPage
        Dim sql As String = "SELECT ErrorDoorLog.ID,ErrorDoorLog.[DateTime],ErrorDoorLog.LogArrivalDateTime,ErrorDoorLog.TerminalID,ErrorDoorLog.DoorNo,Door.DoorID,Door.Name AS DoorName,ErrorDoorLog.LogIndex,ErrorDoorLog.UserID,ErrorDoorLog.EmployeeID,ErrorDoorLog.CardNo,Person.Name,Person.Department,ErrorDoorLog.EventID,ErrorDoorLog.InOutIndication,ErrorDoorLog.VerificationSource,ErrorDoorLog.FKeyID,Terminal.Name AS TerminalName" &
            " FROM ErrorDoorLog LEFT JOIN Person ON ErrorDoorLog.EmployeeID=Person.EmployeeID LEFT JOIN Door ON ErrorDoorLog.TerminalID=Door.TerminalID AND ErrorDoorLog.DoorNo=Door.DoorIndex LEFT JOIN Terminal ON ErrorDoorLog.TerminalID=Terminal.TerminalID WHERE 1=1" & FindStr
        Return AddDateAndTime(GetDataTablePage(sql, "ErrorDoorLog.LogArrivalDateTime DESC,ErrorDoorLog.ID DESC", CurrentPage, PageSize, TotalCount), True)
    End Function

    Public Sub ReviseErrorlog(ByVal ID As Long, ByVal NewTime As DateTime) Implements iDBStore.ReviseErrorlog
        ExecuteNonQuery("UPDATE ErrorDoorLog SET [DateTime]=@DateTime WHERE ID=@ID", P("@DateTime", NewTime), P("@ID", ID))
    End Sub

    Public Sub DeleteErrorLog(ByVal IDList As List(Of Long)) Implements iDBStore.DeleteErrorLog
        If IDList Is Nothing OrElse IDList.Count = 0 Then Return
        ExecuteNonQuery("DELETE FROM ErrorDoorLog WHERE ID IN (" & InList(IDList) & ")")
    End Sub
#End Region
End Class
