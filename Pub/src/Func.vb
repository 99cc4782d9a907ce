Imports System.IO
Imports System.Xml

''' <summary>
''' The settings store: one XML file beside the program (LorrilorSetting.xml) whose root is &lt;lists&gt;; a key is the
''' path below the root, e.g. "Option/ServerIP". Also the system log and a few byte helpers.
''' </summary>
Public Class Func

    Private Shared ReadOnly LockObj As New Object
    Private Const RootName As String = "lists"

    ''' <summary>
    ''' The account that logged on (set by the logon form); written with each system log line.
    ''' </summary>
    Public Shared UserName As String = String.Empty

    Public Shared ReadOnly Property ConfigFilePath As String
        Get
            Return Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "LorrilorSetting.xml")
        End Get
    End Property

    ''' <summary>
    ''' Creates the settings file with an empty root when it does not exist.
    ''' </summary>
    Public Shared Sub CreateConfigFile()
        SyncLock LockObj
            If File.Exists(ConfigFilePath) Then Return
            Dim doc As New XmlDocument
            doc.AppendChild(doc.CreateXmlDeclaration("1.0", "utf-8", Nothing))
            doc.AppendChild(doc.CreateElement(RootName))
            doc.Save(ConfigFilePath)
        End SyncLock
    End Sub

    Private Shared Function LoadDocument() As XmlDocument
        If Not File.Exists(ConfigFilePath) Then CreateConfigFile()
        Dim doc As New XmlDocument
        doc.Load(ConfigFilePath)
        Return doc
    End Function

    ''' <summary>
    ''' Returns the element at Key below the root, creating every missing element on the way.
    ''' </summary>
    Private Shared Function GetOrCreate(ByVal doc As XmlDocument, ByVal Key As String) As XmlElement
        Dim node As XmlElement = doc.DocumentElement
        If String.IsNullOrEmpty(Key) Then Return node
        For Each part As String In Key.Split(New Char() {"/"c}, StringSplitOptions.RemoveEmptyEntries)
            Dim child As XmlElement = TryCast(node.SelectSingleNode(part), XmlElement)
            If child Is Nothing Then
                child = doc.CreateElement(part)
                node.AppendChild(child)
            End If
            node = child
        Next
        Return node
    End Function

    Public Shared Sub CreateParentNode(ByVal ParentNode As String)
        SyncLock LockObj
            Dim doc As XmlDocument = LoadDocument()
            GetOrCreate(doc, ParentNode)
            doc.Save(ConfigFilePath)
        End SyncLock
    End Sub

    ''' <summary>
    ''' The text of the key, or an empty string when the key is not stored.
    ''' </summary>
    Public Shared Function GetNodeValue(ByVal Key As String) As String
        SyncLock LockObj
            Dim el As XmlElement = GetXMLElement(Key)
            If el Is Nothing Then Return String.Empty
            Return el.InnerText
        End SyncLock
    End Function

    Public Shared Sub WriteConfig(ByVal Key As String, ByVal Value As String)
        SyncLock LockObj
            Dim doc As XmlDocument = LoadDocument()
            GetOrCreate(doc, Key).InnerText = If(Value, String.Empty)
            doc.Save(ConfigFilePath)
        End SyncLock
    End Sub

    ''' <summary>
    ''' Writes each pair as ParentKey/Key = Value; other children of ParentKey stay.
    ''' </summary>
    Public Shared Sub WriteConfig(ByVal Values As Dictionary(Of String, String), ByVal ParentKey As String)
        SyncLock LockObj
            Dim doc As XmlDocument = LoadDocument()
            GetOrCreate(doc, ParentKey)
            For Each kv As KeyValuePair(Of String, String) In Values
                GetOrCreate(doc, If(String.IsNullOrEmpty(ParentKey), kv.Key, ParentKey & "/" & kv.Key)).InnerText = If(kv.Value, String.Empty)
            Next
            doc.Save(ConfigFilePath)
        End SyncLock
    End Sub

    ''' <summary>
    ''' The texts of the children of Key in document order; an empty list when Key is not stored.
    ''' </summary>
    Public Shared Function GetNodeChildrenValues(ByVal Key As String) As List(Of String)
        Dim lst As New List(Of String)
        SyncLock LockObj
            Dim el As XmlElement = GetXMLElement(Key)
            If el Is Nothing Then Return lst
            For Each n As XmlNode In el.ChildNodes
                If n.NodeType = XmlNodeType.Element Then lst.Add(n.InnerText)
            Next
        End SyncLock
        Return lst
    End Function

    ''' <summary>
    ''' Replaces every child of Key with one element a pair (name = key, text = value).
    ''' </summary>
    Public Shared Sub WriteConfigChildrenValue(ByVal Values As Dictionary(Of String, String), ByVal Key As String)
        SyncLock LockObj
            Dim doc As XmlDocument = LoadDocument()
            Dim parent As XmlElement = GetOrCreate(doc, Key)
            parent.RemoveAll()
            For Each kv As KeyValuePair(Of String, String) In Values
                Dim child As XmlElement = doc.CreateElement(kv.Key)
                child.InnerText = If(kv.Value, String.Empty)
                parent.AppendChild(child)
            Next
            doc.Save(ConfigFilePath)
        End SyncLock
    End Sub

    ''' <summary>
    ''' The element at Key in the settings file, or Nothing.
    ''' </summary>
    Public Shared Function GetXMLElement(ByVal Key As String) As XmlElement
        SyncLock LockObj
            If Not File.Exists(ConfigFilePath) Then Return Nothing
            Return GetXMLElement(ConfigFilePath, Key)
        End SyncLock
    End Function

    ''' <summary>
    ''' The element at XPath below the &lt;lists&gt; root of FileName, or Nothing.
    ''' </summary>
    Public Shared Function GetXMLElement(ByVal FileName As String, ByVal XPath As String) As XmlElement
        Dim doc As New XmlDocument
        doc.Load(FileName)
        If String.IsNullOrEmpty(XPath) Then Return doc.DocumentElement
        Return TryCast(doc.SelectSingleNode(RootName & "/" & XPath), XmlElement)
    End Function

    Public Shared Function GetNodeLanguage() As String
        Return GetNodeValue("Option/Language")
    End Function

    ''' <summary>
    ''' Adds one line to the SystemLog table (time, account, action, detail). Before logon, or when
    ''' the database cannot be reached, the line goes to SystemLog.txt beside the program.
    ''' </summary>
    Public Shared Sub WriteLog(ByVal Action As String, ByVal Detail As String)
        Try
            If DBFactory.IsConnectionStringSet Then
                Using cn As Common.DbConnection = DBFactory.CreateConnection()
                    cn.Open()
                    Using cmd As Common.DbCommand = cn.CreateCommand
                        cmd.CommandText = "INSERT INTO SystemLog ([DateTime],UserName,Action,Detail) VALUES (@DateTime,@UserName,@Action,@Detail)"
                        AddParameter(cmd, "@DateTime", DbType.DateTime, Now)
                        AddParameter(cmd, "@UserName", DbType.String, If(UserName, String.Empty))
                        AddParameter(cmd, "@Action", DbType.String, If(Action, String.Empty))
                        AddParameter(cmd, "@Detail", DbType.String, If(Detail, String.Empty))
                        cmd.ExecuteNonQuery()
                    End Using
                End Using
                Return
            End If
        Catch ex As Exception
            Detail = Detail & " (" & ex.Message & ")"
        End Try
        Try
            SyncLock LockObj
                File.AppendAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "SystemLog.txt"), Now.ToString("yyyy-MM-dd HH:mm:ss") & vbTab & UserName & vbTab & Action & vbTab & Detail & vbCrLf)
            End SyncLock
        Catch
        End Try
    End Sub

    Private Shared Sub AddParameter(ByVal cmd As Common.DbCommand, ByVal Name As String, ByVal T As DbType, ByVal Value As Object)
        Dim p As Common.DbParameter = cmd.CreateParameter
        p.ParameterName = Name
        p.DbType = T
        p.Value = Value
        cmd.Parameters.Add(p)
    End Sub

    ''' <summary>
    ''' "0AFF" gives {&amp;H0A, &amp;HFF}; an empty text gives an empty array.
    ''' </summary>
    Public Shared Function GetBytesFromHexString(ByVal Hex As String) As Byte()
        If String.IsNullOrEmpty(Hex) Then Return New Byte() {}
        Dim b(Hex.Length \ 2 - 1) As Byte
        For i As Integer = 0 To b.Length - 1
            b(i) = Convert.ToByte(Hex.Substring(i * 2, 2), 16)
        Next
        Return b
    End Function

    Public Shared Function GetHexStringFromBytes(ByVal Data() As Byte) As String
        If Data Is Nothing Then Return String.Empty
        Return BitConverter.ToString(Data).Replace("-", "")
    End Function

End Class
