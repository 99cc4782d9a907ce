' Carries the yes/no answer to whether a card number is already assigned, printed as True or
' False.
Namespace Entity
Public Class QueryThatACardNoIsAlreadyAssignedEntity
    Inherits TaldaLia.IEntity

    Public IsAssinged As Boolean = False

    Public Overrides ReadOnly Property ToMyString() As String
        Get
            Return IsAssinged.ToString()
        End Get
    End Property
End Class
End Namespace
