' A dialog for picking one door to place on a monitor map. Two shared caches back it: every door's
' ID and name from the database, and the IDs of doors that have no map point yet. Both are built
' lazily on first use and rebuilt by RefreshDoorList. The constructor lists the available doors as
' "[ID]:Name" entries. DoorID reads and sets the selection by parsing that text, and OK closes
' with an OK result only when a door is selected.
Imports System.Windows.Forms.DialogResult
Imports System.Data.SqlClient
Public Class frm_Monitor_Map_Add_ChooseDoor

    Sub New(ByVal NewPoint As Point)
        InitializeComponent()
        SetLang()
        ' The caches are shared by every instance, so the database is read only on first use or
        ' after a refresh.
        If IsNothing(_DoorCollection) Then
            IniDoor()
        End If
        ' Only IDs that still have a name in _DoorCollection are listed, in _DoorList order.
        For i As Integer = 0 To _DoorList.Count - 1
            If _DoorCollection.ContainsKey(_DoorList.Item(i)) Then
                cbo_Door.Items.Add("[" & _DoorList.Item(i) & "]:" & _DoorCollection.Item(_DoorList.Item(i)))
            End If
        Next
        If cbo_Door.Items.Count > 0 Then
            cbo_Door.SelectedIndex = 0
        Else
            ' With nothing to choose, OK stays disabled and the dialog can only be cancelled.
            btn_OK.Enabled = False
        End If
        Me.Location = NewPoint
        Formator.FormatForm(Me)
    End Sub

    Public Property DoorID() As Integer
        Get
            Dim sSelectItem As String = cbo_Door.SelectedItem.ToString
            ' Takes the text between the leading "[" and the first "]", so "[12]:Gate" gives 12.
            ' With no selection, SelectedItem is Nothing and this throws.
            sSelectItem = sSelectItem.Substring(1, sSelectItem.IndexOf("]") - 1)
            Return CInt(sSelectItem)
        End Get
        Set(ByVal Value As Integer)
            Dim temp As String
            For i As Integer = 0 To cbo_Door.Items.Count - 1
                temp = cbo_Door.Items.Item(i).ToString
                temp = temp.Substring(1, temp.IndexOf("]") - 1)
                ' IDs are compared as text, which works because items were built from the same
                ' integer formatting.
                If temp = Value.ToString Then
                    cbo_Door.SelectedIndex = i
                    Exit Property
                End If
            Next
            '基本上不会发生
            If _DoorCollection.ContainsKey(Value) Then
                ' A door left out because it already has a map point is still in _DoorCollection,
                ' so it is appended, selected, and OK is re-enabled.
                cbo_Door.Items.Add("[" & Value & "]:" & _DoorCollection(Value))
                cbo_Door.SelectedIndex = cbo_Door.Items.Count - 1
                If btn_OK.Enabled = False Then
                    btn_OK.Enabled = True
                End If
            End If
        End Set
    End Property

    Default ReadOnly Property DoorName(ByVal DoorID As Integer) As String
        Get
            If _DoorCollection.ContainsKey(DoorID) Then
                ' Unknown IDs give an empty string instead of throwing.
                Return _DoorCollection(DoorID)
            Else
                Return String.Empty
            End If
        End Get
    End Property

    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        If cbo_Door.SelectedIndex = -1 Then
            MyBox.Show(Pub.Lang.GetString("Message_Door_NoOneSelected"), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            cbo_Door.Focus()
        Else
            DialogResult = OK
            Me.Close()
        End If
    End Sub

    Private Shared _DoorCollection As Dictionary(Of Integer, String) = Nothing
    Private Shared _DoorList As List(Of Integer) = Nothing

    ''' <summary>
    ''' 初始化门信息
    ''' </summary>
    Private Shared Sub IniDoor()
        _DoorCollection = New Dictionary(Of Integer, String)
        _DoorList = New List(Of Integer)
        Dim DT As DataTable = DBStore.LoadDoor("")
        Try
            If Not IsNothing(DT) Then
                For Each DR As DataRow In DT.Rows
                    ' A repeated DoorID in the table makes Add throw; the Finally block still
                    ' disposes the table.
                    _DoorCollection.Add(CInt(DR.Item("DoorID")), CStr(DR.Item("Name")))
                Next
            End If
            ' Must follow the loading loop, because ExcludeDoor seeds _DoorList from the
            ' dictionary's keys.
            ExcludeDoor()
        Finally
            If Not DT Is Nothing Then
                DT.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 可用于添加地图的门列表
    ''' </summary>
    Shared ReadOnly Property AvailableDoorList() As List(Of Integer)
        Get
            If _DoorList Is Nothing Then
                IniDoor()
            End If
            Return _DoorList
        End Get
    End Property
    ''' <summary>
    ''' 刷新列表，重新加载数据(s)
    ''' </summary>
    Public Shared Sub RefreshDoorList()
        _DoorCollection = Nothing
        _DoorList = Nothing
        ' Open dialogs keep their existing combo items; only dialogs built afterwards see the
        ' reloaded data.
        IniDoor()
    End Sub
    ''' <summary>
    ''' 排除已有地图设计的门
    ''' </summary>
    Private Shared Sub ExcludeDoor()
        ' Starts from all known door IDs, then removes each one that appears in the map-point
        ' table.
        _DoorList.Clear()
        For Each kv As KeyValuePair(Of Integer, String) In _DoorCollection
            _DoorList.Add(kv.Key)
        Next
        Dim DT As DataTable = DBStore.LoadMapPoint("")
        Try
            For Each DR As DataRow In DT.Rows
                If _DoorList.Contains(CInt(DR.Item("DoorID"))) Then
                    _DoorList.Remove(CInt(DR.Item("DoorID")))
                End If
            Next
        Finally
            If Not DT Is Nothing Then
                DT.Dispose()
            End If
        End Try
    End Sub


    Sub SetLang()
        Me.Text = Pub.Lang.GetString("Form_MonitorMap_ChooseOneDoor")
        btn_Cancel.Text = Pub.Lang.GetString("Form_Button_Cancel")
        btn_OK.Text = Pub.Lang.GetString("Form_Button_OK")
    End Sub

End Class
