Imports Pub

''' <summary>
''' Who is in the zone now, with the entry that let each in.
''' </summary>
Public Class frm_ReportCurrentInZone
    Inherits ZoneReportForm

    Public Sub New()
        MyBase.New("Form_Zone_Report_Title_CurrentInZone", "605", False)
        AddColumn("EmployeeID", "Form_Person_EmployeeID")
        AddColumn("Name", "Form_Person_Name")
        AddColumn("Department", "Form_Person_Department")
        AddColumn("InTime", "DateTime_StartTime")
        AddColumn("DoorName", "Form_Door_DoorName")
    End Sub

    Protected Overrides Function Query(ByVal ZoneID As Integer, ByVal DateFrom As DateTime, ByVal DateTo As DateTime) As DataTable
        Return DBStore.LoadCurrentInZone(ZoneID, Now)
    End Function

End Class
