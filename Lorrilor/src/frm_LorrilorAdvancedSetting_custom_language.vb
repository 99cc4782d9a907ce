' Lets the user edit a language's translated strings in a grid of key/value pairs and save them as
' a custom language file. The constructor stores the language name and sets captions, and the Load
' event then fills the grid from a .resources file for that language's culture. OK and Apply both
' go through Save, which passes the grid to Lang.CreateLanguageFile. Import merges values from an
' Excel sheet by key into the grid's DataTable, Export writes the grid to Excel, and Find searches
' the value column.
Imports System.Resources
Imports System.IO
Imports Pub

Public Class frm_LorrilorAdvancedSetting_custom_language

    Public Sub New(ByVal strLang As String)

        InitializeComponent()
        txt_language.Text = strLang

        ' Turned off so the grid uses only its designed columns instead of adding new ones for the
        ' Key and Value columns of the bound DataTable.
        Me.DataGridView1.AutoGenerateColumns = False
        SetLang()


        Formator.FormatForm(Me)
    End Sub

#Region "Lang"

    Private Sub frm_tool_option_custom_language_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' With no language name there is nothing to load or save, so OK stays disabled and the
        ' grid stays empty.
        If txt_language.Text.Trim = "" Then
            btn_OK.Enabled = False
            Exit Sub
        End If
        FillGrid()

    End Sub

    Public Sub FillGrid()
        If txt_language.Text.Trim = "" Then
            Exit Sub
        End If
        ' An unknown language name yields an empty culture name, and the grid is then left
        ' unfilled.
        Dim strLang As String = Lang.GetCultureName(txt_language.Text.Trim)
        If strLang = "" Then
            Exit Sub
        End If

        ' Lets the form finish painting before the file is read.
        Application.DoEvents()

        Try
            ' For culture name "de-DE" this gives
            ' StartupPath\ResourceFile\Lorrilor.de-DE.resources.
            Dim resFileString As String = Application.StartupPath & "\ResourceFile\Lorrilor." & strLang & ".resources"
            ' If no file exists for this culture, the neutral Lorrilor.resources is loaded, so the
            ' grid starts from the default strings.
            If Not File.Exists(resFileString) Then
                resFileString = Application.StartupPath & "\ResourceFile\Lorrilor.resources"
            End If

            Dim rsxr As System.Resources.ResourceReader
            Dim dt As New DataTable
            dt.Columns.Add(New DataColumn("Key", GetType(String)))
            dt.Columns.Add(New DataColumn("Value", GetType(String)))

            rsxr = New ResourceReader(resFileString)
            Dim id As IDictionaryEnumerator = rsxr.GetEnumerator
            While (id.MoveNext())
                Dim dr As DataRow = dt.NewRow
                dr.Item("Key") = id.Key
                dr.Item("Value") = id.Value
                dt.Rows.Add(dr)
            End While
            id = Nothing
            rsxr.Close()
            rsxr = Nothing

            ' FillGrid's binding of a DataTable is what lets the Import handler cast DataSource
            ' back to DataTable and edit rows in place.
            Me.DataGridView1.DataSource = dt
            DataGridView1.Sort(DataGridView1.Columns(0), System.ComponentModel.ListSortDirection.Ascending)
            ' Keys are read-only so every row saved still matches a resource key; the key column
            ' takes the form's back color to look uneditable.
            Me.DataGridView1.Columns(0).ReadOnly = True
            Me.DataGridView1.Columns(0).DefaultCellStyle.BackColor = Me.BackColor


        Catch ex As Exception
            MyFunc.WriteLog("Option.Custom.Language.FillGrid", ex.Message)
            MyBox.Show(ex.Message, Me.Text)
        End Try

        '================================================================================
        ' End fill datagrid for custom
        '================================================================================
    End Sub

    Public Function Save() As Boolean
        Try
            ' The check is on the untrimmed text, so a name of only spaces passes here and is
            ' trimmed to empty on the next line.
            If String.IsNullOrEmpty(txt_language.Text) Then
                Return False
            End If
            Dim pubLang As String = Me.txt_language.Text.Trim

            Dim blnsaveResult As Boolean = Lang.CreateLanguageFile(Me.DataGridView1, pubLang)

            ' When CreateLanguageFile reports failure, the function falls through and returns the
            ' default False, so OK and Apply do nothing further.
            If blnsaveResult = True Then
                Return True
            End If

        Catch ex As Exception
            MyFunc.WriteLog("Option.Language.Save", ex.Message)
            MyBox.Show(ex.Message)
            Return False
        End Try


    End Function

#End Region


    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        If Me.Save() Then
            MyFunc.SetStatusBarOfMainForm("", frmMain.StatusItemType.MainInfoOfReady)
            Me.Close()
        End If
    End Sub

    Private Sub btn_Apply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Apply.Click
        ' Unlike OK, Apply keeps the form open and moves the selection back to the first row after
        ' a successful save.
        If Me.Save() Then
            If DataGridView1.Rows.Count > 0 Then
                For Each dgv As DataGridViewRow In DataGridView1.Rows
                    dgv.Selected = False
                Next
                DataGridView1.Rows(0).Selected = True
            End If
            MyFunc.SetStatusBarOfMainForm("", frmMain.StatusItemType.MainInfoOfReady)
        End If
    End Sub

    Public Sub SetLang()
        Me.lbl_Select_Language.Text = Lang.GetString("Form_Language_Label_SelectedLanguage")
        Me.lbl_Custom_Des.Text = Lang.GetString("Form_Language_Label_Des")
        Me.btn_OK.Text = Lang.GetString("Form_Button_OK")
        Me.btn_cancel.Text = Lang.GetString("Form_Button_Cancel")
        Me.btn_Apply.Text = Lang.GetString("Form_Button_Apply")

        Me.Text = Lang.GetString("Form_Language_Title")
        Me.LorrilorKeyColumn.HeaderText = Lang.GetString("Form_Language_Label_Key")
        Me.LorrilorValueColumn.HeaderText = Lang.GetString("Form_Language_Label_Value")
        ToolTip1.SetToolTip(btn_Export, Lang.GetString("Form_Button_Export"))
        ToolTip1.SetToolTip(btn_Import, Lang.GetString("Form_Button_Import"))
        ToolTip1.SetToolTip(pic_Find, Lang.GetString("Form_Button_Find"))

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim alLan As New ArrayList

        Try
            ' Reads the keys of lang\Resource.resources and lists every grid key that is not among
            ' them, one per line.
            Dim resFileString As String = Application.StartupPath & "\lang\Resource.resources"
            If Not File.Exists(resFileString) Then
                resFileString = Application.StartupPath & "\lang\Resource.resources"
            End If

            Dim rsxr As System.Resources.ResourceReader

            rsxr = New ResourceReader(resFileString)
            Dim id As IDictionaryEnumerator = rsxr.GetEnumerator
            While (id.MoveNext())
                alLan.Add(id.Key)
            End While
            id = Nothing
            rsxr.Close()
            rsxr = Nothing

            Dim strRemove As String = ""
            For Each dr As DataGridViewRow In DataGridView1.Rows
                Dim bFind As Boolean = False
                For Each str As String In alLan
                    ' Compares trimmed keys, so "Key " and "Key" count as the same entry.
                    If dr.Cells(0).Value.ToString.Trim = str.Trim Then
                        bFind = True
                        Exit For
                    End If
                Next
                If bFind = False Then
                    strRemove += dr.Cells(0).Value.ToString.Trim + vbCrLf
                End If
            Next
            MyBox.Show(strRemove)
        Catch ex As Exception
            MyFunc.WriteLog("Option.Custom.Language.FillGrid", ex.Message)
            MyBox.Show(ex.Message, "Load Language")
        End Try


    End Sub

    Private Sub btn_Find_Click(sender As System.Object, e As System.EventArgs) Handles pic_Find.Click
        If txt_value.Text.Trim = "" Then
            txt_value.Focus()
            Return
        End If

        Dim oSearch As New System.Text.StringBuilder
        Dim index As Integer = 0
        For iRow As Integer = 0 To DataGridView1.Rows.Count - 1
            ' The match is a case-sensitive substring test on the trimmed value.
            If DataGridView1.Rows(iRow).Cells(1).Value.ToString.Trim.IndexOf(txt_value.Text.Trim) <> -1 Then
                index = index + 1
                ' Each match moves the current cell, so after the loop the grid is left on the
                ' last matching row.
                DataGridView1.CurrentCell = DataGridView1.Rows(iRow).Cells(1)

                oSearch.Append(DataGridView1.Rows(iRow).Cells(0).Value.ToString + vbCrLf)

            End If
        Next
        ' With no match the search text is selected for retyping; with exactly one match the
        ' selected cell is the only feedback; two or more list the matching keys.
        If index = 0 Then
            txt_value.Focus()
            txt_value.SelectAll()
        ElseIf index > 1 Then
            MyBox.Show(oSearch.ToString, DataGridView1.Columns(0).HeaderText, _
                     MessageBoxButtons.OK, _
                     MessageBoxIcon.Information)
        End If
        Return
    End Sub

    Private Sub btn_Export_Click(sender As System.Object, e As System.EventArgs) Handles btn_Export.Click
        Export.ExportDGV(DataGridView1, Export.FileType.Excel)
    End Sub

    Private Sub btn_Import_Click(sender As System.Object, e As System.EventArgs) Handles btn_Import.Click

        Dim openFile As New OpenFileDialog
        ' Only .xls and .xlsx files can be picked, and cancelling the dialog leaves the grid
        ' unchanged.
        openFile.Filter = "Microsoft Excel(*.xls,*.xlsx)|*.xls;*.xlsx"
        Dim strFile As String = String.Empty
        If openFile.ShowDialog() = Windows.Forms.DialogResult.OK Then
            strFile = openFile.FileName
        Else
            Return
        End If
        Try
            Me.Cursor = Cursors.WaitCursor
            ' Buttons are disabled during the import so no second import or save can start
            ' mid-merge; Finally enables them again even if the import fails.
            For Each ctr As Windows.Forms.Control In Me.Controls
                If TypeOf ctr Is Button Then
                    ctr.Enabled = False
                End If
            Next
            Application.DoEvents()

            Dim dt As DataTable = Tools.GetDatatableFromExcel(strFile, False)
            ' Makes the sheet's first column its key so rows can be looked up with Rows.Find.
            ' Duplicate or empty keys make this throw, and the catch below reports it.
            dt.PrimaryKey = {dt.Columns(0)}

            Dim dtSrc As DataTable = DataGridView1.DataSource
            For Each dr As DataRow In dtSrc.Rows
                ' Only keys already in the grid are updated: for a grid row "Form_Button_OK", a
                ' sheet row with that key overwrites its value from the sheet's second column.
                ' Grid keys missing from the sheet keep their values, and sheet keys not in the
                ' grid are ignored.
                Dim find As DataRow = dt.Rows.Find(dr.Item("Key"))
                If Not IsNothing(find) Then
                    dr.Item("Value") = find.Item(1)
                End If
            Next


        Catch ex As Exception
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            For Each ctr As Windows.Forms.Control In Me.Controls
                If TypeOf ctr Is Button Then
                    ctr.Enabled = True
                End If
            Next
            Me.Cursor = Cursors.Default
        End Try
    End Sub
End Class
