''' <summary>
''' Presents a dialog for picking people: a department tree on the left filters an "available" grid,
''' and arrow buttons move rows between that grid and a "selected" grid. Construction fills captions
''' and the search combo, and Load builds the tree. Selecting the first department in the tree
''' raises AfterSelect, which builds a where clause and calls LoadPerson. LoadPerson fills the
''' available grid and, the first time only, creates the selected table with the same columns. After
''' OK the caller reads the chosen people through EmployeeIDList, NameList, ValueDictionary or
''' SelectedDatagridview.
''' </summary>
Public Class frmChoosePerson
    ''' <summary>
    ''' 已選人員列表
    ''' </summary>
    Private TblSel As DataTable = Nothing

    ''' <summary>
    ''' Extra filter text appended as-is after the department where clause in TreeView1_AfterSelect,
    ''' so it must be valid SQL that continues a where clause; btnFind does not use it.
    ''' </summary>
    Public FindStr As String = String.Empty
    ''' <summary>
    ''' Prefixes for the count labels that the DataBindingComplete handlers refresh.
    ''' </summary>
    Private strAvailable As String = Pub.Lang.GetString("Form_Label_Available") + ":"
    Private strSeleted As String = Pub.Lang.GetString("Form_Label_Selected") + ":"

    Sub New()

        ' 此為設計工具所需的呼叫。
        InitializeComponent()

        ' 在 InitializeComponent() 呼叫之後加入任何初始設定。
        Formator.FormatForm(Me)
        ' Only designer columns are shown, which SetLang and the move buttons address by name
        ' (UserID/EmployeeID/CardNo/UserName/Department and UID/EID/CNo/UName/Dep).
        dgvAva.AutoGenerateColumns = False
        dgvSel.AutoGenerateColumns = False
        SetLang()
        ini()
    End Sub


    Private Sub frmChoosePerson_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

    End Sub

    Private Sub frmChoosePerson_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadData()
    End Sub

    ''' <summary>
    ''' The order of these items must match the SelectedIndex cases in btnFind_Click: 0 is an exact
    ''' numeric UserID match, 1 to 4 are prefix matches.
    ''' </summary>
    Sub ini()
        With Me.cmbItem
            .Items.Clear()
            With .Items
                .Add(Pub.Lang.GetString("Form_Person_UserID"))
                .Add(Pub.Lang.GetString("Form_Person_EmployeeID"))
                .Add(Pub.Lang.GetString("Form_Person_CardNo"))
                .Add(Pub.Lang.GetString("Form_Person_Name"))
                .Add(Pub.Lang.GetString("Form_Person_Department"))
            End With
            .SelectedIndex = 0
        End With
    End Sub


    ''' <summary>
    ''' Builds a two-level tree under a "Top" node: level 1 holds each distinct Department name, and
    ''' level 2 holds each non-empty DepChild of rows with that name.
    ''' </summary>
    Public Sub LoadData()
        Me.TreeView1.Nodes.Clear()
        Me.TreeView1.Nodes.Add("Top", Pub.Lang.GetString("Form_Department_Label_AllDepartment"))

        ' DoEvents lets the status text paint before the blocking department query runs.
        SetStatusBarOfMainForm("", frmMain.StatusItemType.MainInfoOfLoading)
        System.Windows.Forms.Application.DoEvents()
        Try
            Using Tbl As DataTable = DBStore.LoadDepartment("")

                ' Keyed by DepartmentID, but a name already present is skipped, so only the first
                ' ID seen for each name is kept; for example, rows (1,Sales,"") and (2,Sales,East)
                ' give one Sales node keyed "1".
                Dim TreeViewChild As New Dictionary(Of Integer, String)
                If Not IsNothing(Tbl) Then
                    For Each row As DataRow In Tbl.Rows
                        If Not TreeViewChild.ContainsValue(row.Item("Department")) Then
                            TreeViewChild.Add(row.Item("DepartmentID"), row.Item("Department"))
                        End If
                    Next
                    For Each kvp As KeyValuePair(Of Integer, String) In TreeViewChild
                        Me.TreeView1.Nodes("Top").Nodes.Add(kvp.Key, kvp.Value)
                    Next
                    ' A second pass hangs sub-departments under the matching name, so the example
                    ' above gains a child "East" keyed "2"; rows whose DepChild is empty are
                    ' skipped.
                    For Each childtreenode As TreeNode In Me.TreeView1.Nodes("Top").Nodes
                        For Each row As DataRow In Tbl.Rows
                            If String.IsNullOrEmpty(row("DepChild")) Then Continue For
                            If row("Department") = childtreenode.Text Then childtreenode.Nodes.Add(CType(row("DepartmentID"), String), CType(row("DepChild"), String))
                        Next row
                    Next childtreenode

                End If
            End Using

            Me.TreeView1.Nodes.Item(0).Expand()

            ' Setting SelectedNode raises AfterSelect, which loads the first department's people;
            ' with no departments nothing is selected and both grids stay unbound.
            If Me.TreeView1.Nodes.Item(0).Nodes.Count > 0 Then Me.TreeView1.SelectedNode = Me.TreeView1.Nodes.Item(0).Nodes.Item(0)
        Catch ex As Exception
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        ' Runs after the catch as well, so the status bar is reset even when loading fails.
        SetStatusBarOfMainForm("", frmMain.StatusItemType.MainInfoOfReady)
    End Sub

    Private Sub SetLang()
        Me.Text = Pub.Lang.GetString("Form_Button_Select")
        Me.btnCancel.Text = Pub.Lang.GetString("Form_Button_Cancel")
        Me.btnOK.Text = Pub.Lang.GetString("Form_Button_OK")
        Me.btnFind.Text = Pub.Lang.GetString("Form_Button_Find")
        Me.lblDep.Text = Pub.Lang.GetString("Form_Department_Title")
        With Me.dgvAva
            .Columns("UserID").HeaderText = Pub.Lang.GetString("Form_Person_UserID")
            .Columns("EmployeeID").HeaderText = Pub.Lang.GetString("Form_Person_EmployeeID")
            .Columns("CardNo").HeaderText = Pub.Lang.GetString("Form_Person_CardNo")
            .Columns("UserName").HeaderText = Pub.Lang.GetString("Form_Person_Name")
            .Columns("Department").HeaderText = Pub.Lang.GetString("Form_Person_Department")
        End With
        With Me.dgvSel
            .Columns("UID").HeaderText = Pub.Lang.GetString("Form_Person_UserID")
            .Columns("EID").HeaderText = Pub.Lang.GetString("Form_Person_EmployeeID")
            .Columns("CNo").HeaderText = Pub.Lang.GetString("Form_Person_CardNo")
            .Columns("UName").HeaderText = Pub.Lang.GetString("Form_Person_Name")
            .Columns("Dep").HeaderText = Pub.Lang.GetString("Form_Person_Department")
        End With
    End Sub

    ''' <summary>
    ''' The grid is unbound first, so a node deeper than level 2 leaves it empty.
    ''' </summary>
    Private Sub TreeView1_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect
        Me.dgvAva.DataSource = Nothing
        If Me.TreeView1.SelectedNode Is Nothing Then
            Exit Sub
        End If
        Dim n As TreeNode = Me.TreeView1.SelectedNode
        Dim Str As String = String.Empty
        ' The root matches everyone; level 1 filters by name, and level 2 joins parent and child
        ' with a backslash, e.g. "Sales\East". Because the match is a prefix LIKE, selecting Sales
        ' also lists people whose Department is Sales\East.
        Select Case n.Level
            Case 0 'Top
            Case 1
                Str = n.Text.Trim
            Case 2
                Str = n.Parent.Text.Trim + "\" + n.Text.Trim
            Case Else
                Exit Sub
        End Select
        If Not String.IsNullOrEmpty(Str) Then
            Str = " where Department like N'" & Str.Replace("'", "''") & "%'"
            If Not String.IsNullOrEmpty(Me.FindStr) Then Str = Str & FindStr
        Else
            ' "1=1" gives FindStr a where clause to follow when no department filter applies.
            Str = " where 1=1 " & Me.FindStr
        End If

        Call LoadPerson(Str)
    End Sub


    ''' <summary>
    ''' An empty F loads all people; otherwise F must be a complete clause that starts with "
    ''' where".
    ''' </summary>
    Private Sub LoadPerson(ByVal F As String)
        Try
            Dim Tbl As DataTable
            If String.IsNullOrEmpty(F) Then
                Tbl = Pub.DBCommon.GetDatatable("select UserID,EmployeeID,CardNo,Name,Department from Person")
            Else
                Tbl = Pub.DBCommon.GetDatatable("select UserID,EmployeeID,CardNo,Name,Department from Person " & F)
            End If
            '// load 已選人員
            If IsNothing(Me.TblSel) Then
                ' Clone copies only the columns, not the rows, so the selected table starts empty
                ' with the same five fields.
                Me.TblSel = Tbl.Clone
                Me.dgvSel.DataSource = Me.TblSel
            End If
            Me.dgvAva.DataSource = Tbl
        Catch ex As Exception
            Pub.Message.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Searches the whole table by the chosen field and ignores the tree selection; single quotes
    ''' are doubled before being placed in the literal.
    ''' </summary>
    Private Sub btnFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFind.Click
        If Not Pub.Verify.IsNotEmptyInTextBox(Me.txtValue) Then Exit Sub


        Dim str As String = Me.txtValue.Text.Trim.Replace("'", "''")
        Dim Findstr As String = String.Empty
        Select Case Me.cmbItem.SelectedIndex
            Case 0 '人員編號
                Dim uid As Long
                ' Non-numeric input for UserID exits without a message, and the grid is left as it
                ' was.
                If Not Long.TryParse(str, uid) Then Exit Sub
                Findstr = " where UserID=" & uid.ToString
            Case 1 '員工號
                Findstr = " where EmployeeID like N'" & str & "%'"
            Case 2 '卡號
                Findstr = " where CardNo like N'" & str & "%'"
            Case 3 '姓名
                Findstr = " where Name like N'" & str & "%'"
            Case 4 '部門
                Findstr = " where Department like N'" & str & "%'"
            Case Else
                Exit Sub
        End Select
        LoadPerson(Findstr)

    End Sub

    ''' <summary>
    ''' Moves the highlighted rows to the selected table, matching on EmployeeID as text; a row
    ''' already selected is only removed from the available grid, so nothing is added twice.
    ''' </summary>
    Private Sub btnRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRight.Click
        If Me.dgvAva.SelectedRows.Count = 0 Then Exit Sub
        Dim dr As System.Windows.Forms.DataGridViewRow
        For Each dr In Me.dgvAva.SelectedRows
            Dim Flag As Boolean
            With dr

                Flag = False
                Dim ID As String = CStr(.Cells.Item("EmployeeID").Value)
                For Each row As DataRow In Me.TblSel.Rows
                    If row.Item("EmployeeID") = ID Then
                        Flag = True
                        Exit For
                    End If
                Next row

                If Flag = True Then
                    Me.dgvAva.Rows.Remove(dr)
                Else
                    Dim row As DataRow = Me.TblSel.NewRow
                    row("UserID") = .Cells.Item("UserID").Value
                    row("EmployeeID") = .Cells.Item("EmployeeID").Value
                    row("CardNo") = .Cells.Item("CardNo").Value
                    ' The available grid's column is UserName, but the table field is Name.
                    row("Name") = .Cells.Item("UserName").Value
                    row("Department") = .Cells.Item("Department").Value
                    Me.TblSel.Rows.Add(row)
                    Me.dgvAva.Rows.Remove(dr)
                End If
            End With
        Next dr
    End Sub

    ''' <summary>
    ''' Copies every available row not already selected, then clears the bound table once after the
    ''' loop instead of removing rows during it.
    ''' </summary>
    Private Sub btnRightAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRightAll.Click
        If Me.dgvAva.Rows.Count = 0 Then Exit Sub
        Dim dr As System.Windows.Forms.DataGridViewRow
        For Each dr In Me.dgvAva.Rows
            Dim Flag As Boolean
            With dr

                Flag = False
                Dim ID As String = CStr(.Cells.Item("EmployeeID").Value)
                For Each row As DataRow In Me.TblSel.Rows
                    If row.Item("EmployeeID") = ID Then
                        Flag = True
                        Exit For
                    End If
                Next row

                If Flag = True Then
                Else
                    Dim row As DataRow = Me.TblSel.NewRow
                    row("UserID") = .Cells.Item("UserID").Value
                    row("EmployeeID") = ID
                    row("CardNo") = .Cells.Item("CardNo").Value
                    row("Name") = .Cells.Item("UserName").Value
                    row("Department") = .Cells.Item("Department").Value
                    Me.TblSel.Rows.Add(row)
                End If
            End With
        Next dr
        ' DataSource is late-bound here; it is the DataTable set in LoadPerson.
        Me.dgvAva.DataSource.Rows.CLear()
    End Sub

    ''' <summary>
    ''' Reverse of btnRight: returns highlighted selected rows to the available table unless a row
    ''' with the same EmployeeID is already listed there, then drops them from the selection.
    ''' </summary>
    Private Sub btnLeft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLeft.Click
        If Me.dgvSel.SelectedRows.Count = 0 Then Exit Sub
        For Each dr As DataGridViewRow In Me.dgvSel.SelectedRows
            With dr

                Dim Flag As Boolean
                Flag = False
                Dim ID As String = CStr(.Cells.Item("EID").Value)
                For i As Integer = 0 To Me.dgvAva.Rows.Count - 1
                    If Me.dgvAva.Rows(i).Cells("EmployeeID").Value = ID Then
                        Flag = True
                        Exit For
                    End If
                Next i

                If Flag = True Then
                    Me.dgvSel.Rows.Remove(dr)
                Else
                    Dim row As DataRow = Me.dgvAva.DataSource.NewRow
                    row("UserID") = .Cells.Item("UID").Value
                    row("EmployeeID") = ID
                    row("CardNo") = .Cells.Item("CNo").Value
                    row("Name") = .Cells.Item("UName").Value
                    row("Department") = .Cells.Item("Dep").Value
                    Me.dgvAva.DataSource.Rows.Add(row)
                    Me.dgvSel.Rows.Remove(dr)
                End If
            End With
        Next dr

    End Sub

    ''' <summary>
    ''' Returns every selected person missing from the available list, then empties TblSel in one
    ''' step.
    ''' </summary>
    Private Sub btnLeftAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLeftAll.Click
        If Me.dgvSel.Rows.Count = 0 Then Exit Sub
        For Each dr As DataGridViewRow In Me.dgvSel.Rows
            With dr

                Dim Flag As Boolean = False
                Dim ID As String = CStr(.Cells.Item("EID").Value)
                For i As Integer = 0 To Me.dgvAva.Rows.Count - 1
                    If Me.dgvAva.Rows(i).Cells("EmployeeID").Value = ID Then
                        Flag = True
                        Exit For
                    End If
                Next i

                If Flag = True Then
                Else
                    Dim row As DataRow = Me.dgvAva.DataSource.NewRow
                    row("UserID") = .Cells.Item("UID").Value
                    row("EmployeeID") = ID
                    row("CardNo") = .Cells.Item("CNo").Value
                    row("Name") = .Cells.Item("UName").Value
                    row("Department") = .Cells.Item("Dep").Value
                    Me.dgvAva.DataSource.Rows.Add(row)
                End If
            End With
        Next dr
        Me.TblSel.Rows.Clear()

    End Sub

    ''' <summary>
    ''' Keeps the count labels current whenever the grid's binding finishes, including after rows
    ''' move.
    ''' </summary>
    Private Sub dgvAva_DataBindingComplete(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles dgvAva.DataBindingComplete
        Me.lblAva.Text = strAvailable & Me.dgvAva.Rows.Count.ToString
    End Sub

    Private Sub dgvSel_DataBindingComplete(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles dgvSel.DataBindingComplete
        Me.lblSel.Text = strSeleted & Me.dgvSel.Rows.Count.ToString
    End Sub

    ''' <summary>
    ''' Reads EIDs in the selected grid's row order.
    ''' </summary>
    Public Function EmployeeIDList() As List(Of String)
        Dim lstReturn As New List(Of String)
        For i As Integer = 0 To Me.dgvSel.Rows.Count - 1
            lstReturn.Add(CStr(Me.dgvSel.Rows.Item(i).Cells.Item("EID").Value))
        Next i
        Return lstReturn
    End Function

    ReadOnly Property SelectedDatagridview() As DataGridView
        Get
            Return Me.dgvSel
        End Get
    End Property

    Public Function NameList() As List(Of String)
        Dim lstReturn As New List(Of String)
        For i As Integer = 0 To Me.dgvSel.Rows.Count - 1
            lstReturn.Add(CStr(Me.dgvSel.Rows.Item(i).Cells.Item("UName").Value))
        Next i
        Return lstReturn
    End Function
    ''' <summary>
    ''' Maps EID to name; Dictionary.Add throws if two selected rows share an EID, which the move
    ''' buttons avoid by checking EmployeeID before adding.
    ''' </summary>
    Public Function ValueDictionary() As Dictionary(Of String, String)
        Dim dctReturn As New Dictionary(Of String, String)
        For i As Integer = 0 To Me.dgvSel.Rows.Count - 1
            dctReturn.Add(Me.dgvSel.Rows.Item(i).Cells.Item("EID").Value, Me.dgvSel.Rows.Item(i).Cells.Item("UName").Value)
        Next i
        Return dctReturn
    End Function

    ''' <summary>
    ''' An empty selection closes with Cancel, so callers checking for OK never get an empty list.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If Me.dgvSel.RowCount <= 0 Then
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Else
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
        Me.Close()

    End Sub

End Class
