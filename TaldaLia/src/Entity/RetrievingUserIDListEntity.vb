' Collects user IDs as unsigned integers. Count and ToMyString both read the list live, so they
' reflect every ID added after construction.
Imports System.Collections.Generic
Namespace Entity
Public Class RetrievingUserIDListEntity
    Inherits TaldaLia.IEntity


    Public Items As New List(Of UInteger)

    Public ReadOnly Property Count() As Integer
        Get
            Return Items.Count
        End Get
    End Property

    Public Overrides ReadOnly Property ToMyString() As String
        Get
            Return "UserID Count:" & Items.Count
        End Get
    End Property
End Class
End Namespace
