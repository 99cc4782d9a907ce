Imports TaldaLia.Entity
Imports Defpub

Public Class OnConnected
    Public Shared Function ActConnected(Optional ByVal Title As String = "") As Boolean
        Try
            Dim IsThroughInternetText As String = Pub.Func.GetNodeValue("Option/IsThroughInternet")
            ' Only the exact text "1" enables the internet mode; any other text sets False.
            If IsThroughInternetText = "1" Then
                sckClient.DataHolder.IsThroughInternet = True
            Else
                sckClient.DataHolder.IsThroughInternet = False
            End If
            Pub.DBFactory.SetConnectionString(sckClient.DataHolder.DBConnectionString)
            ' For DB2 and Oracle no type is set, so the factory keeps whatever type it already
            ' had.
            Select Case sckClient.DataHolder.DBType
                Case Defpub.Define.DatabaseType.Mssql
                    Pub.DBFactory.SetDBType(Pub.DBFactory.DatabaseType.Mssql)
                Case Defpub.Define.DatabaseType.Mysql
                    Pub.DBFactory.SetDBType(Pub.DBFactory.DatabaseType.MySQL)
                Case Defpub.Define.DatabaseType.DB2
                Case Defpub.Define.DatabaseType.Oracle
            End Select

            ' Both refreshes catch and log their own failures, so a failed load does not stop the
            ' logon and the previous tables stay in place.
            LorrilorEventCenter.UpdateDoorTable()
            LorrilorEventCenter.UpdateUserTable()
            '-----------------------------------
            Dim User = DBStore.LoadUserByUserName(Pub.Func.UserName)
            ' An unknown user name becomes the localized mismatch message, which the Catch shows
            ' before returning False.
            If IsNothing(User) Then Throw New Exception(Pub.Lang.GetString("Form_Logon_Message_AccountOrPassword_NotMatch"))
            Dim Role = DBStore.Get_RoleEntityByID(User.RoleID)
            '---------------------------------
            '==========================================================================
            User.IsDepartmentEnabled = Role.IsDepartmentEnabled
            User.DepartmentName = Role.DepartmentName
            User.DepartmentID = Role.DepartmentID
            User.IsTerminalEnabled = Role.IsTerminalEnabled
            ' The terminal list is replaced only when the role limits terminals; otherwise the
            ' user keeps the list it was loaded with.
            If User.IsTerminalEnabled Then
                User.TerminalList.Clear()
                For Each Item As Integer In Role.TerminalList
                    User.TerminalList.Add(Item)
                Next
            End If
            '==========================================================================
            Para.ClearUserAccession()
            '---------------------------------
            Para.LogonUser = User
            '----------------------------------------
            DBStore.ini_Dep_Ter_FindStr()
            '----------------------------------------
            sckClient.AppTool.DoGetTerminalList()
        Catch ex As Exception
            Pub.Message.Show(ex.Message, Title)
            Return False
        End Try
        Return True
    End Function
End Class
Public Class LorrilorEventCenter
    Public Shared Event OnRealtimeTransaction(ByVal Ea As TaldaLia.Service.ExecuteArgz)
    Public Shared Event OnIPCameraCapturedInIPEG(ByVal Ea As TaldaLia.Service.ExecuteArgz)

    ''' <summary>
    ''' Removing the handlers first means repeated calls never attach a handler twice, which would
    ''' raise each event twice. Removing a handler that is not attached does nothing.
    ''' </summary>
    Public Shared Sub ini()
        RemoveHandler Pub.EventCenter.OnRealtimeTransaction, AddressOf HandleRealtimeTransaction
        RemoveHandler Pub.EventCenter.OnIPCameraCapturedInIPEG, AddressOf HandleCapturedImageTransaction
        '----------------------------------
        AddHandler Pub.EventCenter.OnRealtimeTransaction, AddressOf HandleRealtimeTransaction
        AddHandler Pub.EventCenter.OnIPCameraCapturedInIPEG, AddressOf HandleCapturedImageTransaction
        '=================================================================
        UpdateUserTable()
        UpdateDoorTable()
    End Sub
    ''' <summary>
    ''' The whole table is replaced on each refresh, and UserID is set as its key so rows can be
    ''' found by key.
    ''' </summary>
    Private Shared UserTable As New DataTable
    Private Shared ReadOnly UserTableLock As New Object
    Friend Shared Sub UpdateUserTable()
        SyncLock UserTableLock
            Try
                ' On failure the assignment does not happen and the previous table remains.
                UserTable = DBStore.LoadPersonOnWorkAndWithoutPhoto("")
                UserTable.PrimaryKey = {UserTable.Columns("UserID")}
            Catch ex As Exception
                MyFunc.WriteLog("EventCenter.UpdateUserTable", ex.Message)
            End Try
        End SyncLock
    End Sub

    Private Shared DoorTable As New DataTable
    Private Shared ReadOnly DoorTableLock As New Object
    Friend Shared Sub UpdateDoorTable()
        SyncLock DoorTableLock
            Try
                DoorTable = DBStore.LoadDoor("")
                ' Doors are keyed by the pair TerminalID plus DoorIndex, since a door index
                ' repeats across terminals.
                DoorTable.PrimaryKey = {DoorTable.Columns("TerminalID"), DoorTable.Columns("DoorIndex")}
            Catch ex As Exception
                MyFunc.WriteLog("EventCenter.UpdateDoorTable", ex.Message)
            End Try
        End SyncLock
    End Sub

    Private Shared Sub HandleRealtimeTransaction(ByVal Ea As TaldaLia.Service.ExecuteArgz)
        '-----------------------------------------
        Try
            ' A subscriber's exception is logged here instead of propagating back into
            ' Pub.EventCenter.
            RaiseEvent OnRealtimeTransaction(Ea)
        Catch ex As Exception
            MyFunc.WriteLog("EventCenter.HandleRealtimeTransaction", ex.Message)
        End Try
    End Sub

    Private Shared Sub HandleCapturedImageTransaction(ByVal Ea As TaldaLia.Service.ExecuteArgz)
        '-----------------------------------------
        Try
            RaiseEvent OnIPCameraCapturedInIPEG(Ea)
        Catch ex As Exception
            MyFunc.WriteLog("EventCenter.HandleCapturedImageTransaction", ex.Message)
        End Try
    End Sub

    Friend Shared Sub UpdateLogInfo(ByRef EntityList As List(Of TaldaLia.IEntity))
        Try
            ' Reloads the person table on every call instead of using the cached UserTable, and
            ' scans it linearly for each entity.
            Dim PersonInfoTable As DataTable = DBStore.LoadPersonOnWorkAndWithoutPhoto("")
            For Each Ent As TaldaLia.IEntity In EntityList
                ' An entity that is not a DoorLogEntity throws here; the Catch logs it, and the
                ' remaining entities are left unfilled.
                Dim Entity As DoorLogEntity = Ent
                '----------------------------------------

                If Entity.UserID > 0 Then
                    For Each dr As DataRow In PersonInfoTable.Rows
                        If dr.Item("UserID") = Entity.UserID Then
                            Entity.EmployeeID = dr.Item("EmployeeID")
                            Entity.Department = dr.Item("Department")
                            ' A card number already on the log entry takes precedence over the one
                            ' in the person table.
                            If String.IsNullOrEmpty(Entity.CardNo) Then Entity.CardNo = dr.Item("CardNo")
                            Entity.UserName = dr.Item("Name")
                            Exit For
                        End If
                    Next

                End If

                ' Display strings are set for every entity, whether or not a person was matched.
                Entity.InOutIndication = Pub.DortavoDefine.GetInOutIndicationString(Entity.InOutIndicationInt32)
                Entity.EventAlarmCode = Pub.DortavoDefine.GetEventAlarmCodeString(Entity.EventAlarmCodeInt32)
                Entity.VerificationSource = Pub.DortavoDefine.GetVerificationSourceString(Entity.VerificationSourceInt32)
            Next

        Catch ex As Exception
            MyFunc.WriteLog("EventCenter.UpdateLogInfo", ex.Message)
        End Try
    End Sub

End Class
