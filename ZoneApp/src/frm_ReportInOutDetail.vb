Imports Pub

''' <summary>
''' The passed logs through the zone's doors, with the reader's direction.
''' </summary>
Public Class frm_ReportInOutDetail
    Inherits ZoneReportForm

    Public Sub New()
        MyBase.New("Form_Zone_Report_Title_EntryExitDetail", "603", True)
        AddColumn("DateTime", "DateTime_DateTime")
        AddColumn("EmployeeID", "Form_Person_EmployeeID")
        AddColumn("Name", "Form_Person_Name")
        AddColumn("Department", "Form_Person_Department")
        AddColumn("CardNo", "Form_Person_CardNo")
        AddColumn("DoorName", "Form_Door_DoorName")
        AddColumn("InOutText", "Form_Monitor_InOutIndication")
    End Sub

    Protected Overrides Function Query(ByVal ZoneID As Integer, ByVal DateFrom As DateTime, ByVal DateTo As DateTime) As DataTable
        Dim dt As DataTable = DBStore.LoadZoneLog(ZoneID, DateFrom, DateTo, False)
        dt.Columns.Add("InOutText", GetType(String))
        For Each row As DataRow In dt.Rows
            row("InOutText") = DortavoDefine.GetInOutIndicationString(CInt(row("InOutIndication")))
        Next
        Return dt
    End Function

End Class
