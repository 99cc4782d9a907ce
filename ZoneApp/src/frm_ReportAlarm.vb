Imports Pub

''' <summary>
''' The refused logs at the zone's doors, with their event.
''' </summary>
Public Class frm_ReportAlarm
    Inherits ZoneReportForm

    Public Sub New()
        MyBase.New("Form_Zone_Report_Title_AlarmReport", "609", True)
        AddColumn("DateTime", "DateTime_DateTime")
        AddColumn("EmployeeID", "Form_Person_EmployeeID")
        AddColumn("Name", "Form_Person_Name")
        AddColumn("Department", "Form_Person_Department")
        AddColumn("CardNo", "Form_Person_CardNo")
        AddColumn("DoorName", "Form_Door_DoorName")
        AddColumn("EventText", "Form_Monitor_EventDescription")
    End Sub

    Protected Overrides Function Query(ByVal ZoneID As Integer, ByVal DateFrom As DateTime, ByVal DateTo As DateTime) As DataTable
        Dim dt As DataTable = DBStore.LoadZoneLog(ZoneID, DateFrom, DateTo, True)
        dt.Columns.Add("EventText", GetType(String))
        For Each row As DataRow In dt.Rows
            row("EventText") = DortavoDefine.GetEventAlarmCodeString(CInt(row("EventID")))
        Next
        Return dt
    End Function

End Class
