' Shows work titles as children of a single root node keyed "Top", rebuilt from DBStore.LoadTitle,
' and lets the user add, rename and delete them from the toolbar. Each child node keeps the
' TitleID in its Name and the title in its Text, and the edit handlers read the id back from Name
' with CInt. Every successful database write is followed by LoadData, so the tree always reflects
' a fresh load rather than being edited in place. SetRight turns editing off by permission, and a
' double-click on a title goes through the Modify button's handler.
Imports Pub

Public Class frm_Title
    Implements Pub.IForm

    Public Sub New()

        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        Formator.SetToolbar(ToolStrip1)
        Formator.SetCommonBackColor(TreeView1)
        ' Captions are applied in the constructor so the form and buttons are labelled before the
        ' first Load.
        SetLang()
    End Sub

    Private Sub frm_Title_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TreeView1.Dock = DockStyle.Fill
        LoadData()
    End Sub

    Public Sub LoadData()
        ' Clearing first means every reload drops the previous selection and expansion state.
        TreeView1.Nodes.Clear()
        TreeView1.Nodes.Add("Top", Lang.GetString("Form_WorkTitle_Label_AllWorkTitle"))

        MyFunc.SetStatusBarOfMainForm("", frmMain.StatusItemType.MainInfoOfLoading)
        ' DoEvents lets the loading message repaint before the database call blocks the UI thread.
        Application.DoEvents()

        Dim dr As DataRow
        Try
            Using ds As DataTable = DBStore.LoadTitle("")
                ' A Nothing result leaves only the root node in the tree.
                If IsNothing(ds) = False Then
                    For Each dr In ds.Rows
                        ' For a row with TitleID 7 the node key becomes "7", which the modify and
                        ' delete handlers turn back into 7.
                        TreeView1.Nodes("Top").Nodes.Add(CStr(dr("TitleID")), CStr(dr("Title")))
                    Next
                End If
            End Using
            TreeView1.ExpandAll()
        Catch ex As Exception
            ' The exception is not rethrown, so the status bar still returns to ready afterwards.
            MyBox.Show(ex.Message, Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        MyFunc.SetStatusBarOfMainForm("", frmMain.StatusItemType.MainInfoOfReady)
    End Sub

    Private Sub btn_Add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Add.Click
        Dim ib As New Pub.InputBox("", Text)
        ib.Description = Lang.GetString("Form_WorkTitle_Label_InputWorkTitleName")
        If ib.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Dim NewWorkTitleName As String = ib.Value.Trim
            If String.IsNullOrEmpty(NewWorkTitleName) Then Return
            ' If the trimmed input, e.g. " Clerk " becoming "Clerk", equals an existing title,
            ' that node is selected and nothing is added.
            For Each p As TreeNode In TreeView1.Nodes("Top").Nodes
                If p.Text = NewWorkTitleName Then
                    TreeView1.SelectedNode = p
                    Return
                End If
            Next
            DBStore.AddTitle(NewWorkTitleName, 0)
            LoadData()
        End If
    End Sub

    Private Sub btn_Modify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Modify.Click
        If VerifySelectedNode() = False Then Return

        Dim ib As New Pub.InputBox(TreeView1.SelectedNode.Text, Text)
        ib.Description = Lang.GetString("Form_WorkTitle_Label_NewWorkTitleName")
        If ib.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Try
                Dim NewWorkTitleName As String = ib.Value.Trim
                If String.IsNullOrEmpty(NewWorkTitleName) Then Return

                ' An unchanged name skips both the database write and the reload.
                If NewWorkTitleName <> TreeView1.SelectedNode.Text Then
                    ' The selected node is among its own siblings, but its text differs from the
                    ' new name here, so it cannot match itself.
                    For Each p As TreeNode In TreeView1.SelectedNode.Parent.Nodes
                        If p.Text = NewWorkTitleName Then
                            TreeView1.SelectedNode = p
                            Return
                        End If
                    Next
                    DBStore.UpdateTitle(CInt(TreeView1.SelectedNode.Name), NewWorkTitleName)
                    LoadData()
                End If
            Catch ex As Exception
                MyBox.Show(ex.Message, Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
    End Sub

    Private Sub btn_Delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Delete.Click
        If TreeView1.SelectedNode Is Nothing Then
            MyBox.Show(Lang.GetString("Message_WorkTitle_SelectOneFirst"), Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If
        ' Level 0 is the root, which stands for all titles; level 1 is a single title.
        Select Case TreeView1.SelectedNode.Level
            Case 0
                If MyBox.Show(Lang.GetString("Message_DeleteAll_Confirm"), Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then Return
                ' The root has no TitleID, so -1 is passed after the delete-all confirmation.
                DBStore.DeleteTitle(-1)
            Case 1
                If MyBox.Show(Lang.GetString("Form_WorkTitle_Message_Delete_Confirm"), Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then Return
                DBStore.DeleteTitle(CInt(TreeView1.SelectedNode.Name))
        End Select
        LoadData()
    End Sub

    Private Sub btn_Refresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Refresh.Click
        ' Disabling the button during the reload keeps repeated clicks from starting another load.
        btn_Refresh.Enabled = False
        LoadData()
        btn_Refresh.Enabled = True
    End Sub

    Private Sub TreeView1_NodeMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles TreeView1.NodeMouseDoubleClick
        If TreeView1.SelectedNode Is Nothing OrElse TreeView1.SelectedNode.Level = 0 Then Exit Sub
        ' Checking the button means a user without write permission cannot rename titles by
        ' double-clicking either.
        If btn_Modify.Enabled = False Then Exit Sub
        btn_Modify_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Returns True only when a title node, not the root, is selected; otherwise it shows the same
    ''' prompt as Delete and returns False.
    ''' </summary>
    Public Function VerifySelectedNode() As Boolean
        Dim SelectedNode As Boolean = False

        If TreeView1.SelectedNode Is Nothing Then
            SelectedNode = False
        ElseIf TreeView1.SelectedNode.Level = 0 Then
            SelectedNode = False
        Else
            SelectedNode = True
        End If

        If Not SelectedNode Then
            MyBox.Show(Lang.GetString("Message_WorkTitle_SelectOneFirst"), Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        Return SelectedNode
    End Function

    Public Sub SetLang() Implements Pub.IForm.SetLang
        Text = Lang.GetString("Form_WorkTitle_Title")
        btn_Add.Text = Lang.GetString("Form_Button_Add")
        btn_Modify.Text = Lang.GetString("Form_Button_Modify")
        btn_Delete.Text = Lang.GetString("Form_Button_Delete")
        btn_Refresh.Text = Lang.GetString("Form_Button_Refresh")
    End Sub

    ''' <summary>
    ''' Without Read the whole form is disabled; without WriteDatabase only Add, Modify and Delete
    ''' are disabled while Refresh stays usable. The remaining flags change nothing.
    ''' </summary>
    Public Sub SetRight(ByVal Smc As LorrilorAccession) Implements IForm.SetRight
        If Smc.Read = False Then
            Me.Enabled = False
            Return
        End If
        If Smc.WriteDatabase = False Then
            btn_Add.Enabled = False
            btn_Delete.Enabled = False
            btn_Modify.Enabled = False
        End If
        If Smc.OperateTerminal = False Then
        End If
        If Smc.Print = False Then
        End If
        If Smc.Export = False Then
        End If
    End Sub
End Class
