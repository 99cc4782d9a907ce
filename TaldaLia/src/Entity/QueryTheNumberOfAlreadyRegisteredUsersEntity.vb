' Holds the registered, available and maximum user counts. ToMyString prints them in the order
' registered, maximum, available.
Namespace Entity
Public Class QueryTheNumberOfAlreadyRegisteredUsersEntity
    Inherits TaldaLia.IEntity

    Public RegisteredCount As Integer = 0
    Public AvailableCount As Integer = 0
    Public MaxCapacity As Integer = 0

    Public Overrides ReadOnly Property ToMyString() As String
        Get
            Return "Registered:" & RegisteredCount.ToString() & ",MaxCapacity:" & MaxCapacity.ToString() & ",Available:" & AvailableCount.ToString()
        End Get
    End Property
End Class
End Namespace
