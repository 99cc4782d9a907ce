' Stand-in for ezClock.cls_Lang of the maker's ezClock time-attendance module: its string table,
' in English, for the keys the client reads (the KQ menu and the titles of the ezClock forms).
Public Class cls_Lang

    Private Shared ReadOnly Strings As New Dictionary(Of String, String) From {
        {"KQ", "Time Attendance"},
        {"KQ_Rule_Define", "Attendance Rules"},
        {"KQ_SHIFT_Configure", "Shifts"},
        {"KQ_Holiday_Setting", "Holidays"},
        {"KQ_SHIFT_Batch", "Batch Shift Scheduling"},
        {"KQ_QueryUnSHIFT", "Persons Without Shifts"},
        {"KQ_QuerySHIFT", "Shift Schedule"},
        {"KQ_SignCard_Request", "Missed Punch Requests"},
        {"KQ_Leave_Request", "Leave Requests"},
        {"KQ_Workout_Request", "Business Trip Requests"},
        {"KQ_Overtime_Request", "Overtime Requests"},
        {"Report_Statistic", "Attendance Analysis"},
        {"Report_Detail_Report", "Attendance Detail Report"},
        {"Report_Month_Report", "Monthly Attendance Report"},
        {"Tool_Clear_Data", "Clear Attendance Data"}}

    ''' <summary>The text for Key; a key not in the table comes back as itself.</summary>
    Public Shared Function GetString(ByVal Key As String) As String
        Dim s As String = Nothing
        If Strings.TryGetValue(Key, s) Then Return s
        Return Key
    End Function

End Class
