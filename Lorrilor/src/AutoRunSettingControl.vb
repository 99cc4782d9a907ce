''' <summary>
''' User control for editing auto-run settings: an enable checkbox, an interval text box, and a
''' choice between all terminals and a checked list of selected terminals. The properties read and
''' write the child controls directly, and setting IsEnabled also calls the checkbox handler so that
''' dependent controls follow the new state. TerminalIDList fills the list from
''' Terminal.TerminalTable as "[ID]:Name" items, and ValueCollection parses the IDs back out of the
''' checked items. The constructor runs SetLang after InitializeComponent, so captions set earlier
''' through IsEnabledText or IntervalText would be overwritten.
''' </summary>
Public Class AutoRunSettingControl

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        SetLang()
    End Sub

    Public Property IsEnabledText() As String
        Get
            Return Me.chk_EnableOrNot.Text
        End Get
        Set(ByVal value As String)
            Me.chk_EnableOrNot.Text = value
        End Set
    End Property
    Public Property IsEnabled() As Boolean
        Get
            Return Me.chk_EnableOrNot.Checked
        End Get
        Set(ByVal value As Boolean)
            Me.chk_EnableOrNot.Checked = value
            ' Assigning the same Checked value raises no CheckedChanged event, so the handler is
            ' called explicitly to keep the enabled states in sync. The handler ignores sender and
            ' e, so passing Nothing works.
            Me.chk_EnableOrNot_CheckedChanged(Nothing, Nothing)
        End Set
    End Property

    Public Property IntervalText() As String
        Get
            Return Me.lbl_TimeInterval.Text
        End Get
        Set(ByVal value As String)
            Me.lbl_TimeInterval.Text = value
        End Set
    End Property
    Public Property Interval() As String
        Get
            ' Only trimmed here; any conversion of the text to minutes is left to the caller.
            Return Me.txt_TimeInterval.Text.Trim
        End Get
        Set(ByVal value As String)
            Me.txt_TimeInterval.Text = value
        End Set
    End Property

    Public Property IsFromSelectedTerminal() As Boolean
        Get
            If Me.rad_SelectedTerminal.Checked Then
                Return True
            End If
            Return False
        End Get
        Set(ByVal value As Boolean)
            Me.rad_SelectedTerminal.Checked = value
            ' Both buttons are set explicitly so exactly one is checked, and each change runs the
            ' shared radio handler.
            Me.rad_AllTerminal.Checked = Not value
        End Set
    End Property
    Public WriteOnly Property TerminalIDList() As List(Of String)
        Set(ByVal value As List(Of String))
            ' Each TerminalID must be unique, because Dictionary.Add throws on a duplicate key.
            ' Items are appended to the list without clearing existing entries.
            Dim TerminalTable As DataTable = Terminal.TerminalTable.Copy
            Dim dic As New Dictionary(Of String, String)
            For Each dr As DataRow In TerminalTable.Rows
                ' Item text has the form "[ID]:Name", for example "[T01]:Gate". ValueCollection
                ' depends on this format.
                dic.Add(dr("TerminalID"), "[" & dr("TerminalID") & "]:" & dr("Name"))
            Next
            Dim strArray As List(Of String) = value
            If Not IsNothing(strArray) Then
                'Add selected items at beginning
                For Each str As String In strArray
                    ' Requested IDs that are missing from the table are skipped.
                    If dic.ContainsKey(str) Then
                        Me.chk_TerminalList.Items.Add(dic(str), True)
                        ' Removing the entry keeps the ID from being added again as unchecked
                        ' below. It also means a repeated requested ID is added only once.
                        dic.Remove(str)
                    End If
                Next
            End If
            'Add others items
            For Each ky As KeyValuePair(Of String, String) In dic
                ' The remaining terminals follow the selected ones, unchecked, in dictionary
                ' enumeration order.
                Me.chk_TerminalList.Items.Add(ky.Value, False)
            Next
        End Set
    End Property

    Public ReadOnly Property ValueCollection() As Dictionary(Of String, String)
        Get
            Dim retDic As New Dictionary(Of String, String)
            For Each obj As Object In chk_TerminalList.CheckedItems
                Dim itm As String = obj.ToString
                ' For "[T01]:Gate", IndexOf("]") is 4, so Substring(1, 3) gives "T01", which is
                ' stored under the key "TID" & "T01". Checked items are returned even when the
                ' all-terminals option is selected.
                itm = itm.Substring(1, itm.IndexOf("]") - 1)
                retDic.Add("TID" & itm, itm)
            Next
            Return retDic
        End Get
    End Property

#Region "Ui Logic"

    Private Sub rad_AllTerminal_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rad_AllTerminal.CheckedChanged, rad_SelectedTerminal.CheckedChanged
        ' Shared by both radio buttons, the list and its buttons are usable only in
        ' selected-terminal mode.
        Me.chk_TerminalList.Enabled = rad_SelectedTerminal.Checked
        Me.btn_SelectAll.Enabled = rad_SelectedTerminal.Checked
        Me.btn_SelectNone.Enabled = rad_SelectedTerminal.Checked
    End Sub
    Private Sub btn_SelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_SelectAll.Click
        Try
            Dim i As Integer
            For i = 0 To chk_TerminalList.Items.Count - 1
                chk_TerminalList.SetItemChecked(i, True)
            Next
        Catch ex As Exception
            MyBox.Show(ex.Message)
        End Try
    End Sub
    Private Sub btn_SelectNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_SelectNone.Click
        Try
            Dim i As Integer
            For i = 0 To chk_TerminalList.Items.Count - 1
                chk_TerminalList.SetItemChecked(i, False)
            Next
        Catch ex As Exception
            MyBox.Show(ex.Message)
        End Try
    End Sub
    Private Sub chk_EnableOrNot_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_EnableOrNot.CheckedChanged
        Me.lbl_TimeInterval.Enabled = chk_EnableOrNot.Checked
        Me.txt_TimeInterval.Enabled = chk_EnableOrNot.Checked
        Me.grp_Terminal.Enabled = chk_EnableOrNot.Checked
    End Sub
    Private Sub AutoRunSettingControl_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' The list fills the group below the choice panel, minus fixed margins, and the buttons
        ' sit 2 pixels below it.
        chk_TerminalList.Height = grp_Terminal.Height - pnl_ChooseTerminal.Height - 42
        chk_TerminalList.Width = grp_Terminal.Width - 50
        btn_SelectAll.Top = chk_TerminalList.Top + chk_TerminalList.Height + 2
        btn_SelectNone.Top = btn_SelectAll.Top
    End Sub

#End Region

    ''' <summary>
    ''' Each caption is looked up by resource key through Pub.Lang.GetString. This replaces any text
    ''' previously assigned through IsEnabledText or IntervalText.
    ''' </summary>
    Public Sub SetLang()
        'SET TEXT
        Me.grp_Terminal.Text = Pub.Lang.GetString("Console_AutoRunSetting_Label_Terminal")
        Me.rad_AllTerminal.Text = Pub.Lang.GetString("Console_AutoRunSetting_label_AllTerminal")
        Me.rad_SelectedTerminal.Text = Pub.Lang.GetString("Console_AutoRunSetting_Label_SelectedTerminal")
        Me.chk_EnableOrNot.Text = Pub.Lang.GetString("Console_AutoRunSetting_label_EnableFunction")
        Me.lbl_TimeInterval.Text = Pub.Lang.GetString("Console_AutoRunSetting_label_ExecuteInterval")
        Me.lbl_Minute.Text = Pub.Lang.GetString("DateTime_Minute_Full")
        Me.btn_SelectNone.Text = Pub.Lang.GetString("Form_Button_SelectNone")
        Me.btn_SelectAll.Text = Pub.Lang.GetString("Form_Button_SelectAll")

    End Sub

End Class
