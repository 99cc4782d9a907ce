''' <summary>
''' Hidden background control of the main window: when AutoExportEntryLog/IsEnabled is "1", every
''' AutoExportEntryLog/Interval minutes it writes the entry logs not yet exported into a new file
''' in the folder AutoExportEntryLog/Path (AutoExportEntryLog/ExportType Text, Excel or Access, in
''' the layouts of frm_ReportEntryLog_ExportFormat) and marks them as exported.
''' </summary>
Public Class AutoExportEntryLogControl
    Private ExportType As frm_LogExport.ExportType = frm_LogExport.ExportType.Text
    Private ExportPath As String = String.Empty
    ''' <summary>
    ''' The entry-log grid whose columns the export layouts name; it holds the rows being written.
    ''' </summary>
    Private LogGrid As CommonLogReportControl

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        Me.Visible = False
        LogGrid = New CommonLogReportControl
        Me.Controls.Add(LogGrid)
        Call LoadData()
    End Sub

    Public Sub LoadData()
        Try
            Timer1.Stop()
            If Pub.Func.GetNodeValue("AutoExportEntryLog/IsEnabled") <> "1" Then Exit Sub

            Dim strInterval As String = Pub.Func.GetNodeValue("AutoExportEntryLog/Interval")
            ' Minutes; a missing or non-numeric value gives 60.
            If IsNumeric(strInterval) AndAlso CInt(strInterval) > 0 Then
                Timer1.Interval = CInt(strInterval) * 60000
            Else
                Timer1.Interval = 60 * 60000
            End If
            Select Case Pub.Func.GetNodeValue("AutoExportEntryLog/ExportType")
                Case "Excel"
                    ExportType = frm_LogExport.ExportType.Excel
                Case "Access"
                    ExportType = frm_LogExport.ExportType.Access
                Case Else
                    ExportType = frm_LogExport.ExportType.Text
            End Select
            ExportPath = Pub.Func.GetNodeValue("AutoExportEntryLog/Path")
            If String.IsNullOrEmpty(ExportPath) Then
                ExportPath = IO.Path.Combine(Application.StartupPath, "Export")
            End If
            Timer1.Start()
        Catch ex As Exception
            MyFunc.WriteLog("AutoExportEntryLog.LoadData", ex.Message)
        End Try
    End Sub

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' No second pass starts while one is running.
        Timer1.Stop()
        Try
            DoExport()
        Catch ex As Exception
            MyFunc.WriteLog("AutoExportEntryLog.Export", ex.Message)
        Finally
            Timer1.Start()
        End Try
    End Sub

    ''' <summary>
    ''' Writes the logs not yet exported into one new file and marks those that were written.
    ''' </summary>
    Public Sub DoExport()
        Dim Table As DataTable = DBStore.LoadDoorLog(" AND DoorLog.IsExported=0")
        If Table Is Nothing OrElse Table.Rows.Count = 0 Then Exit Sub

        If Not IO.Directory.Exists(ExportPath) Then IO.Directory.CreateDirectory(ExportPath)
        Dim Ext As String
        Select Case ExportType
            Case frm_LogExport.ExportType.Excel
                Ext = ".xls"
            Case frm_LogExport.ExportType.Access
                Ext = ".mdb"
            Case Else
                Ext = ".txt"
        End Select
        Dim FileName As String = IO.Path.Combine(ExportPath, "EntryLog" & Now.ToString("yyyyMMddHHmmss") & Ext)

        LogGrid.DataGridView1.DataSource = Table
        Try
            Dim frm As New frm_LogExport(ExportType, True)
            If Not frm.DoAutoExport(LogGrid.DataGridView1, FileName) Then Exit Sub
        Finally
            LogGrid.DataGridView1.DataSource = Nothing
        End Try

        Dim IDList As New List(Of Long)
        For Each row As DataRow In Table.Rows
            IDList.Add(CLng(row("ID")))
        Next
        DBStore.MarkDoorlogAsExported(IDList)
        MyFunc.WriteLog("AutoExportEntryLog", IDList.Count & " logs exported to " & FileName)
    End Sub
End Class
