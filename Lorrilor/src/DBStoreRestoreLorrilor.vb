''' <summary>
''' Rebuilds stored records from an XML export file whose path the constructor keeps in _FileName.
''' Each public Restore method covers one area: it first calls the matching DBStore clear routine.
''' It then fetches a section under Detail with Pub.Func.GetXMLElement and turns each child element
''' into an entity by reading named sub-elements through GetNodeValue or GetDateValue. Most areas
''' pass an entity to a DBStore add routine only when the matching existence check returns False.
''' Absent text fields come back as empty strings and absent dates as 1900-01-01 12:00. Photos,
''' fingerprint templates, images and zone data travel as hex text and are turned back into byte
''' arrays.
''' </summary>
Public Class DBStoreRestoreLorrilor
    ''' <summary>
    ''' Set once by the constructor and passed to every GetXMLElement call, so all sections come
    ''' from the same file.
    ''' </summary>
    Private _FileName As String = String.Empty
    Public Sub New(ByVal FileName As String)
        _FileName = FileName
    End Sub
    Public Sub RestorePerson()
        DBStore.ClearPerson()
        ' Each child of Detail/Person is one person record whose fields are its own child
        ' elements. If the lookup returned Nothing, reading ChildNodes below would raise a
        ' NullReferenceException.
        Dim el As Xml.XmlElement = Pub.Func.GetXMLElement(_FileName, "Detail/Person")
        Dim pe As DBData.PersonEntity
        For Each ele As Xml.XmlElement In el.ChildNodes
            pe = New DBData.PersonEntity
            pe.UserID = GetNodeValue(ele, "UserID")
            pe.LastUserID = GetNodeValue(ele, "LastUserID")
            pe.EmployeeID = GetNodeValue(ele, "EmployeeID")
            pe.CardNo = GetNodeValue(ele, "CardNo")
            pe.Name = GetNodeValue(ele, "Name")
            pe.Department = GetNodeValue(ele, "Department")
            pe.UserType = GetNodeValue(ele, "UserType")
            pe.BypassTimeZoneLevel = GetNodeValue(ele, "BypassTimeZoneLevel")
            pe.UserEnabled = GetNodeValue(ele, "UserEnabled")
            pe.ExpireFrom = GetDateValue(ele, "ExpireFrom")
            pe.ExpireTo = GetDateValue(ele, "ExpireTo")
            ' The stored password text is passed through Pub.Encrypt.DeEncryptString before it is
            ' kept on the entity; an absent field hands it an empty string.
            pe.PersonalPassword = Pub.Encrypt.DeEncryptString(GetNodeValue(ele, "PersonalPassword"))

            pe.Group01 = GetNodeValue(ele, "Group01")
            pe.Group02 = GetNodeValue(ele, "Group02")
            pe.Group03 = GetNodeValue(ele, "Group03")
            pe.Group04 = GetNodeValue(ele, "Group04")

            pe.WorkStatus = GetNodeValue(ele, "WorkStatus")
            pe.Sex = GetNodeValue(ele, "Sex")
            pe.LastName = GetNodeValue(ele, "LastName")
            pe.FirstName = GetNodeValue(ele, "FirstName")
            pe.NickName = GetNodeValue(ele, "NickName")
            pe.EnglishName = GetNodeValue(ele, "EnglishName")
            pe.WorkUnit = GetNodeValue(ele, "WorkUnit")
            pe.Position = GetNodeValue(ele, "Position")
            pe.Title = GetNodeValue(ele, "Title")

            pe.SkillLevel = GetNodeValue(ele, "SkillLevel")
            pe.BirthDate = GetDateValue(ele, "BirthDate")
            pe.MaritalStatus = GetNodeValue(ele, "MaritalStatus")
            pe.EntryDate = GetDateValue(ele, "EntryDate")
            pe.DismissionDate = GetDateValue(ele, "DismissionDate")

            pe.CredentialName = GetNodeValue(ele, "CredentialName")
            pe.CredentialNo = GetNodeValue(ele, "CredentialNo")
            pe.Education = GetNodeValue(ele, "Education")
            pe.GraduationSchool = GetNodeValue(ele, "GraduationSchool")
            pe.GraduationDate = GetDateValue(ele, "GraduationDate")

            pe.WorkPhone = GetNodeValue(ele, "WorkPhone")
            pe.PersonalPhone = GetNodeValue(ele, "PersonalPhone")
            pe.FamilyPhone = GetNodeValue(ele, "FamilyPhone")
            pe.WorkEmail = GetNodeValue(ele, "WorkEmail")
            pe.PersonalEmail = GetNodeValue(ele, "PersonalEmail")

            pe.Postcode = GetNodeValue(ele, "Postcode")
            pe.FamilyAddress = GetNodeValue(ele, "FamilyAddress")
            pe.OtherContacts = GetNodeValue(ele, "OtherContacts")

            pe.SocialSecurityNo = GetNodeValue(ele, "SocialSecurityNo")
            pe.PoliticalStatus = GetNodeValue(ele, "PoliticalStatus")
            pe.Nation = GetNodeValue(ele, "Nation")
            pe.NativePlace = GetNodeValue(ele, "NativePlace")
            pe.Hobby = GetNodeValue(ele, "Hobby")

            pe.Note = GetNodeValue(ele, "Note")

            Dim checkum As String = GetNodeValue(ele, "FingerCheckSum")
            ' The IsNumeric guard skips empty or non-numeric text and leaves FingerCheckSum at its
            ' default. For example, "1234" becomes 1234, while a numeric value above 65535 would
            ' overflow the UShort conversion.
            If Not String.IsNullOrEmpty(checkum) AndAlso IsNumeric(checkum) Then
                pe.FingerCheckSum = CType(checkum, UShort)
            End If

            Dim str As String = GetNodeValue(ele, "Photo")
            ' A missing or empty Photo element leaves Photo as Nothing rather than an empty array.
            If String.IsNullOrEmpty(str) Then
                pe.Photo = Nothing
            Else
                pe.Photo = Pub.Func.GetBytesFromHexString(str)
            End If

            ' Becomes True once any FingerNN element holds data, and decides below whether the
            ' fingerprint update runs for this person.
            Dim ret As Boolean = False
            ' New Byte(9)() {} is an array of ten Nothing entries, so each list starts with
            ' exactly ten slots. The loop below relies on that count.
            pe.FPList = New List(Of Byte())(New Byte(9)() {}) : pe.FPImagelist = New List(Of Byte())(New Byte(9)() {})
            For i As Integer = 0 To pe.FPList.Count - 1
                ' Builds the two-digit slot suffix: i = 0 gives "01" and i = 9 gives "10", so the
                ' tags read are Finger01 to Finger10 and Image01 to Image10.
                Dim str2 As String = (i + 1).ToString.PadLeft(2, "0"c)
                str = GetNodeValue(ele, "Finger" + str2)
                If String.IsNullOrEmpty(str) Then
                    pe.FPList(i) = Nothing
                Else
                    pe.FPList(i) = Pub.Func.GetBytesFromHexString(str)
                    ret = True
                End If

                ' Images are read independently of templates, so a slot can hold an image without
                ' a template. Images alone do not set ret.
                str = GetNodeValue(ele, "Image" + str2)
                If String.IsNullOrEmpty(str) Then
                    pe.FPImagelist(i) = Nothing
                Else
                    pe.FPImagelist(i) = Pub.Func.GetBytesFromHexString(str)
                End If
            Next

            ' Only people for whom IsExistPersonEmployeeID returns False are stored.
            If DBStore.IsExistPersonEmployeeID(pe) Then
            Else
                DBStore.AddPerson(pe)
                If ret Then
                    ' Runs after AddPerson and only when at least one fingerprint template was
                    ' present.
                    DBStore.UpdatePersonFingerImage(pe)
                End If
            End If
        Next

        ' Person settings are collected into one list and handed to UpdatePersonSetting in a
        ' single call after the loop, not per entry.
        el = Pub.Func.GetXMLElement(_FileName, "Detail/PersonSetting")
        Dim pslist As New List(Of DBData.PersonSettingEntity)
        For Each ele2 As Xml.XmlElement In el.ChildNodes
            Dim pea As New DBData.PersonSettingEntity
            pea.Position = GetNodeValue(ele2, "Position")
            pea.Title = GetNodeValue(ele2, "Title")
            pea.SkillLevel = GetNodeValue(ele2, "SkillLevel")
            pea.CredentialName = GetNodeValue(ele2, "CredentialName")
            pea.PoliticalStatus = GetNodeValue(ele2, "PoliticalStatus")
            pea.Religion = GetNodeValue(ele2, "Religion")
            pea.Nation = GetNodeValue(ele2, "Nation")
            pea.NativePlace = GetNodeValue(ele2, "NativePlace")
            pea.Reserved01 = GetNodeValue(ele2, "Reserved01")
            pea.Reserved02 = GetNodeValue(ele2, "Reserved02")
            pslist.Add(pea)
        Next
        DBStore.UpdatePersonSetting(pslist)

    End Sub
    ''' <summary>
    ''' Scans only the direct children of el in document order and returns the InnerText of the
    ''' first one whose name matches exactly, case included. Every child must be an element, because
    ''' the typed For Each cast fails on text or comment nodes. When there is no match the result is
    ''' String.Empty, so callers cannot tell an absent element from an empty one.
    ''' </summary>
    Private Function GetNodeValue(ByVal el As Xml.XmlElement, ByVal NodeName As String) As String
        For Each ele As Xml.XmlElement In el.ChildNodes
            If ele.Name = NodeName Then
                Return ele.InnerText
            End If
        Next
        Return String.Empty
    End Function
    ''' <summary>
    ''' An absent or empty element yields noon on 1900-01-01 instead of an exception.
    ''' </summary>
    Private Function GetDateValue(ByVal el As Xml.XmlElement, ByVal NodeName As String) As DateTime
        Dim Strdate As String = GetNodeValue(el, NodeName)
        If String.IsNullOrEmpty(Strdate) Then
            Return New DateTime(1900, 1, 1, 12, 0, 0)
        Else
            ' CType converts with the current culture's date rules. Text it cannot parse raises
            ' InvalidCastException, which ends the whole restore method.
            Return CType(Strdate, DateTime)
        End If
    End Function
    ''' <summary>
    ''' Each child contributes the text of its Department element, passed on as-is and empty when
    ''' the element is absent. There is no existence check here, unlike the other areas.
    ''' </summary>
    Public Sub RestoreDepartment()
        DBStore.ClearDepartment()
        Dim el As Xml.XmlElement = Pub.Func.GetXMLElement(_FileName, "Detail/Department")
        For Each ele As Xml.XmlElement In el.ChildNodes
            DBStore.AddDepartment(GetNodeValue(ele, "Department"))
        Next
    End Sub
    Public Sub RestoreWorkTitle()
        DBStore.ClearTitle()
        Dim el As Xml.XmlElement = Pub.Func.GetXMLElement(_FileName, "Detail/WorkTitle")
        For Each ele As Xml.XmlElement In el.ChildNodes
            ' Both the title text and its GroupID are passed as the raw strings read from the
            ' element.
            DBStore.AddTitle(GetNodeValue(ele, "Title"), GetNodeValue(ele, "GroupID"))
        Next
    End Sub
    Public Sub RestoreHoliday()
        DBStore.ClearHoliday()
        Dim el As Xml.XmlElement = Pub.Func.GetXMLElement(_FileName, "Detail/Holiday")
        Dim holiday As DBData.HolidayEntity
        For Each ele As Xml.XmlElement In el.ChildNodes
            holiday = New DBData.HolidayEntity
            ' Month and Day are read as text and assigned directly. The add is skipped when
            ' IsExistHolidayIDOrDatetime returns True.
            holiday.HolidayID = GetNodeValue(ele, "HolidayID")
            holiday.Name = GetNodeValue(ele, "Name")
            holiday.Month = GetNodeValue(ele, "Month")
            holiday.Day = GetNodeValue(ele, "Day")
            holiday.Note = GetNodeValue(ele, "Note")
            If DBStore.IsExistHolidayIDOrDatetime(holiday) Then
            Else
                DBStore.AddHoliday(holiday)
            End If
        Next
    End Sub
    Public Sub RestoreTerminal()
        DBStore.ClearTerminal()
        ' Each terminal carries only an ID, name and note. It is added only when IsExistTerminal
        ' returns False.
        Dim el As Xml.XmlElement = Pub.Func.GetXMLElement(_FileName, "Detail/Terminal")
        Dim Terminal As TaldaLia.Entity.TerminalEntity
        For Each ele As Xml.XmlElement In el.ChildNodes
            Terminal = New TaldaLia.Entity.TerminalEntity
            Terminal.TerminalID = GetNodeValue(ele, "TerminalID")
            Terminal.Name = GetNodeValue(ele, "Name")
            Terminal.Note = GetNodeValue(ele, "Note")

            If DBStore.IsExistTerminal(Terminal) Then
            Else
                DBStore.AddTerminal(Terminal)
            End If
        Next
    End Sub
    ''' <summary>
    ''' 时段、时区、门、组
    ''' </summary>
    Public Sub RestoreTimesetTimezoneDoorGroup()
        'timeset
        DBStore.ClearTimesetTimezoneDoorGroup()
        ' One combined clear call precedes the four sections, which are then restored in the order
        ' time sets, time zones, doors, groups.
        Dim el As Xml.XmlElement = Pub.Func.GetXMLElement(_FileName, "Detail/TimeSet")
        Dim tset As DBData.TimeSetEntity
        For Each ele As Xml.XmlElement In el.ChildNodes
            tset = New DBData.TimeSetEntity
            tset.TimeSetID = GetNodeValue(ele, "TimeSetID")
            tset.Name = GetNodeValue(ele, "Name")
            tset.IsFixed = GetNodeValue(ele, "IsFixed")
            ' Start and end times go through GetDateValue, so a missing time becomes 12:00 on
            ' 1900-01-01.
            tset.StartTime = GetDateValue(ele, "StartTime")
            tset.EndTime = GetDateValue(ele, "EndTime")
            tset.Note = GetNodeValue(ele, "Note")
            If Not DBStore.IsExistTimeSetID(tset) Then
                DBStore.AddTimeSet(tset)
            End If
        Next

        'timezone
        el = Pub.Func.GetXMLElement(_FileName, "Detail/TimeZone")
        Dim tz As DBData.TimeZoneEntity
        Dim str As String
        Dim bytes() As Byte

        For Each ele As Xml.XmlElement In el.ChildNodes
            tz = New DBData.TimeZoneEntity
            tz.TimeZoneID = GetNodeValue(ele, "TimeZoneID")
            tz.Name = GetNodeValue(ele, "Name")
            tz.IsFixed = GetNodeValue(ele, "IsFixed")
            tz.Note = GetNodeValue(ele, "Note")
            ' ZoneData is hex text decoded inline: two characters per byte, each pair parsed in
            ' base 16.
            str = GetNodeValue(ele, "ZoneData")
            If String.IsNullOrEmpty(str) Then
                tz.ZoneData = Nothing
            Else
                ' The array size is half the text length. For example, "0A1B2C3D" has length 8,
                ' giving bytes(0 To 3) filled with 10, 27, 44 and 61.
                ReDim bytes(CType(str.Length / 2, Integer) - 1)
                For i As Integer = 0 To CType((str.Length / 2 - 1), Integer)
                    bytes(i) = Convert.ToByte(str.Substring(i * 2, 2), 16)
                Next
                tz.ZoneData = bytes
            End If
            If Not DBStore.IsExistTimeZoneID(tz) Then
                DBStore.AddTimeZone(tz)
            End If
        Next

        'door
        el = Pub.Func.GetXMLElement(_FileName, "Detail/Door")
        Dim d As DBData.DoorEntity
        For Each ele As Xml.XmlElement In el.ChildNodes
            d = New DBData.DoorEntity
            d.DoorID = GetNodeValue(ele, "DoorID")
            d.Name = GetNodeValue(ele, "Name")
            d.TerminalID = GetNodeValue(ele, "TerminalID")
            d.DoorIndex = GetNodeValue(ele, "DoorIndex")
            d.Note = GetNodeValue(ele, "Note")
            ' A door is added only when IsExistDoorID_or_TIDandDoorIndex returns False for it.
            If Not DBStore.IsExistDoorID_or_TIDandDoorIndex(d) Then
                DBStore.AddDoor(d)
            End If
        Next

        'group
        el = Pub.Func.GetXMLElement(_FileName, "Detail/Group")
        Dim g As DBData.GroupEntity
        For Each ele As Xml.XmlElement In el.ChildNodes
            g = New DBData.GroupEntity
            g.GroupID = GetNodeValue(ele, "GroupID")
            g.Name = GetNodeValue(ele, "Name")
            g.Note = GetNodeValue(ele, "Note")
            Dim ele2 As Xml.XmlElement = ele.SelectSingleNode("GroupAccession ")
            For Each ele3 As Xml.XmlElement In ele2.ChildNodes
                ' Each access row is given its parent group's GroupID, so the rows carry the link
                ' themselves when the group is added.
                Dim ga As New DBData.GroupEntity.GroupAccession
                ga.GroupID = g.GroupID
                ga.DoorID = GetNodeValue(ele3, "DoorID")
                ga.Accessible = GetNodeValue(ele3, "Accessible")
                ga.TimeZoneID = GetNodeValue(ele3, "TimeZoneID")
                ga.DoorID = GetNodeValue(ele3, "DoorID")
                g.AccessionList.Add(ga)
            Next
            ' The group is passed to AddGroup together with its collected AccessionList, and only
            ' when IsExistGroupID returns False.
            If Not DBStore.IsExistGroupID(g) Then
                DBStore.AddGroup(g)
            End If
        Next
    End Sub

End Class
