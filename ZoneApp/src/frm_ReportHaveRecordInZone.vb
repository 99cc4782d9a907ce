Imports Pub

''' <summary>
''' The persons with passed logs through the zone's doors in the range, with how many.
''' </summary>
Public Class frm_ReportHaveRecordInZone
    Inherits ZoneReportForm

    Public Sub New()
        MyBase.New("Form_Zone_Report_Title_HaveRecordUser", "610", True)
        AddColumn("EmployeeID", "Form_Person_EmployeeID")
        AddColumn("Name", "Form_Person_Name")
        AddColumn("Department", "Form_Person_Department")
        AddColumn("RecordCount", "Form_Zone_Report_RecordCount")
    End Sub

    Protected Overrides Function Query(ByVal ZoneID As Integer, ByVal DateFrom As DateTime, ByVal DateTo As DateTime) As DataTable
        Return DBStore.LoadHaveRecordInZone(ZoneID, DateFrom, DateTo)
    End Function

End Class
