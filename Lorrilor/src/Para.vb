' Holds application-wide settings and session state in shared members. Option values are read
' through Func.GetNodeValue, and their string codes are mapped to enums, with a fallback for
' unknown or missing codes. Per-module accession values for the logged-on user's role are loaded
' from the database once and cached. Lookup dictionaries and the download command list are built
' lazily on first access. LogonUser must be set before GetLorrilorAccession or
' LogonUserContainTerminalID is used, and ClearUserAccession resets both accession caches so the
' next lookup reloads them.
Imports Pub
Imports LorrilorDefine
Imports TaldaLia
Imports System.Text
Imports Lorrilor.DBData
Imports System.Data.SqlClient
Imports Defpub.Entity

Public Class Para
    Public Shared IsBuse As Boolean = False
    Public ReadOnly MaxSizeOfSingleFinger As Integer = 384

    Public Shared ReadOnly SaveCapturedImageToDatabase As Boolean = True
    Shared _UserAccessionTable As DataTable = Nothing
    ''' <summary>
    ''' Cache of resolved accession per module ID, filled on first request for each module and kept
    ''' until ClearUserAccession empties it.
    ''' </summary>
    Shared _LorrilorAccessionDic As New Dictionary(Of Integer, LorrilorAccession)
    Public Shared LogonUser As DBData.UserEntity = Nothing
    Shared _DownloadCommandList As List(Of TaldaLia.Define.CommandType) = Nothing

    ''' <summary>
    ''' Integer.MinValue is the sentinel for "not loaded yet", which StartFloorNumber tests before
    ''' going to the database.
    ''' </summary>
    Shared _StartFloorNumber As Integer = Integer.MinValue
    Public Shared ReadOnly ConsumeType As ConsumeMachine = ConsumeMachine.CHIYU

    ''' <summary>
    ''' 取得登入時的Accession參數
    ''' </summary>
    Public Shared Function GetLorrilorAccession(ByVal ModuleID As Integer) As LorrilorAccession
        ' Served from the cache when present; otherwise the role table is loaded once for
        ' LogonUser.RoleID and the resolved value is cached for later calls.
        If _LorrilorAccessionDic.ContainsKey(ModuleID) Then
            Return _LorrilorAccessionDic(ModuleID)
        Else
            If IsNothing(_UserAccessionTable) Then
                _UserAccessionTable = DBStore.LoadRolesAccessionByRoleID(LogonUser.RoleID)
                ' A composite key of RoleID and ModuleID lets Rows.Find take the two values in
                ' that same order; without a primary key Find cannot be used.
                _UserAccessionTable.PrimaryKey = New DataColumn() {_UserAccessionTable.Columns("RoleID"), _UserAccessionTable.Columns("ModuleID")}
            End If
            ' The row is matched on the current LogonUser.RoleID against the table loaded earlier,
            ' so ClearUserAccession has to run whenever LogonUser changes.
            Dim RoleRow As DataRow = _UserAccessionTable.Rows.Find(New Object() {LogonUser.RoleID, ModuleID})
            Dim ua As LorrilorAccession = Nothing
            If Not IsNothing(RoleRow) Then
                ua = LorrilorAccession.GetInstance(CInt(RoleRow.Item("Accession")))
            Else
                ' A module with no row for the role gets the empty accession, and that result is
                ' cached like any other.
                ua = LorrilorAccession.GetEmptyOne
            End If
            ' Dictionary.Add throws on a duplicate key, so the entry is only added when the key is
            ' absent.
            If Not _LorrilorAccessionDic.ContainsKey(ModuleID) Then
                _LorrilorAccessionDic.Add(ModuleID, ua)
            End If
            Return ua
        End If
    End Function

    ''' <summary>
    ''' 清除LoadUser時所取得的Accession資料
    ''' </summary>
    Public Shared Sub ClearUserAccession()
        ' Dropping the table makes the next GetLorrilorAccession reload it for the current
        ' LogonUser.RoleID.
        _UserAccessionTable = Nothing
        _LorrilorAccessionDic.Clear()
    End Sub
    ''' <summary>
    ''' 下載時所需的基本資料狀態，如Person, Resource, Holiday, Group
    ''' 這裡用CommandType表示
    ''' </summary>
    Public Shared ReadOnly Property DownloadCommandList() As List(Of TaldaLia.Define.CommandType)
        Get
            ' Built once with six commands in a fixed order; every later read returns the same
            ' list instance, so any change made by a caller stays visible to all callers.
            If IsNothing(_DownloadCommandList) Then
                _DownloadCommandList = New List(Of TaldaLia.Define.CommandType)
                _DownloadCommandList.Add(TaldaLia.Define.CommandType.CMD_LOAD_USER_DATA)
                _DownloadCommandList.Add(TaldaLia.Define.CommandType.CMD_LOAD_GROUP_DATA)
                _DownloadCommandList.Add(TaldaLia.Define.CommandType.CMD_LOAD_RESOURCE_DATA)
                _DownloadCommandList.Add(TaldaLia.Define.CommandType.CMD_LOAD_OPTION_DATA)
                _DownloadCommandList.Add(TaldaLia.Define.CommandType.CMD_LOAD_HOLIDAY_DATA)
                _DownloadCommandList.Add(TaldaLia.Define.CommandType.CMD_LOAD_SCHEDULE_DATA)
            End If
            Return _DownloadCommandList
        End Get
    End Property

    Public Shared Function GetFingerSize() As Integer
        Return Tunnel.DataHolder.FingerSize
    End Function

    Public Shared Function GetCapturedImageMonitorType() As CapturedImageMonitorType
        ' Only "0" selects Text; any other value, including an empty or missing node, selects
        ' CapturedImage.
        Dim str As String = Pub.Func.GetNodeValue("MonitorImage/MonitorType")
        If str = "0" Then
            Return CapturedImageMonitorType.Text
        Else
            Return CapturedImageMonitorType.CapturedImage
        End If
    End Function

    Public Shared Property StartFloorNumber() As Integer
        Get
            ' The first read fetches the floor from the database unless the setter ran first;
            ' assigning Integer.MinValue forces the next read to reload it.
            If _StartFloorNumber = Integer.MinValue Then _StartFloorNumber = DBStore.GetElevatorStartFloor()
            Return _StartFloorNumber
        End Get
        Set(ByVal value As Integer)
            _StartFloorNumber = value
        End Set
    End Property

    Public Shared ReadOnly Property LogoDisplayType() As LogoDisplay
        Get
            ' Only "2" yields Customized; "1", "0" and any other value all yield None whether or
            ' not PubDefine.IsNeutral is set.
            Dim str As String = Func.GetNodeValue("Option/LogoMenu/DisplayType")
            If str = "0" Then
                Return LogoDisplay.None
            ElseIf str = "1" Then
                ' neutral
                If Not PubDefine.IsNeutral Then
                    Return LogoDisplay.None
                Else
                    Return LogoDisplay.None
                End If
            ElseIf str = "2" Then
                Return LogoDisplay.Customized
            Else
                If Not PubDefine.IsNeutral Then
                    Return LogoDisplay.None
                Else
                    Return LogoDisplay.None
                End If
            End If
        End Get
    End Property
    Public Shared ReadOnly Property LogoDisplay_ImagePath() As String
        Get
            Return Func.GetNodeValue("Option/LogoMenu/LogoPath")
        End Get
    End Property
    Public Shared Function GetMaxFPAmountPerPerson() As Integer
        ' Falls back to 2 when the value is empty, non-numeric or outside 2 to 10; for example "5"
        ' gives 5, "12" gives 2, and "3.6" passes IsNumeric and CInt rounds it to 4.
        Dim str As String = Pub.Func.GetNodeValue("Person/MaxFPAmountPerPerson")
        If String.IsNullOrEmpty(str) Then
            Return 2
        End If
        If Not IsNumeric(str) Then
            Return 2
        End If
        Dim i As Integer = CInt(str)

        Select Case i
            Case 2 To 10
                Return i
            Case Else
                Return 2
        End Select
    End Function
    Public Shared Function GetMinFPScore() As Integer
        Dim str As String = Pub.Func.GetNodeValue("Person/MinFPScore")
        ' Any numeric value is accepted without a range check, and the default is 70 when the node
        ' is not numeric.
        If IsNumeric(str) Then Return CInt(str)
        Return 70
    End Function

    Public Shared Function GetUserIDCreationType() As UserIDCreationType
        Dim str As String = Pub.Func.GetNodeValue("Person/UserIDCreationType")
        ' Only "1" gives Manual; everything else gives Automatic, and None is never returned here.
        If str = "1" Then
            Return UserIDCreationType.Manual
        Else
            Return UserIDCreationType.Automatic
        End If
    End Function
    Public Shared Function GetFingerprintStyle() As LorrilorDefine.GetFingerprintStyle
        Dim str As String = Pub.Func.GetNodeValue("Person/GetFingerprintFrom")
        ' Codes "1" to "3" pick the named source; "0", an empty value or any unknown code all fall
        ' back to Suprema.
        Select Case str
            Case "1"
                Return LorrilorDefine.GetFingerprintStyle.Terminal
            Case "2"
                Return LorrilorDefine.GetFingerprintStyle.FR202
            Case "3"
                Return LorrilorDefine.GetFingerprintStyle.ADST
            Case Else '= "0"
                Return LorrilorDefine.GetFingerprintStyle.Suprema
        End Select
    End Function
    Public Shared Function GetModuleList() As ModuleList
        ' The module list comes straight from sckClient.DataHolder and is not copied or cached
        ' here.
        Return sckClient.DataHolder.ModuleList
    End Function

    Public Enum MifareType
        None = 0
        MR303U = 1
    End Enum
    Public Enum UserIDCreationType
        Automatic = 0
        Manual = 1
        None = 2
    End Enum
    Public Enum ConsumeMachine
        CHIYU = 0
        SUTE = 1
    End Enum
    Public Enum LogoDisplay
        None = 0
        UnDefined = 1
        Customized = 2
    End Enum

    Public Enum CapturedImageMonitorType
        Text = 0
        CapturedImage = 1
    End Enum

    Public Enum CardNoFormat
        None = 0
        WG26 = 1
        WG34 = 2
    End Enum

    Public Shared Function GetMifareDeviceType() As MifareType
        Dim str As String = Pub.Func.GetNodeValue("Option/Mifare/MifareDeviceType")
        ' Only "1" selects MR303U; every other value, including an empty one, maps to None.
        Select Case str
            Case "1"
                Return MifareType.MR303U
            Case Else ' "0"
                Return MifareType.None
        End Select
    End Function
    Public Shared Function GetCardNoFormat() As CardNoFormat
        Dim str As String = Pub.Func.GetNodeValue("Person/CardNoFormat")
        ' "1" and "2" choose the Wiegand formats; "0" and anything unrecognised both give None.
        If str = "1" Then
            Return CardNoFormat.WG26
        ElseIf str = "2" Then
            Return CardNoFormat.WG34
        ElseIf str = "0" Then
            Return CardNoFormat.None
        Else
            Return CardNoFormat.None
        End If
    End Function
    ''' <summary>
    ''' These three lookups are built on first access and then reused for the rest of the process.
    ''' </summary>
    Private Shared _UserTypeCollection As Dictionary(Of Integer, String) = Nothing
    Private Shared _BypassLevelCollection As Dictionary(Of Integer, String) = Nothing
    Private Shared _WorkStatusCollection As Dictionary(Of Integer, String) = Nothing
    Public Shared ReadOnly Property UserTypeCollection() As Dictionary(Of Integer, String)
        Get
            If IsNothing(_UserTypeCollection) Then
                _UserTypeCollection = New Dictionary(Of Integer, String)
                ' Labels are resolved through Lang.GetString when the dictionary is first built
                ' and are cached, so a later language change does not update them.
                _UserTypeCollection.Add(0, Lang.GetString("Form_Person_UserType_NormalUser"))
                _UserTypeCollection.Add(1, Lang.GetString("Form_Person_UserType_Administrator"))
                _UserTypeCollection.Add(2, Lang.GetString("Form_Person_UserType_Visitor"))
                _UserTypeCollection.Add(3, Lang.GetString("Form_Person_UserType_GuardTouring"))
                _UserTypeCollection.Add(4, Lang.GetString("Form_Person_UserType_DefenseCard"))
            End If

            Return _UserTypeCollection
        End Get
    End Property
    Public Shared ReadOnly Property BypassLevelCollection() As Dictionary(Of Integer, String)
        Get
            If IsNothing(_BypassLevelCollection) Then
                _BypassLevelCollection = New Dictionary(Of Integer, String)
                ' Key 0 is the plain "None" entry, and keys 1 to 10 follow from the loop.
                _BypassLevelCollection.Add(0, "None")
                Dim tmp As String
                ' Each key i gets the label "L" plus i, and i - 1 picks the suffix; for example i
                ' = 4 gives i - 1 = 3 and the label "L4(C+P or C+F)". Only L1 to L6 get a suffix,
                ' while L7 to L10 stay bare.
                For i As Integer = 1 To 10
                    tmp = "L" & i.ToString
                    Select Case i - 1
                        Case 0
                            tmp &= "(C or F or P)"
                        Case 1
                            tmp &= "(C)"
                        Case 2
                            tmp &= "(F or P)"
                        Case 3
                            tmp &= "(C+P or C+F)"
                        Case 4
                            tmp &= "(F+P)"
                        Case 5
                            tmp &= "(C+F+P)"
                        Case Else

                    End Select
                    _BypassLevelCollection.Add(i, tmp)
                Next
            End If

            Return _BypassLevelCollection
        End Get
    End Property

    Public Shared ReadOnly Property WorkStatusCollection() As Dictionary(Of Integer, String)
        Get
            If IsNothing(_WorkStatusCollection) Then
                _WorkStatusCollection = New Dictionary(Of Integer, String)
                _WorkStatusCollection.Add(0, Lang.GetString("Form_Person_WorkStatus_OffWork"))
                _WorkStatusCollection.Add(1, Lang.GetString("Form_Person_WorkStatus_OnWork"))
            End If

            Return _WorkStatusCollection
        End Get
    End Property
    Public Shared Function LogonUserContainTerminalID(ByVal Tid As Integer) As Boolean
        Try
            ' When terminal restriction is off for the user, every terminal ID is allowed;
            ' otherwise only IDs in TerminalList pass.
            If Not LogonUser.IsTerminalEnabled Then Return True
            If Not LogonUser.TerminalList.Contains(Tid) Then Return False
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    Public Shared Function GetPersonGroupVisible() As Boolean
        Dim str As String = Pub.Func.GetNodeValue("Person/PersonGroupVisible")
        ' Only "1" makes the person group visible; any other value hides it.
        Select Case str
            Case "1"
                Return True
            Case Else ' "0"
                Return False
        End Select
    End Function
End Class
