''' <summary>
''' Combo box of zones shown as "[ID]Name" strings, drawn from a dictionary that is shared by every
''' instance. The first Load fills that dictionary from the zone table. The zone-define form's
''' refresh event rebuilds it. SelectedZoneID reads the ID back out of the displayed text and stores
''' it in a shared field, so controls loaded later preselect the same zone.
''' </summary>
Public Class ZoneListControl
    Private Shared _ZoneID As Integer = -1
    Private Shared srcList As Dictionary(Of Integer, String) = Nothing
    Public Sub New()
        InitializeComponent()
        lbl_Name.Text = Pub.Lang.GetString("Form_Zone_Report_QueryZone")
        If IsNothing(srcList) Then
            ' Removing before adding keeps a single subscription even if several controls are
            ' built before the cache is first filled.
            RemoveHandler frm_ZoneDefine_Add.OnRefresh, AddressOf LoadZone
            AddHandler frm_ZoneDefine_Add.OnRefresh, AddressOf LoadZone
        End If
    End Sub
    Private Sub ZoneListControl_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '初始化ZoneList，并设定SelectedIndex
        Dim index As Integer = 0
        If IsNothing(srcList) Then
            LoadZone()
        End If
        For Each item As KeyValuePair(Of Integer, String) In srcList
            cmb_ZoneList.Items.Add(item.Value)
            ' Preselects the zone last read through SelectedZoneID in any instance; the initial -1
            ' matches no zone.
            If item.Key = _ZoneID Then
                cmb_ZoneList.SelectedIndex = index
            End If
            index += 1
        Next
        '没选的话，默认第一个
        If cmb_ZoneList.SelectedIndex < 0 AndAlso cmb_ZoneList.Items.Count > 0 Then
            cmb_ZoneList.SelectedIndex = 0
        End If
    End Sub
    Private Sub LoadZone()
        If IsNothing(srcList) Then
            srcList = New Dictionary(Of Integer, String)
        Else
            srcList.Clear()
        End If
        Using dt As DataTable = DBStore.LoadZone
            For index As Integer = 0 To dt.Rows.Count - 1 Step 1
                Dim row As DataRow = dt.Rows(index)
                ' Only the first row for a duplicate ZoneID is kept; ID 5 named "Lobby" becomes
                ' "[5]Lobby".
                If Not srcList.ContainsKey(CInt(row("ZoneID"))) Then
                    srcList.Add(CInt(row("ZoneID")), "[" & row("ZoneID") & "]" & row("ZoneName"))
                End If
            Next
        End Using
    End Sub
    Public ReadOnly Property SelectedZoneID() As Integer
        Get
            If cmb_ZoneList.SelectedIndex < 0 Then
                Throw New Exception(Pub.Lang.GetString("Form_Zone_Report_Message_ChooseOneZone"))
            End If
            Dim index As Integer = cmb_ZoneList.Text.IndexOf("]")
            ' For "[12]Hall", IndexOf("]") is 3, so Substring(1, 2) yields "12".
            Dim ret As Integer = CInt(cmb_ZoneList.Text.Substring(1, index - 1))
            _ZoneID = ret
            Return ret
        End Get
    End Property
    Public ReadOnly Property Count() As Integer
        Get
            Return cmb_ZoneList.Items.Count
        End Get
    End Property
End Class
