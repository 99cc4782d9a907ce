Imports Pub
Imports ZoneApp.DBEntity

''' <summary>
''' The zone's counts over the range (InOutCountEntity) in one row.
''' </summary>
Public Class frm_ReportInOutCount
    Inherits ZoneReportForm

    Public Sub New()
        MyBase.New("Form_Zone_Report_Title_InOutSum", "604", True)
        AddColumn("NormalCount", "Form_Zone_Report_NormalCount")
        AddColumn("CurrentInCount", "Form_Zone_Report_CurrentInCount")
        AddColumn("ManyInCount", "Form_Zone_Report_ManyInCount")
        AddColumn("ManyOutCount", "Form_Zone_Report_ManyOutCount")
    End Sub

    Protected Overrides Function Query(ByVal ZoneID As Integer, ByVal DateFrom As DateTime, ByVal DateTo As DateTime) As DataTable
        Dim Count As InOutCountEntity = DBStore.GetInOutCount(ZoneID, DateFrom, DateTo)
        Dim dt As New DataTable
        For Each Name As String In New String() {"NormalCount", "CurrentInCount", "ManyInCount", "ManyOutCount"}
            dt.Columns.Add(Name, GetType(Integer))
        Next
        dt.Rows.Add(Count.NormalCount, Count.CurrentInCount, Count.ManyInCount, Count.ManyOutCount)
        Return dt
    End Function

End Class
