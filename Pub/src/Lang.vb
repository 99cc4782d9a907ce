Imports System.Globalization
Imports System.IO
Imports System.Resources
Imports System.Threading

''' <summary>
''' The program's strings, read from ResourceFile\Lorrilor[.culture].resources beside the
''' program; a culture with no file of its own falls back to the neutral Lorrilor.resources.
''' The culture comes from the Option/Language setting ("Name [xx-XX]").
''' </summary>
Public Class Lang

    Private Shared _Manager As ResourceManager = Nothing
    Private Shared ReadOnly LockObj As New Object

    Private Shared ReadOnly Property ResourceDirectory As String
        Get
            Return Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ResourceFile")
        End Get
    End Property

    Private Shared ReadOnly Property Manager As ResourceManager
        Get
            SyncLock LockObj
                If _Manager Is Nothing Then
                    _Manager = ResourceManager.CreateFileBasedResourceManager("Lorrilor", ResourceDirectory, Nothing)
                End If
                Return _Manager
            End SyncLock
        End Get
    End Property

    ''' <summary>
    ''' The text of Key in the calling thread's UI culture; the key itself when no table has it.
    ''' </summary>
    Public Shared Function GetString(ByVal Key As String) As String
        Dim Value As String = Nothing
        Try
            Value = Manager.GetString(Key, Thread.CurrentThread.CurrentUICulture)
        Catch ex As Exception
        End Try
        If Value Is Nothing Then Return Key
        Return Value
    End Function

    ''' <summary>
    ''' Sets the calling thread's UI culture from Option/Language (neutral when none is set).
    ''' </summary>
    Public Shared Sub SetCurrentCulture()
        Try
            Dim Name As String = GetCultureName(Func.GetNodeLanguage())
            Dim ci As CultureInfo = CultureInfo.InvariantCulture
            If Not String.IsNullOrEmpty(Name) Then ci = New CultureInfo(Name)
            Thread.CurrentThread.CurrentUICulture = ci
        Catch ex As Exception
            Func.WriteLog("Lang.SetCurrentCulture", ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The culture name between the last brackets: "Deutsch [de-DE]" gives "de-DE". Text with no
    ''' brackets gives an empty string.
    ''' </summary>
    Public Shared Function GetCultureName(ByVal Language As String) As String
        If String.IsNullOrEmpty(Language) Then Return String.Empty
        Dim index1 As Integer = Language.LastIndexOf("[")
        Dim index2 As Integer = Language.LastIndexOf("]")
        If index1 < 0 OrElse index2 <= index1 Then Return String.Empty
        Return Language.Substring(index1 + 1, index2 - index1 - 1).Trim
    End Function

    ''' <summary>
    ''' Writes the grid's Key and Value columns as ResourceFile\Lorrilor.&lt;culture&gt;.resources for
    ''' the language "Name [xx-XX]" and reads the tables again. False when the language names no
    ''' culture.
    ''' </summary>
    Public Shared Function CreateLanguageFile(ByVal dgv As DataGridView, ByVal Language As String) As Boolean
        Dim Name As String = GetCultureName(Language)
        If String.IsNullOrEmpty(Name) Then Return False
        Directory.CreateDirectory(ResourceDirectory)
        Dim FileName As String = Path.Combine(ResourceDirectory, "Lorrilor." & Name & ".resources")
        SyncLock LockObj
            If _Manager IsNot Nothing Then _Manager.ReleaseAllResources()
            _Manager = Nothing
            Using w As New ResourceWriter(FileName)
                For Each row As DataGridViewRow In dgv.Rows
                    If row.IsNewRow Then Continue For
                    Dim Key As Object = row.Cells(0).Value
                    If Key Is Nothing OrElse Key Is DBNull.Value Then Continue For
                    Dim Value As Object = row.Cells(1).Value
                    w.AddResource(CStr(Key), If(Value Is Nothing OrElse Value Is DBNull.Value, String.Empty, CStr(Value)))
                Next
                w.Generate()
            End Using
        End SyncLock
        Return True
    End Function

End Class
