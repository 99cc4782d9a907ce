' Imports person records from an external data source into the person store and shows each row's
' outcome in a grid. The caller passes a binding table and a loader object, then calls Write. Each
' binding row maps one external column (OutFeild) to one person field (PersonFeildName). Write
' loads only the mapped columns and adds a Note status column. For each row it fills a
' PersonEntity through GenValue, checks it against DBStore, and adds the person if every check
' passes. The StopDoing flag is cleared by Write and set by StopWrting or a parent change, and it
' is checked before each row; a finished run refreshes the user table and raises
' OnWriteCompletedEvent.
Imports TaldaLia.Define
Imports Pub
Imports Lorrilor.DBData
Partial Public Class WriteToPersonControl
    ''' <summary>
    ''' Because the event is Shared, handlers attach to the class rather than to one control. It
    ''' carries the result table and the external column name that holds employee IDs.
    ''' </summary>
    Public Shared Event OnWriteCompletedEvent(ByVal DetailTable As DataTable, ByVal Eid As String)

    ''' <summary>
    ''' Holds the external column mapped to EmployeeID. It stays empty if no binding row maps
    ''' EmployeeID.
    ''' </summary>
    Dim strEmployeeID As String = String.Empty
    Dim cls As DBStoreImportPerson
    Dim BangTable As DataTable
    ''' <summary>
    ''' Starts True, so the row loop only runs after Write clears it.
    ''' </summary>
    Dim StopDoing As Boolean = True

    Public Sub New()
        MyBase.New()

        '该调用是 Windows Form 设计器所必需的。
        InitializeComponent()

        '在 InitializeComponent() 调用之后添加任何初始化
        DataGridView1.Dock = DockStyle.Fill
        ' With automatic columns off, the grid shows only its designer columns. Write later
        ' rebinds the EmployeeID column by name.
        DataGridView1.AutoGenerateColumns = False
        Formator.FormatDatagridview(DataGridView1)
        SetLang()
    End Sub
    ''' <summary>
    ''' Showing the control and pumping messages makes it visible before the caller starts the long
    ''' Write loop.
    ''' </summary>
    Public Sub New(ByVal BangDingTable As DataTable, ByVal cls As DBStoreImportPerson)
        Me.New()
        Me.cls = cls
        BangTable = BangDingTable
        Me.Show()
        Application.DoEvents()
    End Sub

    Public Sub Write()
        StopDoing = False
        Dim NeedFeilds As New List(Of String)
        Dim DetailTable As DataTable
        ' Collects every mapped external column. For example, if external column "Code" is mapped
        ' to EmployeeID, "Code" is loaded and shown in the grid's EmployeeID column.
        For Each rr As DataRow In BangTable.Rows
            If rr("PersonFeildName") = "EmployeeID" Then
                strEmployeeID = rr("OutFeild")
                DataGridView1.Columns("EmployeeID").DataPropertyName = strEmployeeID
            End If
            NeedFeilds.Add(rr("OutFeild"))
        Next
        DetailTable = cls.LoadData(NeedFeilds, strEmployeeID)
        Dim NoteColumn As New DataColumn
        NoteColumn.ColumnName = "Note"
        ' Every loaded row shows the waiting text until the loop reaches it.
        NoteColumn.DefaultValue = Lang.GetString("Form_ImportPerson_Tip_Waiting")
        DetailTable.Columns.Add(NoteColumn)
        DataGridView1.DataSource = DetailTable
        Dim dr As DataRow
        For i As Integer = 0 To DetailTable.Rows.Count - 1
            ' A stop leaves rows already written in place and the rest marked waiting. It also
            ' returns without refreshing the user table or raising the event.
            If StopDoing Then
                Return
            End If
            dr = DetailTable.Rows(i)
            ' Selecting a cell in the current row scrolls the grid to it. DoEvents then repaints
            ' and lets StopWrting or a parent change run mid-loop.
            DataGridView1.CurrentCell = DataGridView1.Rows(i).Cells(0)
            Application.DoEvents()

            Dim en As New PersonEntity
            ' Both expiry dates default to now and are overwritten only if they are mapped.
            en.ExpireFrom = Now
            en.ExpireTo = Now
            Try
                ' The Note column is visited too. A column with no binding row gives an empty
                ' field name, which matches no case in GenValue.
                For jj As Integer = 0 To DetailTable.Columns.Count - 1
                    Dim ValueString As String = String.Empty
                    If dr(jj) Is DBNull.Value Then
                    Else
                        ValueString = dr(jj)
                    End If
                    Dim FieldName As String = DetailTable.Columns(jj).ColumnName
                    Dim PersonFeildName As String = String.Empty
                    For Each rr As DataRow In BangTable.Rows
                        If rr("OutFeild") = FieldName Then

                            PersonFeildName = rr("PersonFeildName")
                            Exit For
                        End If
                    Next
                    GenValue(en, PersonFeildName, ValueString)
                Next
                ' A UserID that is unmapped, zero or negative is replaced by a generated one.
                If en.UserID <= 0 Then en.UserID = DBFunc.GenerateUserID()

                en.CardNo = Pub.Format.CardNo.ToDecimalString(en.CardNo)


                ' The checks run in a fixed order: UserID, empty EmployeeID, duplicate EmployeeID,
                ' then card number. The first failure writes its message and skips the row without
                ' adding it.
                If DBStore.IsExistPersonUserIDInUse(en) Then
                    dr("Note") = Lang.GetString("Message_UserID_Existed")
                    Continue For
                End If

                If String.IsNullOrEmpty(en.EmployeeID) Then
                    dr("Note") = Lang.GetString("Message_EmployeeID_CanNotEmpty")
                    Continue For
                End If

                If DBStore.IsExistPersonEmployeeID(en) Then
                    dr("Note") = Lang.GetString("Message_EmployeeID_Existed")
                    Continue For
                End If

                ' An empty card number skips the in-use check.
                If Not String.IsNullOrEmpty(en.CardNo) Then
                    If DBStore.IsExistPersonCardNoInUse(en) Then
                        dr("Note") = Lang.GetString("Message_CardNo_InUsing") + "(" + en.CardNo + ")"
                        Continue For
                    End If
                End If
                DBStore.AddPerson(en)
                dr("Note") = Lang.GetString("Form_ImportPerson_Label_WriteFinished")
            Catch ex As Exception
                dr("Note") = ex.Message
            End Try
        Next
        DBStore.UpdateUserTable()
        ' Sends the grid's current table, which is DetailTable with its per-row notes.
        RaiseEvent OnWriteCompletedEvent(DataSource, strEmployeeID)
    End Sub
    Public Sub StopWrting()
        StopDoing = True
    End Sub
    ''' <summary>
    ''' Assigns one string value to the entity property named by Feild; unknown or empty names do
    ''' nothing. UserID, UserType, BypassTimeZoneLevel and a non-empty CardNo are converted with
    ''' CInt or CLng, so non-numeric text throws. The other properties get the string as is or
    ''' through implicit conversion.
    ''' </summary>
    Public Sub GenValue(ByVal En As PersonEntity, ByVal Feild As String, ByVal Value As String)
        Select Case Feild
            Case "EmployeeID" : En.EmployeeID = Value
            ' An empty card value stays an empty string rather than being converted.
            Case "CardNo" : If String.IsNullOrEmpty(Value) Then En.CardNo = "" Else En.CardNo = CLng(Value)
            Case "Name" : En.Name = Value
            Case "UserID" : En.UserID = CInt(Value)
            Case "Department" : En.Department = Value
            Case "UserType" : En.UserType = CInt(Value)
            Case "BypassTimeZoneLevel" : En.BypassTimeZoneLevel = CInt(Value)
            Case "UserEnabled" : En.UserEnabled = Value
            Case "CheckExpire" : En.CheckExpire = Value
            Case "ExpireFrom" : En.ExpireFrom = Value
            Case "ExpireTo" : En.ExpireTo = Value
            Case "PersonalPassword" : En.PersonalPassword = Value
            Case "Group01" : En.Group01 = Value
            Case "Group02" : En.Group02 = Value
            Case "Group03" : En.Group03 = Value
            Case "Group04" : En.Group04 = Value
            Case "Sex" : En.Sex = Value
            Case "LastName" : En.LastName = Value
            Case "FirstName" : En.FirstName = Value
            Case "NickName" : En.NickName = Value
            Case "EnglishName" : En.EnglishName = Value
            Case "WorkUnit" : En.WorkUnit = Value
            Case "Position" : En.Position = Value
            Case "Title" : En.Title = Value
            Case "SkillLevel" : En.SkillLevel = Value
            Case "BirthDate" : En.BirthDate = Value
            Case "MaritalStatus" : En.MaritalStatus = Value
            Case "EntryDate" : En.EntryDate = Value
            Case "DismissionDate" : En.DismissionDate = Value
            Case "CredentialName" : En.CredentialName = Value
            Case "CredentialNo" : En.CredentialNo = Value
            Case "Education" : En.Education = Value
            Case "Major" : En.Major = Value
            Case "GraduationSchool" : En.GraduationSchool = Value
            Case "GraduationDate" : En.GraduationDate = Value
            Case "WorkPhone" : En.WorkPhone = Value
            Case "PersonalPhone" : En.PersonalPhone = Value
            Case "FamilyPhone" : En.FamilyPhone = Value
            Case "WorkEmail" : En.WorkEmail = Value
            Case "PersonalEmail" : En.PersonalEmail = Value
            Case "Postcode" : En.Postcode = Value
            Case "FamilyAddress" : En.FamilyAddress = Value
            Case "OtherContacts" : En.OtherContacts = Value
            Case "SocialSecurityNo" : En.SocialSecurityNo = Value
            Case "PoliticalStatus" : En.PoliticalStatus = Value
            Case "Religion" : En.Religion = Value
            Case "Nation" : En.Nation = Value
            Case "NativePlace" : En.NativePlace = Value
            Case "Hobby" : En.Hobby = Value
            Case "Note" : En.Note = Value
        End Select
    End Sub

    ''' <summary>
    ''' If the control is moved or removed from its container, the loop stops before its next row.
    ''' </summary>
    Private Sub WriteToPersonControl_ParentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ParentChanged
        StopDoing = True
    End Sub
    Public Property DataSource() As System.Data.DataTable
        Get
            Return DataGridView1.DataSource
        End Get
        Set(ByVal value As System.Data.DataTable)
            DataGridView1.DataSource = value
        End Set
    End Property
    Public Property EmployeeIDColumn() As String
        Get
            Return strEmployeeID
        End Get
        Set(ByVal value As String)
            ' Setting the column name also rebinds the grid's EmployeeID column to it.
            DataGridView1.Columns("EmployeeID").DataPropertyName = value
            strEmployeeID = value
        End Set
    End Property
    Public ReadOnly Property Description() As String
        Get
            Return Lang.GetString("Form_Database_Control_Description_ImportToDatabase")
        End Get
    End Property
    ''' <summary>
    ''' Called from the constructor, it sets the two designer column headers to localized text.
    ''' </summary>
    Public Sub SetLang()
        EmployeeID.HeaderText = Lang.GetString("Form_Person_EmployeeID")
        Note.HeaderText = Lang.GetString("Form_ImportPerson_Label_Note")
    End Sub
End Class
