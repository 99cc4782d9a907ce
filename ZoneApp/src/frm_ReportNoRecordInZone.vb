Imports Pub

''' <summary>
''' The persons with no passed log through the zone's doors in the range.
''' </summary>
Public Class frm_ReportNoRecordInZone
    Inherits ZoneReportForm

    Public Sub New()
        MyBase.New("Form_Zone_Report_Title_NoRecordUser", "606", True)
        AddColumn("EmployeeID", "Form_Person_EmployeeID")
        AddColumn("Name", "Form_Person_Name")
        AddColumn("Department", "Form_Person_Department")
    End Sub

    Protected Overrides Function Query(ByVal ZoneID As Integer, ByVal DateFrom As DateTime, ByVal DateTo As DateTime) As DataTable
        Return DBStore.LoadNoRecordInZone(ZoneID, DateFrom, DateTo)
    End Function

End Class
