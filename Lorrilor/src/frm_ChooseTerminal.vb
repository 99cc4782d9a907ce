''' <summary>
''' Shows a dialog for choosing terminals from a copy of the shared Terminal table. It filters that
''' copy by device type (only rows without a ChannelID), by display type, and by an optional
''' terminal ID list. Every remaining row starts checked. OK gathers the checked rows into
''' SelectedTerminalList and closes only if at least one row is checked. The filters are read in the
''' Load handler, so DisplayType, TidFilter and AddDeviceType must be set before the form is shown.
''' The execution-mode choice is kept in a Shared field, so it carries over to later instances.
''' </summary>
Public Class frm_ChooseTerminal

    ''' <summary>
    ''' Shared by all instances; each new form sets its radio buttons from this value, so the last
    ''' choice is remembered.
    ''' </summary>
    Private Shared _IsExecuteOneByOne As Boolean = True

    ''' <summary>
    ''' Filled by btn_OK_Click with TerminalID mapped to its ChannelID text; it stays empty on
    ''' Cancel.
    ''' </summary>
    Public SelectedTerminalList As Dictionary(Of Int32, String) = New Dictionary(Of Integer, String)

    Private _DisplayType As LorrilorDefine.TerminalDisplayType = LorrilorDefine.TerminalDisplayType.None
    ''' <summary>
    ''' Nothing means no ID filtering; a non-Nothing list, even an empty one, removes every row
    ''' whose TerminalID it lacks.
    ''' </summary>
    Private _TidFilter As List(Of Int32) = Nothing
    ''' <summary>
    ''' Contains compares each row's TerminalType directly, so a row is kept only if its exact type
    ''' is in this list.
    ''' </summary>
    Private _DeviceTypeList As New List(Of TaldaLia.Define.TypeOfDevice)

    Public Sub New()

        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        SetLang()

        Formator.FormatForm(Me)

        If _IsExecuteOneByOne Then
            Me.rad_OneByOne.Checked = True
        Else
            Me.rad_Sync.Checked = True
        End If

        _DeviceTypeList.Add(TaldaLia.Define.TypeOfDevice.All)

    End Sub

    Public Sub New(ByVal PersonGroupID As Integer)

        Me.New()


        ' A zero or negative group ID leaves the filter unset; setting TidFilter later replaces
        ' this list.
        If PersonGroupID > 0 Then
            _TidFilter = DBStore.GetPersonGroupTerminalListByGroupID(PersonGroupID)
        End If

    End Sub

    Public WriteOnly Property DisplayType() As LorrilorDefine.TerminalDisplayType
        Set(ByVal value As LorrilorDefine.TerminalDisplayType)
            _DisplayType = value
        End Set
    End Property

    Public WriteOnly Property TidFilter() As List(Of Int32)
        Set(ByVal Value As List(Of Int32))
            _TidFilter = Value
        End Set
    End Property

    Private Sub frm_ChooseTerminal_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load


        DataGridView1.AutoGenerateColumns = False
        Application.DoEvents()

        ' Works on a copy so removing rows leaves the shared Terminal table untouched.
        Dim dt = Terminal.Copy
        Dim i As Integer

        ' Walks backward so RemoveAt never shifts a row that has not been visited yet.
        For i = dt.Rows.Count - 1 To 0 Step -1
            Dim dr = dt.Rows(i)
            ' Only rows with an empty ChannelID are checked against the device-type list.
            If String.IsNullOrEmpty(dr.Item("ChannelID")) Then
                Dim type As TaldaLia.Define.TypeOfDevice = dr.Item("TerminalType")
                If _DeviceTypeList.Contains(type) Then
                    ' VB cases do not fall through: D1S6B matches the empty case and is kept,
                    ' while Undefined is removed even when it is listed.
                    Select Case type
                        Case TaldaLia.Define.TypeOfDevice.D1S6B
                        Case TaldaLia.Define.TypeOfDevice.Undefined
                            dt.Rows.RemoveAt(i)
                            ' Jumps past the remaining checks because row i no longer exists.
                            GoTo itemLoopContinue
                    End Select
                Else
                    '//no find device filter, remove it
                    dt.Rows.RemoveAt(i)
                    GoTo itemLoopContinue
                End If
            End If

            Select Case _DisplayType
                Case LorrilorDefine.TerminalDisplayType.TimeTable
                    ' For TimeTable, a model name such as "X-S3" is kept and "X-S2" is removed;
                    ' None keeps every row.
                    If Not dr("ModelName").ToString.Contains("S3") Then
                        dt.Rows.RemoveAt(i)
                        GoTo itemLoopContinue
                    End If
                Case LorrilorDefine.TerminalDisplayType.None
            End Select

            If Not IsNothing(_TidFilter) Then
                ' Example: with the filter {1, 3}, a row with TerminalID 2 is removed.
                If Not _TidFilter.Contains(dr("TerminalID")) Then
                    dt.Rows.RemoveAt(i)
                End If
            End If
itemLoopContinue:
        Next
        DataGridView1.DataSource = dt
        ' Reuses the Select All handler so every row starts checked.
        btn_SelectAll_Click(sender, e)

    End Sub

    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click

        For i As Int32 = DataGridView1.Rows.Count - 1 To 0 Step -1

            ' Column index 1 is taken to be the checkbox column here and in the other toggle
            ' handlers.
            Dim dc As DataGridViewCheckBoxCell = DataGridView1.Rows.Item(i).Cells.Item(1)
            Dim IsChoosed As Boolean = CBool(dc.Value)

            If IsChoosed Then
                ' Adding a TerminalID that is already present would throw on Dictionary.Add.
                SelectedTerminalList.Add(CInt(DataGridView1.Rows.Item(i).Cells.Item("TerminalID").Value), DataGridView1.Rows.Item(i).Cells.Item("ChannelID").Value.ToString)
            End If

        Next

        If SelectedTerminalList.Count = 0 Then
            ' TopMost is cleared before the message box is shown; the dialog stays open so the
            ' user can choose again.
            Me.TopMost = False
            MyBox.Show(Pub.Lang.GetString("Form_SelectTerminal_NoOneSelected"), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()

        End If

    End Sub

    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub btn_SelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_SelectAll.Click
        For Each dgr As DataGridViewRow In DataGridView1.Rows
            Dim dc As DataGridViewCheckBoxCell = dgr.Cells(1)
            Dim isChoosed As Boolean = CBool(dc.Value)
            ' Overwrites the read value, so every row ends up checked whatever its state was.
            isChoosed = True
            dc.Value = isChoosed
        Next
    End Sub

    Private Sub btn_SelectedOposite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_SelectedOposite.Click
        For Each dgr As DataGridViewRow In DataGridView1.Rows
            Dim dc As DataGridViewCheckBoxCell = dgr.Cells(1)
            Dim isChoosed As Boolean = CBool(dc.Value)
            isChoosed = Not isChoosed
            dc.Value = isChoosed
        Next
    End Sub

    Private Sub DataGridView1_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick
        ' RowIndex -1 is the header row; a click on any cell of a data row toggles that row's
        ' checkbox.
        If e.RowIndex <> -1 Then
            Dim dc As DataGridViewCheckBoxCell = DataGridView1.Rows.Item(e.RowIndex).Cells(1)
            Dim isChoosed As Boolean = CBool(dc.Value)
            isChoosed = Not isChoosed
            dc.Value = isChoosed
        End If
    End Sub

    Private Sub DataGridView1_DataBindingComplete(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles DataGridView1.DataBindingComplete
        ' With no rows, only Cancel stays usable.
        If DataGridView1.Rows.Count = 0 Then
            btn_OK.Enabled = False
            btn_SelectAll.Enabled = False
            btn_SelectedOposite.Enabled = False
        End If
    End Sub

    Public ReadOnly Property IsExecuteOneByOne() As Boolean
        Get
            Return _IsExecuteOneByOne
        End Get
    End Property

    Private Sub rad_OneByOne_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rad_OneByOne.CheckedChanged, rad_Sync.CheckedChanged
        ' Handles both radio buttons but reads only rad_OneByOne, so either event stores the same
        ' result.
        _IsExecuteOneByOne = rad_OneByOne.Checked
    End Sub

    ''' <summary>
    ''' Called from the constructor and is public, so the text can be reapplied after the language
    ''' changes.
    ''' </summary>
    Public Sub SetLang()
        Me.Text = Pub.Lang.GetString("Form_SelectTerminal_Title")
        Me.TerminalID.HeaderText = Pub.Lang.GetString("Form_Terminal_TerminalID")
        Me.NameColumn.HeaderText = Pub.Lang.GetString("Form_Terminal_TerminalName")
        Me.Status.HeaderText = Pub.Lang.GetString("Form_Terminal_Status")

        Me.lbl_Tip.Text = Pub.Lang.GetString("Form_SelectTerminal_Tip_OnlyOnlineCanBeSelected")

        Me.btn_Cancel.Text = Pub.Lang.GetString("Form_Button_Cancel")
        Me.btn_OK.Text = Pub.Lang.GetString("Form_Button_OK")
        Me.btn_SelectAll.Text = Pub.Lang.GetString("Form_Button_SelectAll")
        Me.btn_SelectedOposite.Text = Pub.Lang.GetString("Form_Button_SelectOpposite")
        Me.rad_Sync.Text = Pub.Lang.GetString("Form_ExecuteCommand_Mode_Synchronously")
        Me.rad_OneByOne.Text = Pub.Lang.GetString("Form_ExecuteCommand_Mode_OneByOne")
    End Sub

    Public Sub AddDeviceType(ByVal T As TaldaLia.Define.TypeOfDevice)
        ' Skips types already listed, so the list stays free of duplicates.
        If Not _DeviceTypeList.Contains(T) Then
            _DeviceTypeList.Add(T)
        End If
    End Sub
End Class
