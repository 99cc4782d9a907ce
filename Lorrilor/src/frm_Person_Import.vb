' Imports person records from an Excel workbook the user picks into the database. The constructor
' receives a map from field keys to spreadsheet column headers. Load reads the workbook, drops
' unmapped columns, records the matched keys in _colList and fills the grid behind a leading
' status column. Save walks the grid rows and turns each into an entity with GetOnePerson.
' Existing employees are updated through UpdateDBEntity, which copies only the imported fields,
' and unknown ones are added, with each row's outcome appended to its first cell.
Imports Pub

Public Class frm_Person_Import
    ''' <summary>
    ''' Stays Cancel unless btn_Save_Click finishes its row loop; the FormClosing handler copies it
    ''' into DialogResult, so the caller sees OK after a completed save pass even when some rows
    ''' failed.
    ''' </summary>
    Private dlgResult As DialogResult = DialogResult.Cancel
    ''' <summary>
    ''' Key is the field name matched in GetOnePerson and UpdateDBEntity, value is the exact Excel
    ''' header text. It must hold an "EmployeeID" key, because save reads it through Item, which
    ''' throws for a missing key; the outer catch in save then shows that message.
    ''' </summary>
    Private _colDic As Dictionary(Of String, String) = Nothing
    ''' <summary>
    ''' The subset of _colDic whose headers were found in the workbook, rebuilt on each load. It
    ''' decides which fields GetOnePerson reads and which fields UpdateDBEntity overwrites.
    ''' </summary>
    Private _colList As New Dictionary(Of String, String)
    Public Sub New(ByVal dic As Dictionary(Of String, String))
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.

        _colDic = dic
        ' Formatting runs before SetLang, so the localized texts set there are applied to the
        ' already formatted controls.
        Formator.FormatForm(Me)
        Formator.FormatDatagridview(DataGridView1)
        Me.SetLang()
    End Sub
    Private Sub frm_Person_Import_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The handler also runs for the Close calls made during load, so an aborted load still
        ' returns Cancel.
        Me.DialogResult = dlgResult
    End Sub
    Private Sub frm_Person_Import_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The whole import is driven from Load, so the form prompts for a file as soon as it
        ' opens; cancelling the prompt closes it at once.
        Try
            btn_Save.Enabled = False
            _colList.Clear()
            Dim dlgOpen As New OpenFileDialog()
            dlgOpen.Filter = "Microsoft Excel File(*.xls,*.xlsx)|*.xls;*.xlsx"
            If dlgOpen.ShowDialog() <> Windows.Forms.DialogResult.OK Then
                Me.Close()
                Exit Sub
            End If
            Dim filePath As String = dlgOpen.FileName
            If Not System.IO.File.Exists(filePath) Then
                Throw New System.IO.FileNotFoundException()
            End If
            lbl_Tip.Text = Lang.GetString("Form_Person_Tip_Reading")
            ' The form is shown and pumped so the "reading" tip is painted before the Excel read
            ' blocks the UI thread.
            Me.Show()
            Application.DoEvents()

            ' The column names of the returned table are compared verbatim against _colDic values,
            ' so headers must match the mapping text exactly.
            Dim dtSource As DataTable = Tools.GetDatatableFromExcel(filePath, True)
            ' Walks backwards because RemoveAt shifts later columns left. With columns A, B, C and
            ' only B unmapped, index 2 (C) is checked first, then index 1 (B) is removed, then
            ' index 0 (A) is checked, and nothing is skipped.
            For i As Integer = dtSource.Columns.Count - 1 To 0 Step -1
                Dim colName As String = dtSource.Columns(i).ColumnName
                If Not _colDic.ContainsValue(colName) Then
                    dtSource.Columns.RemoveAt(i)
                End If

                ' For a column that was kept, the first key mapping to its header goes into
                ' _colList. A removed column finds no match here, so only headers present in the
                ' file add keys.
                For Each kvp As KeyValuePair(Of String, String) In _colDic
                    If kvp.Value = colName Then
                        _colList.Add(kvp.Key, kvp.Value)
                        Exit For
                    End If
                Next
            Next
            ' Column 0 is an unnamed string column with an empty default, which holds the row
            ' number and later the result messages. Each source column i is copied by name and
            ' type to column i + 1.
            Dim dtDest As New DataTable
            Dim col0 As New DataColumn
            col0.DataType = GetType(String)
            col0.DefaultValue = String.Empty
            dtDest.Columns.Add(col0)
            For Each col As DataColumn In dtSource.Columns        'Create columns which from excel file
                Dim colTmp As New DataColumn
                colTmp.ColumnName = col.ColumnName
                colTmp.DataType = col.DataType
                dtDest.Columns.Add(colTmp)
            Next
            For iRowIdx As Integer = 0 To dtSource.Rows.Count - 1
                Dim rowDest As DataRow = dtDest.NewRow()
                For iColIdx As Integer = 0 To dtSource.Columns.Count - 1
                    rowDest(iColIdx + 1) = dtSource.Rows(iRowIdx)(iColIdx)
                Next
                ' The trailing space separates the number from the messages appended during save;
                ' the third row starts as "3 " and may become "3 " plus the localized success
                ' text.
                rowDest(0) = (iRowIdx + 1).ToString() & " "
                dtDest.Rows.Add(rowDest)
            Next
            DataGridView1.DataSource = dtDest
            DataGridView1.Columns(0).HeaderText = "NO."
            ' Save becomes available only after the grid is filled, so btn_Save_Click can rely on
            ' _colList and the grid columns being set.
            btn_Save.Enabled = True
            lbl_Tip.Text = String.Empty
        Catch ex As Exception
            MyBox.Show(ex.Message)
            Me.Close()
            Exit Sub
        End Try
    End Sub
    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        Me.Close()
    End Sub
    Private Sub btn_Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Save.Click
        Try
            Dim strEmployeeIDHeader As String = String.Empty
            ' The EmployeeID column exists in the grid only if its header was in the workbook,
            ' because unmapped columns were removed on load. When it is absent, the header stays
            ' empty and the save is refused below.
            For Each col As DataGridViewColumn In DataGridView1.Columns
                If col.HeaderText = _colDic.Item("EmployeeID") Then
                    strEmployeeIDHeader = col.HeaderText
                    Exit For
                End If
            Next
            If String.IsNullOrEmpty(strEmployeeIDHeader) Then
                MyBox.Show(Lang.GetString("Form_Person_Message_NeedEmployeeID"))
                Exit Sub
            End If

            lbl_Tip.Text = Lang.GetString("Form_Person_Tip_Saving")
            Application.DoEvents()


            ' Setting CurrentCell to a cell in a hidden column throws, so the status column is
            ' made visible before the loop moves the current cell onto it.
            DataGridView1.Columns(0).Visible = True
            Dim iSuccessCount As Integer = 0
            Dim iFailCount As Integer = 0
            For Each TmpRow As DataGridViewRow In DataGridView1.Rows
                Try
                    ' Moving the current cell to each row, followed by DoEvents, scrolls the grid
                    ' and repaints it, so progress is visible during a long import.
                    DataGridView1.CurrentCell = TmpRow.Cells(0)
                    Application.DoEvents()
                    Dim strEmployeeID As String = CStr(TmpRow.Cells(strEmployeeIDHeader).Value)
                    Dim blnIsExist As Boolean = DBStore.IsExistPersonEmployeeID(strEmployeeID)
                    If blnIsExist Then
                        ' An existing employee is loaded from the database, and then only the
                        ' imported fields are overwritten, so fields not in the workbook keep
                        ' their stored values.
                        Dim tmpPerson As DBData.PersonEntity = DBStore.GetPerson_OnePersonEntity(strEmployeeID)
                        Me.UpdateDBEntity(tmpPerson, Me.GetOnePerson(TmpRow))
                        ' The card check runs only when CardNo was imported and the merged entity
                        ' has a card number. A conflict marks the row failed and skips the update.
                        If Not String.IsNullOrEmpty(tmpPerson.CardNo) Then
                            If _colList.ContainsKey("CardNo") Then
                                If Not DBStore.IsExistPersonEmployeeIDAndCardNoNotInUse(tmpPerson) Then
                                    TmpRow.Cells(0).Value &= Lang.GetString("Message_CardNo_InUsing")
                                    iFailCount += 1
                                    Continue For
                                End If
                            End If
                        End If
                        ' UserID rules apply only when the UserID column was imported. With
                        ' WorkStatus "1", a UserID of zero or less gets a generated one, and a
                        ' positive one is rejected if another employee holds it. Any other status
                        ' clears UserID to 0.
                        If _colList.ContainsKey("UserID") Then
                            If tmpPerson.WorkStatus = "1" Then
                                If tmpPerson.UserID <= 0 Then
                                    tmpPerson.UserID = DBFunc.GenerateUserID()
                                Else
                                    If DBStore.IsExistPersonUserIDExceptMe(tmpPerson.EmployeeID, tmpPerson.UserID) Then
                                        TmpRow.Cells(0).Value &= Lang.GetString("Form_Person_Message_UserIDExisted")
                                        iFailCount += 1
                                        Continue For
                                    End If
                                End If
                            Else
                                tmpPerson.UserID = 0
                            End If
                        End If

                        DBStore.UpdatePerson(tmpPerson, True, True)
                        TmpRow.Cells(0).Value &= Lang.GetString("Form_Person_Tip_Success")
                    Else
                        ' A new person is built only from the row. Unimported fields keep the
                        ' entity defaults, with Group01 preset to 1, and the UserID checks above
                        ' are not applied on this path.
                        Dim newPerson As DBData.PersonEntity = GetOnePerson(TmpRow)
                        If Not String.IsNullOrEmpty(newPerson.CardNo) Then
                            If DBStore.IsExistPersonCardNoInUse(newPerson) Then
                                TmpRow.Cells(0).Value &= Lang.GetString("Message_CardNo_InUsing")
                                iFailCount += 1
                                Continue For
                            End If
                        End If
                        DBStore.AddPerson(newPerson)
                        TmpRow.Cells(0).Value &= Lang.GetString("Form_Person_Tip_Success")
                    End If
                    ' Reached only when the row was saved; every Continue For above skips it, so
                    ' success and failure counts add up to the rows processed.
                    iSuccessCount += 1
                Catch ex As Exception
                    TmpRow.Cells(0).Value &= ex.Message
                    iFailCount += 1
                    Continue For
                End Try
            Next
            ' The summary reads, for example, the localized success label, ":5 ", then the failed
            ' label and ":2". The same text is written to the log below.
            lbl_Tip.Text = Lang.GetString("Form_Person_Tip_Success") & ":" & iSuccessCount.ToString() & " " & Lang.GetString("Form_Person_Tip_Failed") & ":" & iFailCount.ToString()
            dlgResult = Windows.Forms.DialogResult.OK
            WriteLog("Import Persons", lbl_Tip.Text)
        Catch ex As Exception
            MyBox.Show(ex.Message)
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Reads only the columns listed in _colList, looked up by header text. A Group01 column or a
    ''' conversion error (CLng, CBool, CDate, CInt) throws out to the caller's per-row catch.
    ''' </summary>
    Private Function GetOnePerson(ByVal row As DataGridViewRow) As DBData.PersonEntity
        Dim tmpEn As New DBData.PersonEntity
        ' The default of 1 matters only for new persons; on update, UpdateDBEntity copies Group01
        ' only when it was imported.
        tmpEn.Group01 = 1
        For Each kvp As KeyValuePair(Of String, String) In _colList
            Dim strValue As String = row.Cells(kvp.Value).Value.ToString
            Select Case kvp.Key
                Case "UserID"
                    tmpEn.UserID = CLng(strValue)
                Case "EmployeeID"
                    tmpEn.EmployeeID = strValue
                Case "CardNo"
                    tmpEn.CardNo = Pub.Format.CardNo.ToDecimalString(strValue)
                Case "Name"
                    tmpEn.Name = strValue
                Case "Department"
                    tmpEn.Department = strValue
                Case "UserType"
                    ' Maps the displayed user-type text back to its integer key, and the first
                    ' match wins. Text with no match leaves UserType at the entity default.
                    For Each kvp2 As KeyValuePair(Of Integer, String) In Para.UserTypeCollection
                        If kvp2.Value = strValue Then
                            tmpEn.UserType = kvp2.Key
                            Exit For
                        End If
                    Next
                Case "BypassTimeZoneLevel"
                    ' Without Exit For, the last entry with matching text wins. Unmatched text
                    ' leaves the default.
                    For Each kvp2 As KeyValuePair(Of Integer, String) In Para.BypassLevelCollection
                        If kvp2.Value = strValue Then
                            tmpEn.BypassTimeZoneLevel = kvp2.Key
                        End If
                    Next
                Case "UserEnabled"
                    tmpEn.UserEnabled = CBool(strValue)
                Case "CheckExpire"
                    tmpEn.CheckExpire = CBool(strValue)
                Case "ExpireFrom"
                    tmpEn.ExpireFrom = CDate(strValue)
                Case "ExpireTo"
                    tmpEn.ExpireTo = CDate(strValue)
                Case "PersonalPassword"
                    tmpEn.PersonalPassword = strValue
                    ' Non-numeric input becomes empty, and numeric input is cut to eight
                    ' characters, so "1234567890" becomes "12345678". IsNumeric also accepts forms
                    ' such as "12.5", which are kept as typed.
                    If Not IsNumeric(tmpEn.PersonalPassword) Then
                        tmpEn.PersonalPassword = String.Empty
                    Else
                        If tmpEn.PersonalPassword.Length > 8 Then
                            tmpEn.PersonalPassword = tmpEn.PersonalPassword.Substring(0, 8)
                        End If
                    End If

                Case "Group01"
                    tmpEn.Group01 = CInt(strValue)
                Case "Group02"
                    tmpEn.Group02 = CInt(strValue)
                Case "Group03"
                    tmpEn.Group03 = CInt(strValue)
                Case "Group04"
                    tmpEn.Group04 = CInt(strValue)
                Case "WorkStatus"
                    ' The integer key is stored as text; btn_Save_Click compares it with "1" to
                    ' decide whether UserID is kept or generated.
                    For Each kvp2 As KeyValuePair(Of Integer, String) In Para.WorkStatusCollection
                        If kvp2.Value = strValue Then
                            tmpEn.WorkStatus = CStr(kvp2.Key)
                        End If
                    Next
                Case "Sex"
                    tmpEn.Sex = strValue
                Case "LastName"
                    tmpEn.LastName = strValue
                Case "FirstName"
                    tmpEn.FirstName = strValue
                Case "NickName"
                    tmpEn.NickName = strValue
                Case "EnglishName"
                    tmpEn.EnglishName = strValue
                Case "WorkUnit"
                    tmpEn.WorkUnit = strValue
                Case "Position"
                    tmpEn.Position = strValue
                Case "Title"
                    tmpEn.Title = strValue
                Case "SkillLevel"
                    tmpEn.SkillLevel = strValue
                Case "BirthDate"
                    ' Empty cells leave the date at the entity default. ExpireFrom and ExpireTo
                    ' above have no such check, so an empty value there goes straight into CDate.
                    If Not String.IsNullOrEmpty(strValue) Then
                        tmpEn.BirthDate = CDate(strValue)
                    End If
                Case "MaritalStatus"
                    tmpEn.MaritalStatus = strValue
                Case "EntryDate"
                    If Not String.IsNullOrEmpty(strValue) Then
                        tmpEn.EntryDate = CDate(strValue)
                    End If
                Case "DismissionDate"
                    If Not String.IsNullOrEmpty(strValue) Then
                        tmpEn.DismissionDate = CDate(strValue)
                    End If
                Case "CredentialName"
                    tmpEn.CredentialName = strValue
                Case "CredentialNo"
                    tmpEn.CredentialNo = strValue
                Case "Education"
                    tmpEn.Education = strValue
                Case "Major"
                    tmpEn.Major = strValue
                Case "GraduationSchool"
                    tmpEn.GraduationSchool = strValue
                Case "GraduationDate"
                    If Not String.IsNullOrEmpty(strValue) Then
                        tmpEn.GraduationDate = CDate(strValue)
                    End If
                Case "WorkPhone"
                    tmpEn.WorkPhone = strValue
                Case "PersonalPhone"
                    tmpEn.PersonalPhone = strValue
                Case "FamilyPhone"
                    tmpEn.FamilyPhone = strValue
                Case "WorkEmail"
                    tmpEn.WorkEmail = strValue
                Case "PersonalEmail"
                    tmpEn.PersonalEmail = strValue
                Case "Postcode"
                    tmpEn.Postcode = strValue
                Case "FamilyAddress"
                    tmpEn.FamilyAddress = strValue
                Case "OtherContacts"
                    tmpEn.OtherContacts = strValue
                Case "SocialSecurityNo"
                    tmpEn.SocialSecurityNo = strValue
                Case "PoliticalStatus"
                    tmpEn.PoliticalStatus = strValue
                Case "Religion"
                    tmpEn.Religion = strValue
                Case "Nation"
                    tmpEn.Nation = strValue
                Case "NativePlace"
                    tmpEn.NativePlace = strValue
                Case "Hobby"
                    tmpEn.Hobby = strValue
                Case "Note"
                    tmpEn.Note = strValue
            End Select
        Next
        Return tmpEn
    End Function
    ''' <summary>
    ''' Copies the imported fields from tmpEn into En in place, and En is the entity btn_Save_Click
    ''' then saves. Whatever GetOnePerson left in tmpEn, including a default kept for an empty date
    ''' cell, replaces the stored value.
    ''' </summary>
    Private Sub UpdateDBEntity(ByVal En As DBData.PersonEntity, ByVal tmpEn As DBData.PersonEntity)
        For Each kvp As KeyValuePair(Of String, String) In _colList
            Select Case kvp.Key
                Case "UserID"
                    En.UserID = tmpEn.UserID
                Case "EmployeeID"
                    En.EmployeeID = tmpEn.EmployeeID
                Case "CardNo"
                    En.CardNo = tmpEn.CardNo
                Case "Name"
                    En.Name = tmpEn.Name
                Case "Department"
                    En.Department = tmpEn.Department
                Case "UserType"
                    En.UserType = tmpEn.UserType
                Case "BypassTimeZoneLevel"
                    En.BypassTimeZoneLevel = tmpEn.BypassTimeZoneLevel
                Case "UserEnabled"
                    En.UserEnabled = tmpEn.UserEnabled
                Case "CheckExpire"
                    En.CheckExpire = tmpEn.CheckExpire
                Case "ExpireFrom"
                    En.ExpireFrom = tmpEn.ExpireFrom
                Case "ExpireTo"
                    En.ExpireTo = tmpEn.ExpireTo
                Case "PersonalPassword"
                    En.PersonalPassword = tmpEn.PersonalPassword
                Case "Group01"
                    En.Group01 = tmpEn.Group01
                Case "Group02"
                    En.Group02 = tmpEn.Group02
                Case "Group03"
                    En.Group03 = tmpEn.Group03
                Case "Group04"
                    En.Group04 = tmpEn.Group04
                Case "WorkStatus"
                    En.WorkStatus = tmpEn.WorkStatus
                Case "Sex"
                    En.Sex = tmpEn.Sex
                Case "LastName"
                    En.LastName = tmpEn.LastName
                Case "FirstName"
                    En.FirstName = tmpEn.FirstName
                Case "NickName"
                    En.NickName = tmpEn.NickName
                Case "EnglishName"
                    En.EnglishName = tmpEn.EnglishName
                Case "WorkUnit"
                    En.WorkUnit = tmpEn.WorkUnit
                Case "Position"
                    En.Position = tmpEn.Position
                Case "Title"
                    En.Title = tmpEn.Title
                Case "SkillLevel"
                    En.SkillLevel = tmpEn.SkillLevel
                Case "BirthDate"
                    En.BirthDate = tmpEn.BirthDate
                Case "MaritalStatus"
                    En.MaritalStatus = tmpEn.MaritalStatus
                Case "EntryDate"
                    En.EntryDate = tmpEn.EntryDate
                Case "DismissionDate"
                    En.DismissionDate = tmpEn.DismissionDate
                Case "CredentialName"
                    En.CredentialName = tmpEn.CredentialName
                Case "CredentialNo"
                    En.CredentialNo = tmpEn.CredentialNo
                Case "Education"
                    En.Education = tmpEn.Education
                Case "Major"
                    En.Major = tmpEn.Major
                Case "GraduationSchool"
                    En.GraduationSchool = tmpEn.GraduationSchool
                Case "GraduationDate"
                    En.GraduationDate = tmpEn.GraduationDate
                Case "WorkPhone"
                    En.WorkPhone = tmpEn.WorkPhone
                Case "PersonalPhone"
                    En.PersonalPhone = tmpEn.PersonalPhone
                Case "FamilyPhone"
                    En.FamilyPhone = tmpEn.FamilyPhone
                Case "WorkEmail"
                    En.WorkEmail = tmpEn.WorkEmail
                Case "PersonalEmail"
                    En.PersonalEmail = tmpEn.PersonalEmail
                Case "Postcode"
                    En.Postcode = tmpEn.Postcode
                Case "FamilyAddress"
                    En.FamilyAddress = tmpEn.FamilyAddress
                Case "OtherContacts"
                    En.OtherContacts = tmpEn.OtherContacts
                Case "SocialSecurityNo"
                    En.SocialSecurityNo = tmpEn.SocialSecurityNo
                Case "PoliticalStatus"
                    En.PoliticalStatus = tmpEn.PoliticalStatus
                Case "Religion"
                    En.Religion = tmpEn.Religion
                Case "Nation"
                    En.Nation = tmpEn.Nation
                Case "NativePlace"
                    En.NativePlace = tmpEn.NativePlace
                Case "Hobby"
                    En.Hobby = tmpEn.Hobby
                Case "Note"
                    En.Note = tmpEn.Note
            End Select
        Next
    End Sub
    ''' <summary>
    ''' Called from the constructor. It also clears the tip label, which Load and save later set to
    ''' progress text.
    ''' </summary>
    Public Sub SetLang()
        lbl_Tip.Text = String.Empty
        Me.Text = Lang.GetString("Form_Button_Import")
        btn_Cancel.Text = Lang.GetString("Form_Button_Close")
        btn_Save.Text = Lang.GetString("Form_Button_Save")
    End Sub
    Private Sub frm_Person_Import_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Centers the button pair. With a form width of 400 and buttons 80 wide, Save goes to (400
        ' - 160 - 30) / 2 = 105 and Cancel to 105 + 80 + 10 = 195.
        btn_Save.Left = CInt((Me.Width - btn_Save.Width * 2 - 30) / 2)
        btn_Cancel.Left = btn_Save.Left + btn_Save.Width + 10
    End Sub
End Class
