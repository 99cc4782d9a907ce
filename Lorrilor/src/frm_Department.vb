' Shows the department hierarchy as a tree and lets the user add, rename and delete departments.
' Each department is stored as one row whose Department text is a backslash-separated path of
' names, such as "Sales\East". LoadData rebuilds the whole tree from those rows under a single
' root node. Every edit handler works out a full path from the selected node, passes it to
' DBStore, and then calls LoadData again rather than changing the tree in place. SetRight and
' SetLang come from the IForm interface and set permissions and captions.
Imports Pub
Public Class frm_Department
    Implements Pub.IForm
    Public Sub New()
        InitializeComponent()

        ' InitializeComponent has to run first so that ToolStrip1 and TreeView1 exist before they
        ' are styled and captioned.
        Formator.SetToolbar(Me.ToolStrip1)

        Formator.SetCommonBackColor(Me.TreeView1)
        SetLang()
    End Sub

    Private Sub frm_Department_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TreeView1.Dock = DockStyle.Fill
        LoadData()
    End Sub

    ''' <summary>
    ''' Builds the tree in two passes over one table. The first pass adds the rows that have no
    ''' backslash as children of the root and removes them from the table. The second pass hangs
    ''' each remaining path beneath its first-level node.
    ''' </summary>
    Public Sub LoadData()
        TreeView1.Nodes.Clear()

        ' The root stands for all departments and has no department behind it. Its Name "Top" is
        ' how btn_Add finds it.
        Dim NewNode As New TreeNode
        With NewNode
            .Text = Lang.GetString("Form_Department_Label_AllDepartment")
            .Name = "Top"
        End With
        TreeView1.Nodes.Add(NewNode)

        MyFunc.SetStatusBarOfMainForm(String.Empty, frmMain.StatusItemType.MainInfoOfLoading)
        ' Pumps pending messages so the loading status is drawn before the query blocks the UI
        ' thread. This also means a second click can be handled while the load runs.
        Application.DoEvents()

        Try
            Dim dtb As DataTable = DBStore.LoadDepartment(String.Empty)
            Using dtb
                ' Walks backwards because RemoveAt shifts the rows after the removed index. Going
                ' forward would skip the row after each removal.
                For i As Integer = dtb.Rows.Count - 1 To 0 Step -1
                    Dim dr As DataRow = dtb.Rows(i)
                    Dim dpt As String = dr("Department")
                    '只要一级部门
                    If dpt.IndexOf("\") >= 0 Then Continue For
                    NewNode = New TreeNode
                    With NewNode
                        .Text = dpt
                        ' Node Name holds the row's DepartmentID, while Text holds only the last
                        ' name in the path.
                        .Name = dr("DepartmentID")
                    End With
                    TreeView1.Nodes(0).Nodes.Add(NewNode)
                    dtb.Rows.RemoveAt(i)
                Next

                Dim ParentNode As TreeNode = Nothing
                For i As Integer = dtb.Rows.Count - 1 To 0 Step -1
                    Dim dr As DataRow = dtb.Rows(i)
                    If dr("Department") Is DBNull.Value Then Continue For
                    Dim departmentstring As String = dr("Department")
                    If String.IsNullOrEmpty(departmentstring) Then Continue For
                    Dim departments() As String = departmentstring.Split("\")

                    ' A path whose first segment has no matching top-level row is skipped
                    ' entirely, so its subtree is not shown.
                    Dim FirstLevelNode As String = departments(0)
                    ParentNode = Nothing
                    For Each NewNode In TreeView1.Nodes(0).Nodes
                        If NewNode.Text = FirstLevelNode Then
                            ParentNode = NewNode
                            Exit For
                        End If
                    Next
                    If IsNothing(ParentNode) Then Continue For

                    ' Descends one segment at a time. For "Sales\East\North", it looks for East
                    ' under Sales and then for North under East, reusing any nodes that already
                    ' exist.
                    For index As Integer = 1 To departments.Length - 1
                        Dim str As String = departments(index)
                        Dim bln As Boolean = False
                        For Each NewNode In ParentNode.Nodes
                            If NewNode.Text = str Then
                                bln = True
                                ParentNode = NewNode
                                Exit For
                            End If
                        Next
                        If Not bln Then
                            NewNode = New TreeNode
                            With NewNode
                                .Text = str
                                ' A node created here for an intermediate segment gets the
                                ' DepartmentID of the row being processed, not the ID of a row for
                                ' that shorter path.
                                .Name = dr("DepartmentID")
                            End With
                            ParentNode.Nodes.Add(NewNode)

                            ' The node just added is the only child with this text, so this search
                            ' moves ParentNode onto it before the next segment is placed.
                            If index < departments.Length - 1 Then
                                For Each TempNode As TreeNode In ParentNode.Nodes
                                    If TempNode.Text = str Then
                                        ParentNode = TempNode
                                        Exit For
                                    End If
                                Next
                            End If
                        End If
                    Next
                Next
            End Using

            TreeView1.ExpandAll()
        Catch ex As Exception
            ' Any database or cast failure is reported here. The status bar below is still reset
            ' to ready.
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        MyFunc.SetStatusBarOfMainForm(String.Empty, frmMain.StatusItemType.MainInfoOfReady)
    End Sub

    Private Sub btn_Add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Add.Click
        Dim frm As New InputBox(String.Empty, Me.Text)
        frm.Description = Lang.GetString("Form_Department_Label_InputDepartmentName")
        If frm.ShowDialog = DialogResult.OK Then
            Dim result As String = frm.Value.Trim
            If String.IsNullOrEmpty(result) Then Exit Sub
            If Not VerifyInputValue(result) Then Exit Sub

            ' Checks only top-level siblings. If the name already exists, that node is selected
            ' and nothing is written.
            For Each NewNode As TreeNode In TreeView1.Nodes("Top").Nodes
                If NewNode.Text = result Then
                    TreeView1.SelectedNode = NewNode
                    Exit Sub
                End If
            Next

            DBStore.AddDepartment(result)
            LoadData()
        End If
    End Sub

    Private Sub btn_AddChild_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_AddChild.Click
        If Not VerifySelectedNode() Then Exit Sub
        Dim frm As New InputBox(String.Empty, Me.Text)
        frm.Description = Lang.GetString("Form_Department_Label_InputDepartmentName")
        If frm.ShowDialog = DialogResult.OK Then
            Dim result As String = frm.Value.Trim
            If String.IsNullOrEmpty(result) Then Exit Sub
            If Not VerifyInputValue(result) Then Exit Sub

            For Each NewNode As TreeNode In TreeView1.SelectedNode.Nodes
                If NewNode.Text = result Then
                    TreeView1.SelectedNode = NewNode
                    Exit Sub
                End If
            Next

            ' Prefixes the selected node's full path. Adding "North" under East, which sits under
            ' Sales, stores "Sales\East\North".
            result = GetSelectedDepartmentString() & "\" & result

            DBStore.AddDepartment(result)
            LoadData()
        End If
    End Sub

    ''' <summary>
    ''' Builds the selected node's path by walking up its parents and stopping at the root, which is
    ''' excluded. The root itself or no selection gives an empty string. The 10000 bound caps the
    ''' walk.
    ''' </summary>
    Public Function GetSelectedDepartmentString() As String
        If IsNothing(TreeView1.SelectedNode) Then Return String.Empty
        Dim departmentlevel As Integer = TreeView1.SelectedNode.Level
        If departmentlevel = 0 Then Return String.Empty

        Dim node As TreeNode = TreeView1.SelectedNode
        Dim departments As String = node.Text
        For index As Integer = 1 To 10000
            Dim upnode As TreeNode = node.Parent
            If upnode.Level = 0 Then Exit For
            departments = upnode.Text & "\" & departments
            node = upnode
        Next
        Return departments
    End Function

    ''' <summary>
    ''' Gives the path of the selected node's parent. Level 1 returns empty because its parent is
    ''' the root, which has no path.
    ''' </summary>
    Public Function GetSelectedParentDepartmentString() As String
        If IsNothing(TreeView1.SelectedNode) Then Return String.Empty
        Select Case TreeView1.SelectedNode.Level
            Case 0, 1
                Return String.Empty
            Case Else
                Dim node As TreeNode = TreeView1.SelectedNode.Parent
                Dim departments As String = node.Text
                For index As Integer = 1 To 10000
                    Dim upnode As TreeNode = node.Parent
                    If upnode.Level = 0 Then Exit For
                    departments = upnode.Text & "\" & departments
                    node = upnode
                Next
                Return departments
        End Select
    End Function

    Private Sub btn_Modify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Modify.Click
        If Not VerifySelectedNode() Then Exit Sub
        Dim frm As New InputBox(TreeView1.SelectedNode.Text, Me.Text)
        frm.Description = Lang.GetString("Form_Department_Label_NewDepartmentName")
        If frm.ShowDialog = DialogResult.OK Then
            Dim newName As String = frm.Value.Trim
            If String.IsNullOrEmpty(newName) Then Exit Sub
            If Not VerifyInputValue(newName) Then Exit Sub
            ' An unchanged name is a no-op, and a name already used by a sibling just selects that
            ' sibling.
            If newName = TreeView1.SelectedNode.Text Then Exit Sub

            For Each NewNode As TreeNode In TreeView1.SelectedNode.Parent.Nodes
                If NewNode.Text = newName Then
                    TreeView1.SelectedNode = NewNode
                    Exit Sub
                End If
            Next

            Dim parentString As String = GetSelectedParentDepartmentString()
            If Not String.IsNullOrEmpty(parentString) Then newName = parentString & "\" & newName

            ' UpdateDepartment receives full paths on both sides. Renaming East under Sales to
            ' West sends "Sales\East" and "Sales\West".
            Dim oldName As String = GetSelectedDepartmentString()

            DBStore.UpdateDepartment(oldName, newName)
            LoadData()
        End If
    End Sub

    Private Sub btn_Delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Delete.Click
        If TreeView1.SelectedNode Is Nothing Then
            MyBox.Show(Lang.GetString("Message_Department_SelectOneFirst"), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        ' Selecting the root means clearing every department, so it gets its own confirmation and
        ' calls ClearDepartment instead of a path delete.
        If TreeView1.SelectedNode.Level = 0 Then
            If MyBox.Show(Lang.GetString("Message_DeleteAll_Confirm"), Me.Text, _
            MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                Exit Sub
            End If
            DBStore.ClearDepartment()
        Else
            If MyBox.Show(Lang.GetString("Form_Department_Message_Delete_Confirm"), _
            Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                Exit Sub
            End If
            Dim departmentString As String = GetSelectedDepartmentString()
            DBStore.DeleteDepartment(departmentString)
        End If
        LoadData()
    End Sub

    Private Sub btn_Refresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Refresh.Click
        ' Disabled while loading because the DoEvents call inside LoadData could otherwise let a
        ' second click start a nested reload.
        btn_Refresh.Enabled = False
        LoadData()
        btn_Refresh.Enabled = True
    End Sub

    ''' <summary>
    ''' The root is refused as well as no selection, because it has no path to edit or add under.
    ''' The user is told to pick a department either way.
    ''' </summary>
    Public Function VerifySelectedNode() As Boolean
        Dim result As Boolean = False
        If TreeView1.SelectedNode Is Nothing Then
            result = False
        ElseIf TreeView1.SelectedNode.Level = 0 Then
            result = False
        Else
            result = True
        End If
        If Not result Then
            MyBox.Show(Lang.GetString("Message_Department_SelectOneFirst"), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        Return result
    End Function

    Public Function VerifyInputValue(ByVal str As String) As Boolean
        ' Backslash is the level separator in stored paths. A name containing it would be split
        ' into extra levels when the tree is rebuilt.
        If str.IndexOf("\") <> -1 Then
            MyBox.Show(Lang.GetString("Message_Department_InvalidCharIncluded"), _
            Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Called from the constructor, and available again through IForm, to reapply captions after a
    ''' language change.
    ''' </summary>
    Public Sub SetLang() Implements Pub.IForm.SetLang
        Me.Text = Lang.GetString("Form_Department_Title")
        btn_Add.Text = Lang.GetString("Form_Button_Add")
        btn_AddChild.Text = Lang.GetString("Form_Department_Button_AddChild")
        btn_Modify.Text = Lang.GetString("Form_Button_Modify")
        btn_Delete.Text = Lang.GetString("Form_Button_Delete")
        btn_Refresh.Text = Lang.GetString("Form_Button_Refresh")
    End Sub

    Public Sub SetRight(ByVal Smc As Pub.LorrilorAccession) Implements Pub.IForm.SetRight
        ' Without read rights the whole form is disabled. Without write rights, only the editing
        ' buttons are disabled and Refresh still works.
        If Not Smc.Read Then
            Me.Enabled = False
            Exit Sub
        End If
        If Not Smc.WriteDatabase Then
            btn_Add.Enabled = False
            btn_AddChild.Enabled = False
            btn_Delete.Enabled = False
            btn_Modify.Enabled = False
        End If
    End Sub

End Class
