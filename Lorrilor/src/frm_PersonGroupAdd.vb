' A dialog that creates or edits a person group from a name, a note, a set of terminals and a set
' of people. The constructor fills the available-terminal combo box, and Load then binds the
' person grid. In edit mode Load also moves the group's terminals from the combo box into the list
' box. Terminals move between the two lists as "[id]name" strings, and people arrive from
' frmChoosePerson into UserTbl. OK turns the list and the grid into a PersonGroup and saves it.
' IsAdd and GroupID must be set before the form is shown, because Load reads them.
Imports System.Windows.Forms
Imports Lorrilor.DBData.Machine
Imports Pub
Imports System.Collections.Generic
Imports System.Data

Public Class frm_PersonGroupAdd

    Public IsAdd As Boolean = True
    Public GroupID As Integer = 0

    ''' <summary>
    ''' Holds the grid's rows. It stays Nothing until Load runs, and both import and save depend on
    ''' it through the grid binding.
    ''' </summary>
    Private UserTbl As DataTable = Nothing
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        DataGridView1.AutoGenerateColumns = False

        Formator.SetCommonBackColor(Me)
       

        SetLang()
        ' LoadData runs before the caller can set IsAdd or GroupID, so the combo box starts with
        ' every terminal and Load later removes the ones already in the group.
        LoadData()

        
    End Sub

    Private Sub frm_PersonGroupAdd_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        If IsAdd Then
            Me.Text = Lang.GetString("Form_Button_Add")

            ' The always-false condition returns no rows but gives the same four columns, so
            ' imported people can be added to an empty table.
            UserTbl = DBCommon.GetDatatable("select Name,UserID,EmployeeID,Department from Person where 1=2")
            DataGridView1.DataSource = UserTbl
        Else
            Me.Text = Lang.GetString("Form_Button_Modify")

            Dim t As DataTable = DBStore.LoadPersonGroupTerminalByGroupID(GroupID)

            For Each row As DataRow In t.Rows
                
                ' This must build exactly the same text as LoadData, or the match against the
                ' combo box fails. For example, TerminalID 5 with Name Gate gives "[5]Gate".
                Dim st As String = "[" & row("TerminalID") & "]" & row("Name")

                ListBox1.Items.Add(st)

                For Each s As String In cmbAvailable.Items
                    If s = st Then
                        cmbAvailable.Items.Remove(s)
                        ' Leaving the loop right after Remove stops the For Each from enumerating
                        ' a collection that has just changed.
                        Exit For
                    End If
                Next
            Next
            If cmbAvailable.Items.Count > 0 Then
                cmbAvailable.SelectedIndex = 0
            End If


            UserTbl = DBCommon.GetDatatable("select Name,UserID,EmployeeID,Department from Person where PersonGroupID=" & GroupID)
            DataGridView1.DataSource = UserTbl


        End If

    End Sub
    Sub LoadData()

        Dim table As DataTable = Terminal.Copy

        Dim st As String = Nothing
        For Each row As DataRow In table.Rows

            st = "[" & row("TerminalID") & "]" & row("Name")

            cmbAvailable.Items.Add(st)
        Next
        If cmbAvailable.Items.Count > 0 Then
            cmbAvailable.SelectedIndex = 0
        End If


    End Sub


    
    Private Sub btnAddTerminal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddTerminal.Click

        If cmbAvailable.SelectedItem Is Nothing Then
            cmbAvailable.Focus()

            Return
        End If
        ' The index is read before removal so the item that slides into this position can be
        ' selected next. Removing index 2 of 5 selects what was index 3.
        Dim i As Integer = cmbAvailable.SelectedIndex
        Dim st As String = cmbAvailable.SelectedItem.ToString

        ' A terminal that is already listed is only highlighted, so it is never added twice.
        For Each s As String In ListBox1.Items
            If st = s Then
                ListBox1.SelectedItem = st
                Return
            End If
        Next

        ListBox1.Items.Add(st)
        cmbAvailable.Items.RemoveAt(i)

        ' When the last item was removed, nothing comes after it, so nothing is selected.
        If cmbAvailable.Items.Count > i Then
            cmbAvailable.SelectedIndex = i
        End If


    End Sub

    Private Sub btnDeleteTerminal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteTerminal.Click
        If ListBox1.SelectedItem Is Nothing Then
            ListBox1.Focus()

            Return
        End If

        Dim index As Integer = ListBox1.SelectedIndex

        Dim st As String = ListBox1.SelectedItem.ToString()

        ListBox1.Items.RemoveAt(index)


        ' This uses the same rule as adding: the next item takes the freed position, and removing
        ' the last item leaves no selection.
        If ListBox1.Items.Count > index Then
            ListBox1.SelectedIndex = index
        End If


        ' A terminal goes back into the combo box only if it is not already there. It is appended
        ' at the end, not restored to its old position.
        For Each s As String In cmbAvailable.Items
            If s = st Then
                Return
            End If
        Next

        cmbAvailable.Items.Add(st)

    End Sub


    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If Not Verify.IsNotEmptyInTextBox(txtName) Then
            Return
        End If
        Try
            Dim pg As New DBData.PersonGroup


            pg.GroupName = txtName.Text.Trim()
            pg.Note = txtNote.Text.Trim()


            For Each st As String In ListBox1.Items
                ' The id is parsed back out of the "[id]name" text. For "[12]Door", IndexOf gives
                ' 3 and Substring(1, 2) gives "12", which is implicitly converted to an Integer.
                ' Text that is not numeric throws and ends up in the Catch below.
                Dim index As Integer = st.IndexOf("]")
                Dim id As Integer = st.Substring(1, index - 1)

                If Not pg.TidList.Contains(id) Then
                    pg.TidList.Add(id)
                End If
            Next

            ' Employee IDs are collected from the grid rows with duplicates skipped, so the group
            ' stores each person once.
            For i As Integer = 0 To DataGridView1.Rows.Count() - 1
                Dim st As String = DataGridView1.Rows(i).Cells("EmployeeID").Value

                If Not pg.EmpList.Contains(st) Then
                    pg.EmpList.Add(st)
                End If

            Next

            If IsAdd Then
                DBStore.AddPersonGroup(pg)
            Else
                pg.GroupID = GroupID
                DBStore.ModifyPersonGroup(pg)
            End If

            ' The form closes with OK only after the store call succeeds. On an exception the
            ' message is shown and the dialog stays open for a correction.
            Me.DialogResult = DialogResult.OK

            Me.Close()

        Catch ex As Exception
            Pub.Message.Show(ex.Message)

        End Try
    End Sub


    Sub SetLang()

        Me.TabGeneral.Text = Lang.GetString("Form_Person_Item_General")
        Me.TabTerminal.Text = Lang.GetString("Form_Terminal_Title")
        TabPerson.Text = Lang.GetString("Form_Person_Title")

        btnOK.Text = Lang.GetString("Form_Button_OK")
        btnCancel.Text = Lang.GetString("Form_Button_Cancel")

        btnAddTerminal.Text = Lang.GetString("Form_Button_New")
        btnDeleteTerminal.Text = Lang.GetString("Form_Button_Remove")

        lblName.Text = Lang.GetString("Form_Group_GroupName")
        lblNote.Text = Lang.GetString("Form_Label_Note")


        btnImportPerson.Text = Lang.GetString("Form_Button_Import") & "..."
        btnRemovePerson.Text = Lang.GetString("Form_Button_Remove")

        With Me.DataGridView1
            .Columns("UserName").HeaderText = Lang.GetString("Form_Person_Name")
            .Columns("UserID").HeaderText = Lang.GetString("Form_Person_UserID")
            .Columns("EmployeeID").HeaderText = Lang.GetString("Form_Person_EmployeeID")
            .Columns("Department").HeaderText = Lang.GetString("Form_Person_Department")
        End With


        Me.lblAvailableTerminal.Text = Lang.GetString("Form_Terminal_AvailableTerminal")
        Me.lblSelectedTerminal.Text = Lang.GetString("Form_Terminal_SelectedTerminal")
    End Sub

    Private Sub btnImportPerson_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImportPerson.Click
        Using frm As New frmChoosePerson

            If frm.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                For Each row As DataGridViewRow In frm.SelectedDatagridview.Rows

                    Dim empid As String = row.Cells("EID").Value

                    Dim exist As Boolean = False

                    For Each r As DataRow In UserTbl.Rows
                        ' Reading a field of a row marked Deleted throws, so rows removed through
                        ' the grid are skipped here. Skipping them also lets a removed person be
                        ' imported again.
                        If r.RowState = DataRowState.Deleted Then
                            Continue For
                        End If
                        ' People are matched by employee ID, so someone already in the table is
                        ' not added a second time.
                        If r("EmployeeID") = empid Then
                            exist = True
                            Exit For
                        End If
                    Next

                    If exist Then
                        Continue For
                    End If

                    Dim newrow As DataRow = UserTbl.NewRow

                    With row
                        newrow("Name") = .Cells("UName").Value
                        newrow("UserID") = .Cells("UID").Value
                        newrow("EmployeeID") = empid
                        newrow("Department") = .Cells("Dep").Value
                    End With

                    UserTbl.Rows.Add(newrow)
                Next


            End If
        End Using

    End Sub

    Private Sub btnRemovePerson_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemovePerson.Click
        If DataGridView1.SelectedRows.Count = 0 Then
            Return
        End If
        ' The loop runs from the end so that each RemoveAt does not shift the rows that are still
        ' to be checked.
        For i As Integer = DataGridView1.Rows.Count - 1 To 0 Step -1

            If DataGridView1.Rows(i).Selected Then
                DataGridView1.Rows.RemoveAt(i)

            End If
        Next
    End Sub
End Class
