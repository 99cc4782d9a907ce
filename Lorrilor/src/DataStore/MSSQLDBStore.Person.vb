' MSSQLDBStore, person side: the Person table with its photo (Person_Photo), fingerprints
' (Person_FingerImage), veins (Person_Vein) and the option lists of the person screens
' (PersonSetting); the recycle bin (Person.IsDeleted); the batch save of users downloaded from a
' terminal. UserID allocation is in MSSQLDBStore.UserID.vb.
' A person keeps its UserID in the recycle bin; DeletePerson releases it. A card number is in use
' while an on-work person who is not in the recycle bin holds it. In UpdatePerson a string left
' Nothing and a date left unset (DateTime.MinValue) keep the stored value, so a caller that fills
' only some fields (auto registration) changes only those.
Imports System.Data.Common
Imports System.Reflection
Imports TaldaLia
Imports TaldaLia.Entity

Partial Public Class MSSQLDBStore

    ''' <summary>The Person columns written from PersonEntity fields of the same name.</summary>
    Private Shared ReadOnly PersonColumns As String() = {"UserID", "LastUserID", "EmployeeID", "CardNo", "Name", "Department",
        "UserType", "BypassTimeZoneLevel", "UserEnabled", "CheckExpire", "ExpireFrom", "ExpireTo", "PersonalPassword",
        "Group01", "Group02", "Group03", "Group04", "WorkStatus", "Sex", "LastName", "FirstName", "NickName", "EnglishName",
        "WorkUnit", "Position", "Title", "SkillLevel", "BirthDate", "MaritalStatus", "EntryDate", "DismissionDate",
        "CredentialName", "CredentialNo", "Education", "Major", "GraduationSchool", "GraduationDate", "WorkPhone",
        "PersonalPhone", "FamilyPhone", "WorkEmail", "PersonalEmail", "Postcode", "FamilyAddress", "OtherContacts",
        "SocialSecurityNo", "PoliticalStatus", "Religion", "Nation", "NativePlace", "Hobby", "Note", "PersonGroupID", "FaceData"}

    ''' <summary>The columns UpdatePersonBatch may set, by the field names frm_Person_ModifyBatch offers.</summary>
    Private Shared ReadOnly PersonBatchColumns As String() = {"Department", "UserType", "BypassTimeZoneLevel", "UserEnabled",
        "CheckExpire", "PersonalPassword", "Group01", "Group02", "Group03", "Group04", "WorkStatus", "WorkUnit", "MaritalStatus",
        "Position", "Title", "SkillLevel", "CredentialName", "GraduationSchool", "PoliticalStatus", "Religion", "Nation",
        "NativePlace", "Note"}

    Private Const PersonPhotoAndFingerColumns As String = "Person_Photo.Photo," &
        "Person_FingerImage.Finger01,Person_FingerImage.Finger02,Person_FingerImage.Finger03,Person_FingerImage.Finger04,Person_FingerImage.Finger05," &
        "Person_FingerImage.Finger06,Person_FingerImage.Finger07,Person_FingerImage.Finger08,Person_FingerImage.Finger09,Person_FingerImage.Finger10," &
        "Person_FingerImage.Image01,Person_FingerImage.Image02,Person_FingerImage.Image03,Person_FingerImage.Image04,Person_FingerImage.Image05," &
        "Person_FingerImage.Image06,Person_FingerImage.Image07,Person_FingerImage.Image08,Person_FingerImage.Image09,Person_FingerImage.Image10," &
        "Person_FingerImage.FingerCheckSum"

    ''' <summary>A person's value for a Person column, as a parameter value; Nothing where the entity holds none.</summary>
    Private Shared Function PersonFieldValue(ByVal En As DBData.PersonEntity, ByVal Column As String) As Object
        Dim v As Object = GetType(DBData.PersonEntity).GetField(Column).GetValue(En)
        If v Is Nothing Then Return Nothing
        If TypeOf v Is [Enum] Then Return Convert.ToInt32(v)
        If TypeOf v Is DateTime Then
            ' datetime starts in 1753; an unset date is stored as NULL
            If CDate(v) < New DateTime(1753, 1, 1) Then Return Nothing
        End If
        Return v
    End Function

    ''' <summary>Parameters "@E0,@E1,..." for one chunk of EmployeeIDs (or other strings).</summary>
    Private Function PersonInParams(ByVal IDs As IList(Of String), ByVal Start As Integer, ByVal Paras As List(Of DbParameter)) As String
        Dim names As New List(Of String)
        For i As Integer = Start To Math.Min(Start + PersonChunk, IDs.Count) - 1
            names.Add("@E" & (i - Start).ToString)
            Paras.Add(P("@E" & (i - Start).ToString, IDs(i)))
        Next
        Return String.Join(",", names)
    End Function

    Private Const PersonChunk As Integer = 500

    ''' <summary>
    ''' Runs Sql once per chunk of IDs, with "{0}" replaced by the chunk's parameters; Extra gives
    ''' further parameters (name, value) for each run. Returns the summed row count.
    ''' </summary>
    Private Function ExecuteForEachIDChunk(ByVal Sql As String, ByVal IDs As IList(Of String), ByVal ParamArray Extra() As Object) As Integer
        Dim total As Integer = 0
        If IDs Is Nothing Then Return 0
        For start As Integer = 0 To IDs.Count - 1 Step PersonChunk
            Dim paras As New List(Of DbParameter)
            Dim inText As String = PersonInParams(IDs, start, paras)
            For i As Integer = 0 To Extra.Length - 2 Step 2
                paras.Add(P(CStr(Extra(i)), Extra(i + 1)))
            Next
            total += ExecuteNonQuery(String.Format(Sql, inText), paras.ToArray())
        Next
        Return total
    End Function

    Public Function AddPerson(ByVal En As DBData.PersonEntity) As Integer Implements iDBStore.AddPerson
        Dim cols As New List(Of String)
        Dim names As New List(Of String)
        Dim paras As New List(Of DbParameter)
        For Each c As String In PersonColumns
            Dim v As Object = PersonFieldValue(En, c)
            If v Is Nothing Then
                Select Case c
                    Case "ExpireFrom", "ExpireTo", "BirthDate", "EntryDate", "DismissionDate", "GraduationDate", "FaceData"
                    Case "WorkStatus"
                        v = "1"
                    Case Else
                        v = String.Empty
                End Select
            End If
            cols.Add("[" & c & "]")
            names.Add("@" & c)
            paras.Add(P("@" & c, v))
        Next
        Dim n As Integer = ExecuteNonQuery("INSERT INTO Person (" & String.Join(",", cols) & ",IsDeleted,ModifyDate) VALUES (" &
                                           String.Join(",", names) & ",0,GETDATE())", paras.ToArray())
        If En.Photo IsNot Nothing Then SavePersonPhoto(En.EmployeeID, En.Photo)
        If En.UserID > 0 Then MarkUserIDInUse(En.UserID, En.EmployeeID)
        Return n
    End Function

    Public Function UpdatePerson(ByVal En As DBData.PersonEntity, Optional ByVal KeepPhoto As Boolean = True, Optional ByVal IsUserIDChanged As Boolean = False) As Integer Implements iDBStore.UpdatePerson
        Dim o As Object = ExecuteScalar("SELECT UserID FROM Person WHERE EmployeeID=@EmployeeID", P("@EmployeeID", En.EmployeeID))
        Dim oldUserID As Long = If(o Is Nothing OrElse o Is DBNull.Value, 0, CLng(o))

        Dim sets As New List(Of String)
        Dim paras As New List(Of DbParameter)
        For Each c As String In PersonColumns
            Select Case c
                Case "EmployeeID"
                    Continue For
                Case "LastUserID"
                    ' the UserID a person held before going off work; written when the UserID changes
                    If Not IsUserIDChanged OrElse En.LastUserID <= 0 Then Continue For
                Case "PersonGroupID"
                    ' group membership is kept by the person group screens
                    If En.PersonGroupID <= 0 Then Continue For
            End Select
            Dim v As Object = PersonFieldValue(En, c)
            If v Is Nothing Then Continue For
            sets.Add("[" & c & "]=@" & c)
            paras.Add(P("@" & c, v))
        Next
        paras.Add(P("@EmployeeID", En.EmployeeID))
        Dim n As Integer = ExecuteNonQuery("UPDATE Person SET " & String.Join(",", sets) & " WHERE EmployeeID=@EmployeeID", paras.ToArray())

        If Not KeepPhoto Then
            If En.Photo Is Nothing Then
                ExecuteNonQuery("DELETE FROM Person_Photo WHERE EmployeeID=@EmployeeID", P("@EmployeeID", En.EmployeeID))
            Else
                SavePersonPhoto(En.EmployeeID, En.Photo)
            End If
        End If
        If n > 0 AndAlso oldUserID <> En.UserID Then
            If oldUserID > 0 Then ReleaseUserID(oldUserID)
            If En.UserID > 0 Then MarkUserIDInUse(En.UserID, En.EmployeeID)
        End If
        Return n
    End Function

    Private Sub SavePersonPhoto(ByVal EmployeeID As String, ByVal Photo As Byte())
        If ExecuteNonQuery("UPDATE Person_Photo SET Photo=@Photo WHERE EmployeeID=@EmployeeID", PBytes("@Photo", Photo), P("@EmployeeID", EmployeeID)) = 0 Then
            ExecuteNonQuery("INSERT INTO Person_Photo (EmployeeID, Photo) VALUES (@EmployeeID, @Photo)", P("@EmployeeID", EmployeeID), PBytes("@Photo", Photo))
        End If
    End Sub

    ''' <summary>Releases the person's UserID: it moves to LastUserID and UserID becomes 0.</summary>
    Public Function UpdatePersonUserID(ByVal En As DBData.PersonEntity) As Integer Implements iDBStore.UpdatePersonUserID
        Dim o As Object = ExecuteScalar("SELECT UserID FROM Person WHERE EmployeeID=@EmployeeID", P("@EmployeeID", En.EmployeeID))
        If o Is Nothing OrElse o Is DBNull.Value OrElse CLng(o) = 0 Then Return 0
        Dim n As Integer = ExecuteNonQuery("UPDATE Person SET LastUserID=UserID, UserID=0 WHERE EmployeeID=@EmployeeID", P("@EmployeeID", En.EmployeeID))
        ReleaseUserID(CLng(o))
        Return n
    End Function

    Public Function LoadPerson(Optional ByVal FindStr As String = "") As DataTable Implements iDBStore.LoadPerson
        ' the derived table keeps the name Person, so FindStr may name columns with or without it
        Return GetDataTable("SELECT * FROM (SELECT Person.*," & PersonPhotoAndFingerColumns & " FROM Person" &
                            " LEFT JOIN Person_Photo ON Person_Photo.EmployeeID=Person.EmployeeID" &
                            " LEFT JOIN Person_FingerImage ON Person_FingerImage.EmployeeID=Person.EmployeeID" &
                            " WHERE Person.IsDeleted=0) Person WHERE 1=1" & FindStr & " ORDER BY ID")
    End Function

    Public Function LoadPersonPage(ByVal CurrentPage As Integer, ByVal PageSize As Integer, ByVal FindStr As String, ByRef TotalCount As Integer, ByVal Note As String) As DataTable Implements iDBStore.LoadPersonPage
        Return GetDataTablePage("SELECT * FROM Person WHERE IsDeleted=0" & _DepartmentFindStr & FindStr, "ID", CurrentPage, PageSize, TotalCount, P("@RoleDepartment", _DepartmentName))
    End Function

    Public Function LoadPersonIDAndPhoto(Optional ByVal FindStr As String = "") As DataTable Implements iDBStore.LoadPersonIDAndPhoto
        Return GetDataTable("SELECT * FROM (SELECT Person.ID,Person.UserID,Person.EmployeeID,Person.Name,Person.WorkStatus,Person.IsDeleted,Person_Photo.Photo FROM Person" &
                            " LEFT JOIN Person_Photo ON Person_Photo.EmployeeID=Person.EmployeeID WHERE Person.IsDeleted=0) Person WHERE 1=1" & FindStr & " ORDER BY ID")
    End Function

    Public Function GetPersonPhotoByEmployeeID(ByVal EmployeeID As String) As System.Drawing.Image Implements iDBStore.GetPersonPhotoByEmployeeID
        Dim o As Object = ExecuteScalar("SELECT Photo FROM Person_Photo WHERE EmployeeID=@EmployeeID", P("@EmployeeID", EmployeeID))
        If o Is Nothing OrElse o Is DBNull.Value Then Return Nothing
        Dim data As Byte() = CType(o, Byte())
        If data.Length = 0 Then Return Nothing
        ' the image reads from the stream for as long as it lives, so the stream stays open
        Return System.Drawing.Image.FromStream(New IO.MemoryStream(data))
    End Function

    Public Function LoadPersonOnWorkAndWithoutPhoto(Optional ByVal FindStr As String = "") As DataTable Implements iDBStore.LoadPersonOnWorkAndWithoutPhoto
        Return GetDataTable("SELECT * FROM Person WHERE WorkStatus='1' AND IsDeleted=0" & FindStr & " ORDER BY ID")
    End Function

    Public Function LoadPersonUserIDListOfOnWork() As List(Of Long) Implements iDBStore.LoadPersonUserIDListOfOnWork
        Dim lst As New List(Of Long)
        Using dt As DataTable = GetDataTable("SELECT UserID FROM Person WHERE WorkStatus='1' AND IsDeleted=0 AND UserID>0 ORDER BY UserID")
            For Each dr As DataRow In dt.Rows
                lst.Add(CLng(dr(0)))
            Next
        End Using
        Return lst
    End Function

    ''' <summary>
    ''' Deletes the persons for good with their photo, fingerprints, veins and floor rights, and
    ''' releases their UserIDs and those in UserIDList (which may be Nothing).
    ''' </summary>
    Public Function DeletePerson(ByVal IDList As List(Of String), ByVal UserIDList As List(Of Long)) As Integer Implements iDBStore.DeletePerson
        Dim released As New List(Of Long)
        If UserIDList IsNot Nothing Then released.AddRange(UserIDList)
        If IDList IsNot Nothing Then
            For start As Integer = 0 To IDList.Count - 1 Step PersonChunk
                Dim paras As New List(Of DbParameter)
                Dim inText As String = PersonInParams(IDList, start, paras)
                Using dt As DataTable = GetDataTable("SELECT UserID FROM Person WHERE UserID>0 AND EmployeeID IN (" & inText & ")", paras.ToArray())
                    For Each dr As DataRow In dt.Rows
                        released.Add(CLng(dr(0)))
                    Next
                End Using
            Next
        End If
        Dim n As Integer = ExecuteForEachIDChunk("DELETE FROM Person WHERE EmployeeID IN ({0})", IDList)
        ExecuteForEachIDChunk("DELETE FROM Person_Photo WHERE EmployeeID IN ({0})", IDList)
        ExecuteForEachIDChunk("DELETE FROM Person_FingerImage WHERE EmployeeID IN ({0})", IDList)
        ExecuteForEachIDChunk("DELETE FROM Person_Vein WHERE EmployeeID IN ({0})", IDList)
        ExecuteForEachIDChunk("DELETE FROM PersonFloorAccession WHERE EmployeeID IN ({0})", IDList)
        For Each u As Long In released
            If u > 0 Then ReleaseUserID(u)
        Next
        Return n
    End Function

    Public Function Person_MoveToRecycleBin(ByVal IDList As List(Of String)) As Integer Implements iDBStore.Person_MoveToRecycleBin
        Return ExecuteForEachIDChunk("UPDATE Person SET IsDeleted=1, ModifyDate=GETDATE() WHERE EmployeeID IN ({0})", IDList)
    End Function

    Public Function LoadPersonFromRecycleBin(ByVal FindStr As String) As DataTable Implements iDBStore.LoadPersonFromRecycleBin
        Return GetDataTable("SELECT * FROM Person WHERE IsDeleted=1" & FindStr & " ORDER BY ModifyDate DESC, ID")
    End Function

    Public Sub PickUpPersonFromRecycleBin(ByVal IDList As List(Of String)) Implements iDBStore.PickUpPersonFromRecycleBin
        ExecuteForEachIDChunk("UPDATE Person SET IsDeleted=0, ModifyDate=GETDATE() WHERE EmployeeID IN ({0})", IDList)
    End Sub

    Public Function IsExistPersonEmployeeID(ByVal En As DBData.PersonEntity) As Boolean Implements iDBStore.IsExistPersonEmployeeID
        Return IsExistPersonEmployeeID(En.EmployeeID)
    End Function

    ''' <summary>Any person with this EmployeeID, the recycle bin included (EmployeeID is the key).</summary>
    Public Function IsExistPersonEmployeeID(ByVal EmployeeID As String) As Boolean Implements iDBStore.IsExistPersonEmployeeID
        Return CInt(ExecuteScalar("SELECT COUNT(*) FROM Person WHERE EmployeeID=@EmployeeID", P("@EmployeeID", If(EmployeeID, String.Empty)))) > 0
    End Function

    ''' <summary>Whether another on-work person outside the recycle bin holds En's card number.</summary>
    Public Function IsExistPersonCardNoInUse(ByVal En As DBData.PersonEntity) As Boolean Implements iDBStore.IsExistPersonCardNoInUse
        If String.IsNullOrEmpty(En.CardNo) Then Return False
        Return CInt(ExecuteScalar("SELECT COUNT(*) FROM Person WHERE CardNo=@CardNo AND WorkStatus='1' AND IsDeleted=0 AND EmployeeID<>@EmployeeID",
                                  P("@CardNo", En.CardNo), P("@EmployeeID", If(En.EmployeeID, String.Empty)))) > 0
    End Function

    Public Function IsExistPersonUserIDInUse(ByVal En As DBData.PersonEntity) As Boolean Implements iDBStore.IsExistPersonUserIDInUse
        Return IsExistPersonUserIDExceptMe(En.EmployeeID, En.UserID)
    End Function

    ''' <summary>Whether a person other than EmployeeID holds UserID (0 is no UserID and clashes with none).</summary>
    Public Function IsExistPersonUserIDExceptMe(ByVal EmployeeID As String, ByVal UserID As Long) As Boolean Implements iDBStore.IsExistPersonUserIDExceptMe
        If UserID <= 0 Then Return False
        Return CInt(ExecuteScalar("SELECT COUNT(*) FROM Person WHERE UserID=@UserID AND EmployeeID<>@EmployeeID",
                                  P("@UserID", UserID), P("@EmployeeID", If(EmployeeID, String.Empty)))) > 0
    End Function

    Public Function IsExistPersonEmployeeIDOrCardNoInUse(ByVal En As DBData.PersonEntity) As Boolean Implements iDBStore.IsExistPersonEmployeeIDOrCardNoInUse
        Return IsExistPersonEmployeeID(En.EmployeeID) OrElse IsExistPersonCardNoInUse(En)
    End Function

    Public Function IsExistPersonEmployeeIDAndCardNoNotInUse(ByVal En As DBData.PersonEntity) As Boolean Implements iDBStore.IsExistPersonEmployeeIDAndCardNoNotInUse
        Return IsExistPersonEmployeeID(En.EmployeeID) AndAlso Not IsExistPersonCardNoInUse(En)
    End Function

    ''' <summary>Replaces the option lists of the person screens with EnList.</summary>
    Public Function UpdatePersonSetting(ByVal EnList As List(Of DBData.PersonSettingEntity)) As Integer Implements iDBStore.UpdatePersonSetting
        ExecuteNonQuery("DELETE FROM PersonSetting")
        Dim n As Integer = 0
        For Each s As DBData.PersonSettingEntity In EnList
            n += ExecuteNonQuery("INSERT INTO PersonSetting (Position,Title,SkillLevel,CredentialName,Education,PoliticalStatus,Religion,Nation,NativePlace,Reserved01,Reserved02)" &
                                 " VALUES (@Position,@Title,@SkillLevel,@CredentialName,@Education,@PoliticalStatus,@Religion,@Nation,@NativePlace,@Reserved01,@Reserved02)",
                                 P("@Position", If(s.Position, "")), P("@Title", If(s.Title, "")), P("@SkillLevel", If(s.SkillLevel, "")),
                                 P("@CredentialName", If(s.CredentialName, "")), P("@Education", If(s.Education, "")),
                                 P("@PoliticalStatus", If(s.PoliticalStatus, "")), P("@Religion", If(s.Religion, "")), P("@Nation", If(s.Nation, "")),
                                 P("@NativePlace", If(s.NativePlace, "")), P("@Reserved01", If(s.Reserved01, "")), P("@Reserved02", If(s.Reserved02, "")))
        Next
        Return n
    End Function

    Public Function LoadPersonSetting() As DataTable Implements iDBStore.LoadPersonSetting
        ' the screens read each column as a string, so NULL comes back empty
        Return GetDataTable("SELECT ISNULL(Position,'') AS Position,ISNULL(Title,'') AS Title,ISNULL(SkillLevel,'') AS SkillLevel," &
                            "ISNULL(CredentialName,'') AS CredentialName,ISNULL(Education,'') AS Education,ISNULL(PoliticalStatus,'') AS PoliticalStatus," &
                            "ISNULL(Religion,'') AS Religion,ISNULL(Nation,'') AS Nation,ISNULL(NativePlace,'') AS NativePlace," &
                            "ISNULL(Reserved01,'') AS Reserved01,ISNULL(Reserved02,'') AS Reserved02 FROM PersonSetting ORDER BY ID")
    End Function

    ''' <summary>
    ''' Saves users read from a terminal (GetUserDataEntity): a user whose EmployeeID, or when the
    ''' terminal gives none whose UserID, matches a person updates that person; any other is added
    ''' (EmployeeID = UserID when the terminal gives none) to PersonGroupID. Progress goes to
    ''' LorrilorStatusBar.SetValueChanged with EnList as the source.
    ''' </summary>
    Public Function SavePerson(ByVal EnList As List(Of IEntity), ByVal PersonGroupID As Integer) As Integer Implements iDBStore.SavePerson
        Dim n As Integer = 0
        For Each ent As IEntity In EnList
            Dim u As GetUserDataEntity = TryCast(ent, GetUserDataEntity)
            If u Is Nothing Then Continue For
            Dim empID As String = u.EmployeeID
            If String.IsNullOrEmpty(empID) Then
                Dim o As Object = ExecuteScalar("SELECT TOP 1 EmployeeID FROM Person WHERE UserID=@UserID ORDER BY IsDeleted, ID", P("@UserID", CLng(u.UserID)))
                empID = If(o Is Nothing OrElse o Is DBNull.Value OrElse u.UserID = 0, u.UserID.ToString, CStr(o))
            End If
            Dim en As New DBData.PersonEntity
            With en
                .UserID = u.UserID
                .EmployeeID = empID
                .CardNo = u.CardNo
                .Name = u.UserName
                .UserType = u.UserType
                .BypassTimeZoneLevel = u.BypassTimeZoneLevel
                .UserEnabled = u.Status
                .CheckExpire = u.CheckExpire
                .ExpireFrom = u.ExpireFrom
                .ExpireTo = u.ExpireTo
                .PersonalPassword = u.PersonalPassword
                .Group01 = u.Group01
                .Group02 = u.Group02
                .Group03 = u.Group03
                .Group04 = u.Group04
                .WorkStatus = "1"
                .PersonGroupID = PersonGroupID
                If Not String.IsNullOrEmpty(u.FaceDataString) Then .FaceData = u.FaceDataString
                .FingerCheckSum = CUShort(u.FingerCheckSum And &HFFFF)
                .FPList = u.FPList
                .VeinList = u.VeinList
            End With
            If IsExistPersonEmployeeID(empID) Then
                UpdatePerson(en, True, False)
            Else
                AddPerson(en)
            End If
            If en.FPList IsNot Nothing AndAlso en.FPList.Exists(Function(b) b IsNot Nothing) Then UpdatePersonFingerImage(en)
            If en.VeinList IsNot Nothing AndAlso en.VeinList.Count > 0 Then UpdatePersonVein(en)
            n += 1
            Pub.LorrilorStatusBar.SetValueChanged(n, EnList)
        Next
        Return n
    End Function

    ''' <summary>Gives a person a new EmployeeID, in Person and the tables keyed by it.</summary>
    Public Function UpdatePersonEmployeeID(ByVal OldEmployeeID As String, ByVal NewEmployeeID As String) As Integer Implements iDBStore.UpdatePersonEmployeeID
        Dim n As Integer = ExecuteNonQuery("UPDATE Person SET EmployeeID=@New WHERE EmployeeID=@Old", P("@New", NewEmployeeID), P("@Old", OldEmployeeID))
        If n = 0 Then Return 0
        For Each t As String In New String() {"Person_Photo", "Person_FingerImage", "Person_Vein", "PersonFloorAccession", "UserIDStatus"}
            ExecuteNonQuery("UPDATE " & t & " SET EmployeeID=@New WHERE EmployeeID=@Old", P("@New", NewEmployeeID), P("@Old", OldEmployeeID))
        Next
        Return n
    End Function

    ''' <summary>
    ''' Sets one field of several persons. CheckExpire takes "flag|from|to" as
    ''' frm_Person_ModifyBatch builds it; flags are "1" or "0".
    ''' </summary>
    Public Function UpdatePersonBatch(ByVal EmployeeIDList As List(Of String), ByVal FieldName As String, ByVal NewValue As String) As Integer Implements iDBStore.UpdatePersonBatch
        Dim column As String = Array.Find(PersonBatchColumns, Function(c) String.Equals(c, FieldName, StringComparison.OrdinalIgnoreCase))
        If column Is Nothing Then Throw New ArgumentException("Unknown person field: " & FieldName)
        Select Case column
            Case "CheckExpire"
                Dim parts As String() = If(NewValue, "").Split("|"c)
                If parts.Length >= 3 Then
                    Return ExecuteForEachIDChunk("UPDATE Person SET CheckExpire=@V, ExpireFrom=@From, ExpireTo=@To WHERE EmployeeID IN ({0})", EmployeeIDList,
                                                 "@V", parts(0) = "1", "@From", CDate(parts(1)), "@To", CDate(parts(2)))
                End If
                Return ExecuteForEachIDChunk("UPDATE Person SET CheckExpire=@V WHERE EmployeeID IN ({0})", EmployeeIDList, "@V", parts(0) = "1")
            Case "UserEnabled"
                Return ExecuteForEachIDChunk("UPDATE Person SET UserEnabled=@V WHERE EmployeeID IN ({0})", EmployeeIDList, "@V", NewValue = "1")
            Case "UserType", "BypassTimeZoneLevel", "Group01", "Group02", "Group03", "Group04"
                Return ExecuteForEachIDChunk("UPDATE Person SET [" & column & "]=@V WHERE EmployeeID IN ({0})", EmployeeIDList, "@V", CInt(NewValue))
            Case Else
                Return ExecuteForEachIDChunk("UPDATE Person SET [" & column & "]=@V WHERE EmployeeID IN ({0})", EmployeeIDList, "@V", If(NewValue, ""))
        End Select
    End Function

    ''' <summary>Deletes every person with their photos, fingerprints and veins; the UserIDs are released.</summary>
    Public Sub ClearPerson() Implements iDBStore.ClearPerson
        ExecuteNonQuery("DELETE FROM Person")
        ExecuteNonQuery("DELETE FROM Person_Photo")
        ExecuteNonQuery("DELETE FROM Person_FingerImage")
        ExecuteNonQuery("DELETE FROM Person_Vein")
        ExecuteNonQuery("UPDATE UserIDStatus SET Status=2, EmployeeID=NULL WHERE Status=1")
    End Sub

    ''' <summary>
    ''' Stores a person's fingerprint templates (FPList) and images (FPImagelist), ten slots each,
    ''' with the template count and FingerCheckSum.
    ''' </summary>
    Public Function UpdatePersonFingerImage(ByVal En As DBData.PersonEntity) As Integer Implements iDBStore.UpdatePersonFingerImage
        Dim cols As New List(Of String)
        Dim amount As Integer = 0
        For i As Integer = 1 To 10
            cols.Add("Finger" & i.ToString("00"))
            cols.Add("Image" & i.ToString("00"))
            If En.FPList IsNot Nothing AndAlso i <= En.FPList.Count AndAlso En.FPList(i - 1) IsNot Nothing Then amount += 1
        Next
        ' a parameter belongs to one command, so each statement gets its own set
        Dim paras = Function() As DbParameter()
                        Dim lst As New List(Of DbParameter)
                        For i As Integer = 1 To 10
                            lst.Add(PBytes("@Finger" & i.ToString("00"), If(En.FPList IsNot Nothing AndAlso i <= En.FPList.Count, En.FPList(i - 1), Nothing)))
                            lst.Add(PBytes("@Image" & i.ToString("00"), If(En.FPImagelist IsNot Nothing AndAlso i <= En.FPImagelist.Count, En.FPImagelist(i - 1), Nothing)))
                        Next
                        lst.Add(P("@FingerAmount", amount))
                        lst.Add(P("@FingerCheckSum", CInt(En.FingerCheckSum)))
                        lst.Add(P("@EmployeeID", En.EmployeeID))
                        Return lst.ToArray()
                    End Function
        Dim sets As New List(Of String)
        For Each c As String In cols
            sets.Add(c & "=@" & c)
        Next
        Dim n As Integer = ExecuteNonQuery("UPDATE Person_FingerImage SET " & String.Join(",", sets) &
                                           ",FingerAmount=@FingerAmount,FingerCheckSum=@FingerCheckSum WHERE EmployeeID=@EmployeeID", paras())
        If n = 0 Then
            n = ExecuteNonQuery("INSERT INTO Person_FingerImage (" & String.Join(",", cols) & ",FingerAmount,FingerCheckSum,EmployeeID) VALUES (@" &
                                String.Join(",@", cols) & ",@FingerAmount,@FingerCheckSum,@EmployeeID)", paras())
        End If
        Return n
    End Function

    Public Function GetPerson_OnePersonEntity(ByVal EmployeeID As Object) As DBData.PersonEntity Implements iDBStore.GetPerson_OnePersonEntity
        Using dt As DataTable = GetDataTable("SELECT Person.*," & PersonPhotoAndFingerColumns & " FROM Person" &
                                             " LEFT JOIN Person_Photo ON Person_Photo.EmployeeID=Person.EmployeeID" &
                                             " LEFT JOIN Person_FingerImage ON Person_FingerImage.EmployeeID=Person.EmployeeID" &
                                             " WHERE Person.EmployeeID=@EmployeeID", P("@EmployeeID", CStr(EmployeeID)))
            If dt.Rows.Count = 0 Then Return Nothing
            Dim dr As DataRow = dt.Rows(0)
            Dim en As New DBData.PersonEntity
            For Each c As String In PersonColumns
                Dim v As Object = dr(c)
                If v Is DBNull.Value Then Continue For
                Dim f As FieldInfo = GetType(DBData.PersonEntity).GetField(c)
                If f.FieldType.IsEnum Then
                    f.SetValue(en, [Enum].ToObject(f.FieldType, Convert.ToInt32(v)))
                Else
                    f.SetValue(en, Convert.ChangeType(v, f.FieldType, Globalization.CultureInfo.InvariantCulture))
                End If
            Next
            If dr("Photo") IsNot DBNull.Value Then en.Photo = CType(dr("Photo"), Byte())
            en.FPList = New List(Of Byte())
            en.FPImagelist = New List(Of Byte())
            For i As Integer = 1 To 10
                Dim fp As Object = dr("Finger" & i.ToString("00"))
                Dim img As Object = dr("Image" & i.ToString("00"))
                en.FPList.Add(If(fp Is DBNull.Value, Nothing, CType(fp, Byte())))
                en.FPImagelist.Add(If(img Is DBNull.Value, Nothing, CType(img, Byte())))
            Next
            If dr("FingerCheckSum") IsNot DBNull.Value Then en.FingerCheckSum = CUShort(CInt(dr("FingerCheckSum")) And &HFFFF)
            Using veins As DataTable = GetDataTable("SELECT VeinData FROM Person_Vein WHERE EmployeeID=@EmployeeID ORDER BY VeinIndex", P("@EmployeeID", en.EmployeeID))
                If veins.Rows.Count > 0 Then
                    en.VeinList = New List(Of Byte())
                    For Each vr As DataRow In veins.Rows
                        en.VeinList.Add(If(vr(0) Is DBNull.Value, Nothing, CType(vr(0), Byte())))
                    Next
                End If
            End Using
            Return en
        End Using
    End Function

    ''' <summary>Replaces a person's vein templates with En.VeinList.</summary>
    Public Sub UpdatePersonVein(ByVal En As DBData.PersonEntity) Implements iDBStore.UpdatePersonVein
        ExecuteNonQuery("DELETE FROM Person_Vein WHERE EmployeeID=@EmployeeID", P("@EmployeeID", En.EmployeeID))
        If En.VeinList Is Nothing Then Return
        For i As Integer = 0 To En.VeinList.Count - 1
            ExecuteNonQuery("INSERT INTO Person_Vein (EmployeeID, VeinIndex, VeinData) VALUES (@EmployeeID, @VeinIndex, @VeinData)",
                            P("@EmployeeID", En.EmployeeID), P("@VeinIndex", i), PBytes("@VeinData", En.VeinList(i)))
        Next
    End Sub

End Class
