' Holds the current log count and the device's log capacity, both starting at 0 until set.
Namespace Entity
Public Class QueryingTheNumberOfLogEntity
    Inherits TaldaLia.IEntity

    Public LogNumber As Integer = 0
    Public MaxLogCapacity As Integer = 0

    Public Overrides ReadOnly Property ToMyString() As String
        Get
            Return "Log number:" & LogNumber & ",Max log capacity:" & MaxLogCapacity
        End Get
    End Property
End Class
End Namespace
