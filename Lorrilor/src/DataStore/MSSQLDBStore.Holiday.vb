' MSSQLDBStore: the Holiday table (HolidayID, Name, Month, Day, Note). LoadHoliday adds an empty
' Holiday column that the holiday screen fills with the month and day text.
Imports TaldaLia

Partial Public Class MSSQLDBStore

    Private Function HolidayParameters(ByVal En As DBData.HolidayEntity) As Common.DbParameter()
        Return {P("@HolidayID", En.HolidayID), P("@Name", If(En.Name, String.Empty)), P("@Month", En.Month), P("@Day", En.Day), P("@Note", If(En.Note, String.Empty))}
    End Function

    Public Overloads Function AddHoliday(ByVal En As DBData.HolidayEntity) As Integer Implements iDBStore.AddHoliday
        Return ExecuteNonQuery("INSERT INTO Holiday (HolidayID,Name,Month,Day,Note) VALUES (@HolidayID,@Name,@Month,@Day,@Note)", HolidayParameters(En))
    End Function

    ''' <summary>
    ''' The holidays read from a terminal: each one whose ID or date is not stored yet is added.
    ''' </summary>
    Public Overloads Function AddHoliday(ByVal IEnList As List(Of IEntity)) As Integer Implements iDBStore.AddHoliday
        Dim count As Integer = 0
        If IEnList Is Nothing Then Return 0
        For Each ie As IEntity In IEnList
            Dim th As TaldaLia.Entity.HolidayEntity = TryCast(ie, TaldaLia.Entity.HolidayEntity)
            If th Is Nothing Then Continue For
            Dim En As New DBData.HolidayEntity
            En.HolidayID = th.Index
            En.Month = th.Month
            En.Day = th.Day
            If Not IsExistHolidayIDOrDatetime(En) Then count += AddHoliday(En)
        Next
        Return count
    End Function

    Public Function UpdateHoliday(ByVal En As DBData.HolidayEntity) As Integer Implements iDBStore.UpdateHoliday
        Return ExecuteNonQuery("UPDATE Holiday SET Name=@Name,Month=@Month,Day=@Day,Note=@Note WHERE HolidayID=@HolidayID", HolidayParameters(En))
    End Function

    Public Function DeleteHoliday(ByVal IDList As List(Of Integer)) As Integer Implements iDBStore.DeleteHoliday
        If IDList Is Nothing OrElse IDList.Count = 0 Then Return 0
        Return ExecuteNonQuery("DELETE FROM Holiday WHERE HolidayID IN (" & InList(IDList) & ")")
    End Function

    Public Function LoadHoliday(Optional ByVal FindStr As String = "") As DataTable Implements iDBStore.LoadHoliday
        Return GetDataTable("SELECT HolidayID,Name,'' AS Holiday,Month,Day,Note FROM Holiday WHERE 1=1" & FindStr & " ORDER BY HolidayID")
    End Function

    Public Function IsExistHolidayIDOrDatetime(ByVal En As DBData.HolidayEntity) As Boolean Implements iDBStore.IsExistHolidayIDOrDatetime
        Return CInt(ExecuteScalar("SELECT COUNT(*) FROM Holiday WHERE HolidayID=@HolidayID OR (Month=@Month AND Day=@Day)", HolidayParameters(En))) > 0
    End Function

    Public Function IsExistHolidayDatetimeExceptID(ByVal En As DBData.HolidayEntity) As Boolean Implements iDBStore.IsExistHolidayDatetimeExceptID
        Return CInt(ExecuteScalar("SELECT COUNT(*) FROM Holiday WHERE HolidayID<>@HolidayID AND Month=@Month AND Day=@Day", HolidayParameters(En))) > 0
    End Function

    Public Sub ClearHoliday() Implements iDBStore.ClearHoliday
        ExecuteNonQuery("DELETE FROM Holiday")
    End Sub
End Class
