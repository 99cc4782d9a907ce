' Lists the function-key definitions stored in the database and lets the user add, edit or delete
' them, or push selected keys to terminals and remove them from terminals. Grid rows come from
' DBStore, and each key's display name is rebuilt from its numeric ID on every load. The add/edit
' dialog refreshes this list by raising its shared OnRefresh event, which this form subscribes to
' while it is open. Terminal operations build one request per terminal and selected row, and hand
' the whole batch to Executor's progress form.
Imports Pub
Imports TaldaLia
Public Class frm_FunctionKey
    Implements Pub.IForm

    Public Sub New()

        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        DataGridView1.AutoGenerateColumns = False
        Formator.FormatForm(Me)
        Formator.FormatDatagridview(Me.DataGridView1)
        SetLang()
    End Sub

    Private Sub frm_FunctionKey_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' OnRefresh is referenced through the class, so the subscription outlives this form unless
        ' it is detached here.
        RemoveHandler frm_FunctionKey_Add.OnRefresh, AddressOf LoadData
    End Sub

    Private Sub frm_FunctionKey_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadData()
        ' Removing before adding keeps the form from being subscribed twice, which would reload
        ' the grid twice per refresh.
        RemoveHandler frm_FunctionKey_Add.OnRefresh, AddressOf LoadData
        AddHandler frm_FunctionKey_Add.OnRefresh, AddressOf LoadData
    End Sub

    Private Sub LoadData()
        Try
            Dim dt As DataTable = DBStore.LoadFunctionKey(String.Empty)
            For Each dr As DataRow In dt.Rows
                ' The stored name is overwritten with the string derived from FKeyID, so the grid
                ' shows a consistent label whatever was saved.
                dr("FKeyName") = Define.GetFunctionKeyString(CInt(dr("FKeyID")))
            Next
            DataGridView1.DataSource = dt
            ' The main form's last status item shows the number of loaded rows.
            LorrilorStatusBar.SetStatusBarOfMainForm(CStr(dt.Rows.Count), LorrilorStatusBar.StatusItemType.MainFormLastItem)
        Catch ex As Exception
            Message.Show(ex.Message)
        End Try
    End Sub

    Private Sub btn_Add_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Add.Click
        Dim frm As New frm_FunctionKey_Add
        ' No reload happens here; the dialog triggers LoadData through OnRefresh.
        frm.ShowDialog()
    End Sub

    Private Sub btn_Modify_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Modify.Click
        If Not Verify.IsRowsSelected(DataGridView1) Then Exit Sub
        Try
            ' Only the first selected row is edited, even when several are selected.
            Dim dr As DataGridViewRow = DataGridView1.SelectedRows(0)
            Dim frm As New frm_FunctionKey_Add
            With frm
                .IsAdd = False
                .txtDefine.Text = CStr(dr.Cells("FKeyDescription").Value)
                .SetFKey(CStr(dr.Cells("FKeyName").Value))
            End With
            frm.ShowDialog()
        Catch ex As Exception
            Message.Show(ex.Message)
        End Try
    End Sub

    Private Sub btn_Delete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Delete.Click
        If Not Verify.IsRowsSelected(DataGridView1) Then Exit Sub
        If Message.Show(Lang.GetString("Message_DeleteSelectedItem_Confirm"), Me.Text, MessageBoxButtons.YesNo) <> DialogResult.Yes Then Exit Sub
        Try
            Dim FKeyName As String
            Dim FKeyID As Integer
            ' Each row is deleted by both ID and name. If one delete throws, earlier deletions
            ' stay done and the reload below is skipped.
            For Each dr As DataGridViewRow In DataGridView1.SelectedRows
                FKeyID = CInt(dr.Cells("FKeyID").Value)
                FKeyName = CStr(dr.Cells("FKeyName").Value)
                DBStore.DeleteFunctionKey(FKeyID, FKeyName)
            Next
            LoadData()
        Catch ex As Exception
            Message.Show(ex.Message)
        End Try
    End Sub

    Private Sub btn_UpLoad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_UpLoad.Click
        If Not Verify.IsRowsSelected(DataGridView1) Then Exit Sub
        Try
            Dim cn As New frm_ChooseTerminal
            If cn.ShowDialog = DialogResult.OK Then
                Dim TerminalList As Dictionary(Of Integer, String) = cn.SelectedTerminalList
                Dim command As TaldaLia.Request.SetFunctionKeyRequest
                Dim arg As Service.ExecuteArgz
                Dim list As List(Of Service.ExecuteArgz) = New List(Of Service.ExecuteArgz) 'List Of ExecuteArgz
                ' Requests form a cross product grouped by terminal: 2 terminals and 3 selected
                ' rows give 6 requests. The dictionary key is the terminal's number inside the
                ' request, and its string value addresses the ExecuteArgz.
                For Each t As KeyValuePair(Of Integer, String) In TerminalList
                    For Each dr As DataGridViewRow In DataGridView1.SelectedRows
                        command = New Request.SetFunctionKeyRequest(t.Key, CInt(dr.Cells("FKeyID").Value), CStr(dr.Cells("FKeyDescription").Value))
                        arg = New Service.ExecuteArgz(t.Value, command)
                        list.Add(arg)
                    Next
                Next
                Dim frm As Form = Executor.CreateForm(list, Nothing, "")
                frm.ShowDialog()
            End If
        Catch ex As Exception
            Message.Show(ex.Message)
        End Try
    End Sub

    Private Sub btn_DeleteFromTerminal_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_DeleteFromTerminal.Click
        If Not Verify.IsRowsSelected(DataGridView1) Then Exit Sub
        Try
            Dim cn As New frm_ChooseTerminal
            If cn.ShowDialog = DialogResult.OK Then
                Dim TerminalList As Dictionary(Of Integer, String) = cn.SelectedTerminalList
                Dim command As Request.DeleteFunctionKeyDefinitionRequest
                Dim arg As Service.ExecuteArgz
                Dim list As List(Of Service.ExecuteArgz) = New List(Of Service.ExecuteArgz) 'List Of ExecuteArgz
                ' Same terminal-by-row batching as upload, but each request carries only the key
                ' ID.
                For Each t As KeyValuePair(Of Integer, String) In TerminalList
                    For Each dr As DataGridViewRow In DataGridView1.SelectedRows
                        command = New Request.DeleteFunctionKeyDefinitionRequest(t.Key, CInt(dr.Cells("FKeyID").Value))
                        arg = New Service.ExecuteArgz(t.Value, command)
                        list.Add(arg)
                    Next
                Next
                Dim frm As Form = Executor.CreateForm(list, Nothing, "")
                frm.ShowDialog()
            End If
        Catch ex As Exception
            Message.Show(ex.Message)
        End Try
    End Sub

    Private Sub btn_Refresh_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Refresh.Click
        LoadData()
    End Sub

    ''' <summary>
    ''' Maps an ID to a label in blocks of 100 per base key. The first ID of a block is the bare key
    ''' and later IDs add an offset, so 57 gives "F1+56" and 150 gives "F2+49". IDs above 400 return
    ''' an empty string.
    ''' </summary>
    Private Function GetFunctionKeyByID(ByVal FKeyID As Integer) As String
        Dim strFKey As String = String.Empty
        Select Case FKeyID
            Case 0
                strFKey = "None"
            Case 1
                strFKey = "F1"
            ' Cases are tested in order, so 0 and 1 are matched before this range; a negative ID
            ' also lands here, e.g. -5 gives "F1+-6".
            Case Is <= 100
                strFKey = "F1+" & CStr(FKeyID - 1)
            Case 101
                strFKey = "F2"
            Case Is <= 200
                strFKey = "F2+" & CStr(FKeyID - 101)
            Case 201
                strFKey = "F3"
            Case Is <= 300
                strFKey = "F3+" & CStr(FKeyID - 201)
            Case 301
                strFKey = "F4"
            Case Is <= 400
                strFKey = "F4+" & CStr(FKeyID - 301)
        End Select
        Return strFKey
    End Function

    Private Sub DataGridView1_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        ' Double-click follows the permission state of the Modify button, so users without write
        ' rights cannot edit through the grid.
        If Me.btn_Modify.Enabled = True Then
            btn_Modify_Click(sender, e)
        End If
    End Sub

    Private Sub SetLang() Implements Pub.IForm.SetLang
        Me.Text = Lang.GetString("Form_FunctionKey_Title")
        btn_Add.Text = Lang.GetString("Form_Button_Add")
        btn_Modify.Text = Lang.GetString("Form_Button_Modify")
        btn_Delete.Text = Lang.GetString("Form_Button_Delete")
        btn_Refresh.Text = Lang.GetString("Form_Button_Refresh")
        btn_UpLoad.Text = Lang.GetString("Form_Button_Upload")
        btn_MoreAction.Text = Lang.GetString("Form_Button_MoreAction")
        btn_DeleteFromTerminal.Text = Lang.GetString("Form_FunctionKey_Button_DeleteSelectedFKeysFromTerminal")

        ' Only the ID header is a literal; the other headers come from the language resources.
        FKeyID.HeaderText = "ID"
        FKeyName.HeaderText = Lang.GetString("Form_FunctionKey_FKey")
        FKeyDescription.HeaderText = Lang.GetString("Form_FunctionKey_FKeyDefinition")

    End Sub

    Public Sub SetRight(ByVal Smc As Pub.LorrilorAccession) Implements Pub.IForm.SetRight
        ' Without read rights the whole form is disabled, and the other checks are skipped.
        If Not Smc.Read Then
            Me.Enabled = False
        Else
            ' Write rights gate the buttons that change the database.
            If Not Smc.WriteDatabase Then
                btn_Add.Enabled = False
                btn_Modify.Enabled = False
                btn_Delete.Enabled = False
            End If
            ' Terminal rights gate Upload and the more-action button.
            If Not Smc.OperateTerminal Then
                btn_UpLoad.Enabled = False
                btn_MoreAction.Enabled = False
            End If
            If Not Smc.Print Then

            End If
            If Not Smc.Export Then

            End If
        End If
    End Sub
End Class
