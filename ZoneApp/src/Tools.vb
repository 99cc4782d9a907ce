Imports Pub
Imports TaldaLia.Entity
Imports TaldaLia.Service

''' <summary>
''' Watches Pub's realtime door logs and tells who enters or leaves a zone. It joins Pub's event the
''' first time anything reaches the class (frmMain adding its handler).
''' </summary>
Public Class Tools

    ''' <summary>A realtime log moved a person into (IsIn) or out of a zone.</summary>
    Public Shared Event OnZoneStatusChanged(ByVal ZoneID As Integer, ByVal ZoneName As String, ByVal En As DoorLogEntity, ByVal IsIn As Boolean)

    Shared Sub New()
        AddHandler EventCenter.OnRealtimeTransaction, AddressOf Handle_RealtimeTransaction
    End Sub

    ''' <summary>
    ''' For each passed log with an employee and a direction at a zone's door, compares it with where
    ''' the earlier logs left that person; an entry while out or an exit while in is a change.
    ''' </summary>
    Private Shared Sub Handle_RealtimeTransaction(ByVal Ea As ExecuteArgz)
        Try
            If IsNothing(Ea.EntityList) Then Return
            If Func.GetNodeValue("Zone/IsStatusChangedEventEnabled") = "0" Then Return
            For Each En As DoorLogEntity In Ea.EntityList
                Dim Direction As Integer = En.InOutIndicationInt32 And &HF
                If En.EventAlarmCodeInt32 <> 0 OrElse String.IsNullOrEmpty(En.EmployeeID) OrElse (Direction <> 1 AndAlso Direction <> 2) Then Continue For
                For Each Zone As DataRow In DBStore.LoadZoneOfDoor(En.DoorID).Rows
                    Dim WasIn As Boolean = DBStore.LoadCurrentInZone(CInt(Zone("ZoneID")), En.EntryDate).Select("EmployeeID='" & En.EmployeeID.Replace("'", "''") & "'").Length > 0
                    If WasIn <> (Direction = 1) Then
                        RaiseEvent OnZoneStatusChanged(CInt(Zone("ZoneID")), Zone("ZoneName").ToString, En, Direction = 1)
                    End If
                Next
            Next
        Catch ex As Exception
            Func.WriteLog("ZoneApp.Tools.HandleRealtimeTransaction", ex.Message)
        End Try
    End Sub

End Class
