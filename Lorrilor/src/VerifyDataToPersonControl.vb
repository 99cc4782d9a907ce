' Shows a mapping of outside columns to person fields in a grid and, when the verify button is
' clicked, loads the outside data through the DBStoreImportPerson instance and checks each mapped
' value by the kind of person field it feeds. The constructor must run ini first, because the
' click handler casts the grid's DataSource back to the DataTable that ini bound, which needs
' PersonFeildName and OutFeild columns. Results are written into a Note column on each mapping
' row.
Imports System.Windows.Forms
Imports Pub

Public Class VerifyDataToPersonControl

    ''' <summary>
    ''' Import helper passed to the constructor; used only to load the source rows during
    ''' verification.
    ''' </summary>
    Private cls As DBStoreImportPerson
    Public Sub New(ByVal T As DataTable, ByVal cls As DBStoreImportPerson)
        InitializeComponent()
        Me.cls = cls
        With Me.DataGridView1
            .Dock = DockStyle.Fill
            ' The grid columns are declared in the designer, so the bound table fills only those
            ' columns and adds none of its own.
            .AutoGenerateColumns = False
        End With
        SetLang()
        Formator.FormatDatagridview(DataGridView1)
        Formator.FormatButton(btn_Verify)
        ini(T)
    End Sub

    Sub ini(ByVal T As DataTable)
        Dim OutFieldNames As New List(Of String)
        Dim EmployeeID As String = String.Empty
        If Not IsNothing(T) Then
            ' Works on a copy so that adding the Note column leaves the caller's table unchanged;
            ' every row starts with the not-verified text from the column default.
            Dim dt As DataTable = T.Copy
            Dim col As New DataColumn
            col.ColumnName = "Note"
            col.DefaultValue = Lang.GetString("Form_ImportPerson_Tip_NotVerified")
            dt.Columns.Add(col)

            For Each row As DataRow In dt.Rows
                If row("PersonFeildName") = "EmployeeID" Then
                    EmployeeID = row("OutFeild")
                End If
                OutFieldNames.Add(row("OutFeild"))
            Next
            DataGridView1.DataSource = dt

        End If

    End Sub
    Private Sub btn_Verify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Verify.Click
        Me.Cursor = Cursors.WaitCursor
        btn_Verify.Enabled = False
        Application.DoEvents()
        Try
            Dim lsOutFieldNames As New List(Of String)
            Dim PersonFieldAndOutFieldKVs As New Dictionary(Of String, String)
            Dim EmployeeID As String = String.Empty

            Dim dt As DataTable = DirectCast(DataGridView1.DataSource, DataTable)
            ' Keying on PersonFeildName lets Rows.Find locate a mapping row by person field.
            ' Duplicate names make this line or the dictionary Add below throw, and the outer
            ' handler shows the message.
            dt.PrimaryKey = New DataColumn() {dt.Columns("PersonFeildName")}

            For Each row As DataRow In dt.Rows
                If row("PersonFeildName") = "EmployeeID" Then
                    EmployeeID = row("OutFeild")
                End If
                lsOutFieldNames.Add(row("OutFeild"))
                PersonFieldAndOutFieldKVs.Add(row("PersonFeildName"), row("OutFeild"))
            Next

            Dim SourceTable As DataTable = cls.LoadData(lsOutFieldNames, EmployeeID)
            ' Resets every row's note before any check, so results from an earlier click are not
            ' kept.
            For Each row As DataRow In dt.Rows
                row("Note") = Lang.GetString("Form_ImportPerson_Label_Verifying")
            Next
            Dim r As DataRow
            For Each row As DataRow In SourceTable.Rows
                For Each d As KeyValuePair(Of String, String) In PersonFieldAndOutFieldKVs
                    ' Once an outside column has failed, it is dropped from the list, so later
                    ' source rows skip it and its first failure note stays.
                    If Not lsOutFieldNames.Contains(d.Value) Then Continue For
                    r = dt.Rows.Find(d.Key)
                    If r Is Nothing Then Continue For
                    Application.DoEvents()
                    Dim bol As Boolean = True
                    Dim Note As String = String.Empty
                    Try
                        If row(d.Value) Is DBNull.Value Then
                            ' Null is allowed only for CardNo; a DBNull value in any other field
                            ' fails.
                            Select Case d.Key
                                Case "CardNo"
                                Case Else
                                    bol = False
                                    Note = Lang.GetString("Form_ImportPerson_Tip_NotNullValue")
                            End Select
                        Else
                            ' Values for UserID, CardNo, UserEnabled and CheckExpire are not
                            ' checked. Fields not listed here fail at 500 characters or more, so a
                            ' 499-character text passes.
                            Select Case d.Key
                                Case "UserID", "CardNo"
                                Case "BypassTimeZoneLevel", "UserType", "PersonalPassword", "Group01", "Group02", "Group03", "Group04"
                                    If Not IsNumeric(row(d.Value)) Then
                                        bol = False
                                        Note = Lang.GetString("Form_ImportPerson_Tip_NumeircNeeded")
                                    End If
                                Case "UserEnabled", "CheckExpire"
                                Case "ExpireFrom", "ExpireTo", "BirthDate", "EntryDate", "DismissionDate", "GraduationDate"
                                    If Not IsDate(row(d.Value)) Then
                                        bol = False
                                        Note = Lang.GetString("Form_ImportPerson_Tip_DateTimeNeeded")
                                    End If
                                Case Else
                                    If row(d.Value).ToString.Length >= 500 Then
                                        bol = False
                                        Note = Lang.GetString("Form_ImportPerson_Tip_NoMoreThan500Chars")
                                    End If
                            End Select
                        End If
                    Catch ex As Exception
                        bol = False
                        Note = ex.Message
                    End Try
                    If Not r Is Nothing Then
                        If bol Then
                        Else
                            lsOutFieldNames.Remove(d.Value)
                            r("Note") = Note
                        End If
                    End If
                Next
            Next
            ' For example, if the column mapped to BirthDate holds "abc" in any source row, IsDate
            ' fails and its name is removed from the list. Its row then keeps the date-needed note
            ' instead of the pass text.
            For Each row As DataRow In dt.Rows
                If lsOutFieldNames.Contains(row("OutFeild")) Then
                    row("Note") = Lang.GetString("Form_ImportPerson_Tip_Pass")
                End If
            Next
        Catch ex As Exception
            MyBox.Show(ex.Message)
        Finally
            ' Restores the button and cursor even when loading or checking throws.
            btn_Verify.Enabled = True
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Public ReadOnly Property Description() As String
        Get
            Return Lang.GetString("Form_Database_Control_Description_VerifyData")
        End Get
    End Property

    ''' <summary>
    ''' Header and button text come from Lang, so calling this again refreshes the labels for the
    ''' current language.
    ''' </summary>
    Public Sub SetLang()
        OutFeild.HeaderText = Lang.GetString("Form_ImportPerson_Label_OutsideColumn")
        PersonFeild.HeaderText = Lang.GetString("Form_ImportPerson_Label_UserColumn")
        Note.HeaderText = Lang.GetString("Form_ImportPerson_Label_Note")
        btn_Verify.Text = Lang.GetString("Form_ImportPerson_Button_StartVerify")
    End Sub

End Class
