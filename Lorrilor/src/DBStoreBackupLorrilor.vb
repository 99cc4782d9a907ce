' Writes a snapshot of database tables to a new XML backup file in a Backup folder under the
' application's startup directory. The constructor picks an unused file name, writes an empty
' skeleton with a Header and a Detail section, and keeps both nodes. Each Backup method then
' registers its section names through AddHeader or AddDetail. It fills the matching Detail child
' with one numbered element per row and one child element per column, and saves to disk. The
' constructor must have succeeded before any other call, because every method writes through the
' cached nodes and path.
Imports System.Xml
Imports System.IO
Imports System.Text
Imports Pub

Public Class DBStoreBackupLorrilor
    Private myPath As String = String.Empty
    Private Ext As String = ".lorrilor"
    ''' <summary>
    ''' Set by the constructor to the lists/Header node; AddHeader records each backed-up section
    ''' name here.
    ''' </summary>
    Private HeaderNode As XmlElement = Nothing
    ''' <summary>
    ''' Set by the constructor to the lists/Detail node; every section's row data is appended
    ''' beneath it.
    ''' </summary>
    Private DetailNode As XmlElement = Nothing
    Private mydoc As New XmlDocument

    Public Sub New()
        Dim strBackupHeader As String
        ' The folder is created on demand, so the first backup on a machine does not fail on a
        ' missing directory.
        Dim BackPath As String = Application.StartupPath & "\Backup\"

        If Not System.IO.Directory.Exists(BackPath) Then
            System.IO.Directory.CreateDirectory(BackPath)
        End If
        ' Month and day are padded to two digits, so month 3 becomes "03" and names sort in date
        ' order.
        Dim BaseName As String = Now.Year.ToString & Now.Month.ToString.PadLeft(2, "0"c) & Now.Day.ToString.PadLeft(2, "0"c)
        Dim SuffixedPath As String
        myPath = BackPath & BaseName & Ext
        ' When today's name is taken, suffixes (1) to (1000) are tried in order and the first free
        ' one is used. If all 1000 exist, myPath still points at an existing file and the check
        ' below throws.
        If File.Exists(myPath) Then
            Dim count As Integer
            For count = 1 To 1000
                SuffixedPath = BackPath & BaseName & "(" & count & ")" & Ext
                If (Not File.Exists(SuffixedPath)) Then
                    myPath = SuffixedPath
                    Exit For
                End If
            Next
        End If
        If File.Exists(myPath) Then
            Throw New Exception("File existed!" & myPath)
        Else
            ' The skeleton is written as text and then reloaded, so mydoc starts with exactly the
            ' lists/Header and lists/Detail nodes that the two SelectSingleNode calls below rely
            ' on.
            strBackupHeader = "<?xml version=""1.0"" encoding=""utf-8""?>"
            strBackupHeader = strBackupHeader & vbCrLf & "<!-- Backup File -->"
            strBackupHeader = strBackupHeader & vbCrLf & "<lists>"
            strBackupHeader = strBackupHeader & vbCrLf & "<Header>"
            strBackupHeader = strBackupHeader & vbCrLf & "</Header>"
            strBackupHeader = strBackupHeader & vbCrLf & "<Detail>"
            strBackupHeader = strBackupHeader & vbCrLf & "</Detail>"
            strBackupHeader = strBackupHeader & vbCrLf & "</lists>"
            File.AppendAllText(myPath, strBackupHeader)
            mydoc.Load(myPath)
            HeaderNode = mydoc.SelectSingleNode("lists/Header")
            DetailNode = mydoc.SelectSingleNode("lists/Detail")
        End If
    End Sub
    Public Sub BackupPerson()
        ' AddHeader creates both Header/Person and Detail/Person. The SelectSingleNode call below
        ' finds the first Person child, so a second call to this method would add a second empty
        ' container and put its rows into the first one.
        AddHeader("Person")
        Dim dt As DataTable = DBStore.LoadPerson("")
        Dim index As Integer = 1
        Dim myNode As XmlElement = DetailNode.SelectSingleNode("Person")
        Dim myElement As XmlElement
        For Each dr As DataRow In dt.Rows
            ' Row elements are numbered by position, Person1, Person2 and so on, not by any key
            ' column. Each column name becomes an element name, so CreateElement throws if a
            ' column name is not a valid XML name.
            myElement = mydoc.CreateElement("Person" & index.ToString)
            For Each dc As DataColumn In dt.Columns
                Dim subNode As XmlElement = mydoc.CreateElement(dc.ColumnName)
                Select Case dc.ColumnName
                    Case "PersonalPassword"
                        ' The password column is passed through Encrypt.EncryptString before it is
                        ' stored, rather than written as plain text.
                        subNode.InnerText = Encrypt.EncryptString(dr(dc.ColumnName).ToString)
                    Case "Photo", "Finger01", "Finger02", "Finger03", "Finger04", "Finger05", "Finger06", "Finger07", "Finger08", "Finger09", "Finger10", "Image01", "Image02", "Image03", "Image04", "Image05", "Image06", "Image07", "Image08", "Image09", "Image10"
                        ' Photo, fingerprint and image columns hold binary data. A null becomes an
                        ' empty element; anything else must be a Byte array, or CType throws, and
                        ' it is stored as text through Func.GetHexStringFromBytes.
                        If dr(dc.ColumnName) Is DBNull.Value Then
                            subNode.InnerText = String.Empty
                        Else
                            Dim myData() As Byte = CType(dr(dc.ColumnName), Byte())
                            subNode.InnerText = Func.GetHexStringFromBytes(myData)

                        End If
                    Case Else
                        subNode.InnerText = dr(dc).ToString
                End Select
                myElement.AppendChild(subNode)
            Next
            index += 1
            myNode.AppendChild(myElement)
        Next
        ' The Person section is saved before settings are read, so a failure while loading
        ' settings still leaves the person data on disk.
        mydoc.Save(myPath)

        ' PersonSetting is registered only under Detail, so it appears as a child section of the
        ' data without its own entry in Header.
        AddDetail("PersonSetting")
        dt = DBStore.LoadPersonSetting()
        index = 1

        myNode = DetailNode.SelectSingleNode("PersonSetting")
        For Each dr As DataRow In dt.Rows
            myElement = mydoc.CreateElement("Setting" & index.ToString)
            For Each dc As DataColumn In dt.Columns
                Dim subNode As XmlElement = mydoc.CreateElement(dc.ColumnName)
                subNode.InnerText = dr(dc).ToString()
                myElement.AppendChild(subNode)
            Next
            index += 1
            myNode.AppendChild(myElement)
        Next
        mydoc.Save(myPath)
        dt.Dispose()
    End Sub
    Public Sub BackupDepartment()
        ' Department, WorkTitle, Terminal and Holiday follow the same pattern. Each registers one
        ' Header and Detail name, writes every column through ToString with no special cases, and
        ' saves once at the end.
        AddHeader("Department")
        Dim dt As DataTable = DBStore.LoadDepartment("")
        Dim index As Integer = 1
        Dim myNode As XmlElement = DetailNode.SelectSingleNode("Department")
        Dim myElement As XmlElement
        For Each dr As DataRow In dt.Rows
            myElement = mydoc.CreateElement("Department" & index.ToString)
            For Each dc As DataColumn In dt.Columns
                Dim subNode As XmlElement = mydoc.CreateElement(dc.ColumnName)
                subNode.InnerText = dr(dc).ToString()
                myElement.AppendChild(subNode)
            Next
            index += 1
            myNode.AppendChild(myElement)
        Next
        mydoc.Save(myPath)
        dt.Dispose()
    End Sub
    Public Sub BackupWorkTitle()
        AddHeader("WorkTitle")
        Dim dt As DataTable = DBStore.LoadTitle("")
        Dim index As Integer = 1
        Dim myNode As XmlElement = DetailNode.SelectSingleNode("WorkTitle")
        Dim myElement As XmlElement
        For Each dr As DataRow In dt.Rows
            myElement = mydoc.CreateElement("WorkTitle" & index.ToString)
            For Each dc As DataColumn In dt.Columns
                Dim subNode As XmlElement = mydoc.CreateElement(dc.ColumnName)
                subNode.InnerText = dr(dc).ToString()
                myElement.AppendChild(subNode)
            Next
            index += 1
            myNode.AppendChild(myElement)
        Next
        mydoc.Save(myPath)
        dt.Dispose()
    End Sub
    Public Sub BackupTerminal()
        AddHeader("Terminal")
        Dim dt As DataTable = DBStore.LoadTerminal("")
        Dim index As Integer = 1
        Dim myNode As XmlElement = DetailNode.SelectSingleNode("Terminal")
        Dim myElement As XmlElement
        For Each dr As DataRow In dt.Rows
            myElement = mydoc.CreateElement("Terminal" & index.ToString)
            For Each dc As DataColumn In dt.Columns
                Dim subNode As XmlElement = mydoc.CreateElement(dc.ColumnName)
                subNode.InnerText = dr(dc).ToString()
                myElement.AppendChild(subNode)
            Next
            index += 1
            myNode.AppendChild(myElement)
        Next
        mydoc.Save(myPath)
        dt.Dispose()
    End Sub
    Public Sub BackupHoliday()
        AddHeader("Holiday")
        Dim dt As DataTable = DBStore.LoadHoliday("")
        Dim index As Integer = 1
        Dim myNode As XmlElement = DetailNode.SelectSingleNode("Holiday")
        Dim myElement As XmlElement
        For Each dr As DataRow In dt.Rows
            myElement = mydoc.CreateElement("Holiday" & index.ToString)
            For Each dc As DataColumn In dt.Columns
                Dim subNode As XmlElement = mydoc.CreateElement(dc.ColumnName)
                subNode.InnerText = dr(dc).ToString()
                myElement.AppendChild(subNode)
            Next
            index += 1
            myNode.AppendChild(myElement)
        Next
        mydoc.Save(myPath)
        dt.Dispose()
    End Sub
    Public Sub BackupTimesetTimezoneDoorGroup()
        ' Only Group gets a Header entry; TimeSet, TimeZone and Door are Detail-only containers.
        ' All four sections are created empty and saved here. Their rows are saved only once, at
        ' the end of the method, so an exception midway leaves the file with empty sections.
        AddHeader("Group")
        AddDetail("TimeSet")
        AddDetail("TimeZone")
        AddDetail("Door")
        Dim dt As DataTable = DBStore.LoadTimeSet("")
        Dim index As Integer = 1
        Dim myNode As XmlElement = DetailNode.SelectSingleNode("TimeSet")
        Dim myElement As XmlElement
        For Each dr As DataRow In dt.Rows
            myElement = mydoc.CreateElement("TimeSet" & index.ToString)
            For Each dc As DataColumn In dt.Columns
                Dim subNode As XmlElement = mydoc.CreateElement(dc.ColumnName)
                subNode.InnerText = dr(dc).ToString()
                myElement.AppendChild(subNode)
            Next
            index += 1
            myNode.AppendChild(myElement)
        Next

        dt = DBStore.LoadTimeZone("")
        myNode = DetailNode.SelectSingleNode("TimeZone")
        index = 1
        For Each dr As DataRow In dt.Rows
            myElement = mydoc.CreateElement("TimeZone" & index.ToString)
            For Each dc As DataColumn In dt.Columns
                Dim subNode As XmlElement = mydoc.CreateElement(dc.ColumnName)
                Select Case dc.ColumnName
                    ' ZoneData is binary and is hex-encoded inline. A null uses DBNull's ToString,
                    ' which gives an empty element.
                    Case "ZoneData"
                        If dr(dc.ColumnName) Is DBNull.Value Then
                            subNode.InnerText = dr(dc).ToString()
                        Else
                            Dim myData() As Byte = CType(dr(dc.ColumnName), Byte())
                            Dim sb As New StringBuilder
                            For myindex As Integer = 0 To myData.Length - 1
                                ' Hex drops leading zeros, so padding keeps two characters per
                                ' byte: 10 gives "A" and is padded to "0A", and 255 gives "FF".
                                ' The string can then be split back into bytes in fixed pairs.
                                sb.Append(Hex(myData(myindex)).ToString.PadLeft(2, "0"c))
                            Next
                            subNode.InnerText = sb.ToString
                        End If
                    Case Else
                        subNode.InnerText = dr(dc).ToString()
                End Select
                myElement.AppendChild(subNode)
            Next
            index += 1
            myNode.AppendChild(myElement)
        Next


        dt = DBStore.LoadDoor("")
        myNode = DetailNode.SelectSingleNode("Door")
        index = 1
        For Each dr As DataRow In dt.Rows
            myElement = mydoc.CreateElement("Door" & index.ToString)
            For Each dc As DataColumn In dt.Columns
                Dim subNode As XmlElement = mydoc.CreateElement(dc.ColumnName)
                subNode.InnerText = dr(dc).ToString()
                myElement.AppendChild(subNode)
            Next
            index += 1
            myNode.AppendChild(myElement)
        Next

        dt = DBStore.LoadGroup("")
        ' Group rows are written last, into the Detail/Group container that AddHeader created at
        ' the start of this method.
        myNode = DetailNode.SelectSingleNode("Group")
        index = 1
        For Each dr As DataRow In dt.Rows
            myElement = mydoc.CreateElement("Group" & index.ToString)
            For Each dc As DataColumn In dt.Columns
                Dim subNode As XmlElement = mydoc.CreateElement(dc.ColumnName)
                subNode.InnerText = dr(dc).ToString()
                myElement.AppendChild(subNode)
            Next

            ' For each group row, its accession rows are loaded by the row's GroupID. This needs a
            ' GroupID column whose value converts with CInt; a null value throws here.
            Dim dtGroupAccession As DataTable = DBStore.LoadGroupAccession(CInt(dr("GroupID")), False)
            ' The accession rows are nested inside the group element as GroupAccession, with one
            ' Accessions child per row. A group with no accessions still gets an empty
            ' GroupAccession element.
            Dim mySubNode As XmlElement = mydoc.CreateElement("GroupAccession")
            For Each drGroupAccession As DataRow In dtGroupAccession.Rows
                Dim myAccessionNode As XmlElement = mydoc.CreateElement("Accessions")
                For Each dcGroupAccession As DataColumn In dtGroupAccession.Columns
                    Dim subNode As XmlElement = mydoc.CreateElement(dcGroupAccession.ColumnName)
                    subNode.InnerText = drGroupAccession(dcGroupAccession).ToString()
                    myAccessionNode.AppendChild(subNode)
                Next
                mySubNode.AppendChild(myAccessionNode)
            Next
            myElement.AppendChild(mySubNode)
            myNode.AppendChild(myElement)
            ' Unlike the other loops, index is increased after the element is appended. Numbering
            ' is unchanged: Group1, Group2 and so on.
            index += 1
        Next
        mydoc.Save(myPath)
        dt.Dispose()
    End Sub

    ''' <summary>
    ''' Makes two separate elements with the same name, because one XmlElement can have only one
    ''' parent. Header gets a marker listing the section, and Detail gets the container that the
    ''' Backup methods fill.
    ''' </summary>
    Public Sub AddHeader(ByVal strName As String)
        Dim myElement As XmlElement = mydoc.CreateElement(strName)
        HeaderNode.AppendChild(myElement)

        myElement = mydoc.CreateElement(strName)
        DetailNode.AppendChild(myElement)
        ' Saving right away puts the empty section on disk even if loading the data later fails.
        mydoc.Save(myPath)
    End Sub

    ''' <summary>
    ''' Adds only a Detail container with no Header marker, for sub-sections that belong to a
    ''' section already registered with AddHeader.
    ''' </summary>
    Public Sub AddDetail(ByVal strName As String)
        Dim myElement As XmlElement = mydoc.CreateElement(strName)
        DetailNode.AppendChild(myElement)
        mydoc.Save(myPath)
    End Sub
End Class
