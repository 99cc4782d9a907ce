' Holds the card numbers returned for one query as strings and summarizes them for display through
' ToMyString.
Imports System.Collections.Generic

Namespace Entity
Public Class GetBF50CardNoEntity
    Inherits TaldaLia.IEntity

    ''' <summary>
    ''' The list is created with the entity and the property hands out this same instance, so
    ''' callers fill it with Add but cannot replace it.
    ''' </summary>
    Private _CardNoList As New List(Of String)
    Public ReadOnly Property CardNoList() As List(Of String)
        Get
            Return _CardNoList
        End Get
    End Property

    ''' <summary>
    ''' Shows the count and then at most the first four numbers, adding "..." when there are more.
    ''' For example, six cards give "CardNo Amount:6,a,b,c,d..." and four cards give no "...".
    ''' </summary>
    Public Overrides ReadOnly Property ToMyString() As String
        Get
            Dim strReturn As String = "CardNo Amount:" & CardNoList.Count.ToString()

            For i As Integer = 0 To _CardNoList.Count - 1
                If i > 3 Then
                    strReturn &= "..."
                    Exit For
                Else
                    strReturn &= "," & _CardNoList(i).ToString()
                End If
            Next

            Return strReturn
        End Get
    End Property


End Class
End Namespace
