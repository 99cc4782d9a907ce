' Carries one card account's fields into UpdateCard. Callers write the public fields, while the
' Friend fields behind the read-only properties can be set only from inside this assembly.
Namespace Entity
Public Class Consumption

    ''' <summary>
    ''' Holds an amount with cents in Money mode or a count in Times mode; after scaling it must be
    ''' non-negative and fit a UInt32.
    ''' </summary>
    Public Value As Double = 0
    Public IsEnabled As Boolean = False
    Public IsCheckExpiration As Boolean = False
    ''' <summary>
    ''' Defaults to the moment the object is created.
    ''' </summary>
    Public DateOfExpiration As Date = Now
    Public UserID As UInt32 = 0

    Friend _ValueOfBackup As Double = 0
    Public ReadOnly Property ValueOfBackup() As Double
        Get
            Return _ValueOfBackup
        End Get
    End Property

    Friend _DateOfLatestConsumption As Date = Date.MinValue
    Public ReadOnly Property DateOfLatestConsumption() As Date
        Get
            Return _DateOfLatestConsumption
        End Get
    End Property

    Friend _ValueOfLatestConsumption As Double = 0
    Public ReadOnly Property ValueOfLatestConsumption() As Double
        Get
            Return _ValueOfLatestConsumption
        End Get
    End Property

    Friend _CardNo As String = String.Empty
    Public ReadOnly Property CardNo As String
        Get
            Return _CardNo
        End Get
    End Property

End Class
End Namespace
