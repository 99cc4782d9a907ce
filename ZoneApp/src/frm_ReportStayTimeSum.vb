Imports Pub

''' <summary>
''' Per person: the number of stays in the zone and their minutes added up.
''' </summary>
Public Class frm_ReportStayTimeSum
    Inherits ZoneReportForm

    Public Sub New()
        MyBase.New("Form_Zone_Report_Title_StayTimeSum", "608", True)
        AddColumn("EmployeeID", "Form_Person_EmployeeID")
        AddColumn("Name", "Form_Person_Name")
        AddColumn("Department", "Form_Person_Department")
        AddColumn("StayCount", "Form_Zone_Report_RecordCount")
        AddColumn("StayMinutes", "DateTime_Minute")
    End Sub

    Protected Overrides Function Query(ByVal ZoneID As Integer, ByVal DateFrom As DateTime, ByVal DateTo As DateTime) As DataTable
        Return DBStore.LoadStayTimeSum(ZoneID, DateFrom, DateTo)
    End Function

End Class
