' Holds a named group together with a list of integer IDs in TidList and string IDs in EmpList.
Namespace DBData
Public Class PersonGroup
    Public GroupID As Integer = Integer.MinValue
    Public GroupName As String = String.Empty
    Public Note As String = String.Empty

    Public TidList As New List(Of Integer)
    Public EmpList As New List(Of String)
End Class
End Namespace
