''' <summary>
''' Watches realtime transaction events for door log entries that carry the fire event code, and
''' opens a modal alarm form for each one. HandleRealtime runs on the thread that raises the event.
''' It builds the alarm text and marshals it through BeginInvoke to DoInvoke, which shows the form
''' on the control's UI thread.
''' </summary>
Public Class FireAlarmDetectionControl
    Private Delegate Sub DoFireAlarmHandler(ByVal Description As String, ByVal TerminalID As Integer)

    Public Sub New()

        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        RemoveHandler TaldaLia.Service.Events.OnRealtimeTransactionEvent, AddressOf HandleRealtime
        AddHandler TaldaLia.Service.Events.OnRealtimeTransactionEvent, AddressOf HandleRealtime
    End Sub

    Public Sub HandleRealtime(ByVal Ea As TaldaLia.Service.ExecuteArgz)
        SyncLock Ea
            Dim DoorEventList As List(Of TaldaLia.IEntity)
            DoorEventList = Ea.EntityList

            For Each entitytemp As TaldaLia.Entity.DoorLogEntity In DoorEventList
                ' The per-entry Try logs a failure and moves on, so one bad entry does not stop
                ' the check of later entries in the same batch.
                Try
                    Dim EventType As Integer = entitytemp.EventAlarmCodeInt32

                    If EventType = TaldaLia.Define.OPEventLogtype.Fire Then
                        Dim DoorName As String

                        DoorName = DBStore.LoadDoorName(Ea.TerminalID, entitytemp.DoorNo)
                        If String.IsNullOrEmpty(DoorName) Then
                            ' A door with no stored name is labelled by its door number instead,
                            ' for example (DoorIndex:2).
                            DoorName = "(DoorIndex:" & entitytemp.DoorNo & ")"
                        End If
                        Dim alerts As String = Pub.Lang.GetString("DateTime_Time") & ":" & entitytemp.EntryDate.ToString() & vbCrLf
                        alerts &= Pub.Lang.GetString("Form_Door_DoorName") & ":" & DoorName & vbCrLf
                        alerts &= Pub.Lang.GetString("Form_Terminal_TerminalID") & ":" & Ea.TerminalID
                        ' BeginInvoke returns without waiting, so the event thread is not held
                        ' while the modal dialog is open. Each fire entry queues its own dialog.
                        Me.BeginInvoke(New DoFireAlarmHandler(AddressOf DoInvoke), alerts, Ea.TerminalID)
                    End If
                Catch ex As Exception
                    MyFunc.WriteLog("FireAlarmDetectionControl.HandleRealtime", ex.ToString())
                End Try
            Next
        End SyncLock
    End Sub

    Public Sub DoInvoke(ByVal des As String, ByVal TID As Integer)
        Dim frmFire As frm_FireAlarm
        frmFire = New frm_FireAlarm(des, TID)
        ' ShowDialog keeps this call on the UI thread until the user closes the form.
        frmFire.ShowDialog()

    End Sub
End Class
