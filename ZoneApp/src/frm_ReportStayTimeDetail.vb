Imports Pub

''' <summary>
''' Each stay in the zone: the entry, the exit and the minutes between.
''' </summary>
Public Class frm_ReportStayTimeDetail
    Inherits ZoneReportForm

    Public Sub New()
        MyBase.New("Form_Zone_Report_Title_StayTimeDetail", "607", True)
        AddColumn("EmployeeID", "Form_Person_EmployeeID")
        AddColumn("Name", "Form_Person_Name")
        AddColumn("Department", "Form_Person_Department")
        AddColumn("InTime", "DateTime_StartTime")
        AddColumn("OutTime", "DateTime_EndTime")
        AddColumn("StayMinutes", "DateTime_Minute")
    End Sub

    Protected Overrides Function Query(ByVal ZoneID As Integer, ByVal DateFrom As DateTime, ByVal DateTo As DateTime) As DataTable
        Return DBStore.LoadStayTimeDetail(ZoneID, DateFrom, DateTo)
    End Function

End Class
