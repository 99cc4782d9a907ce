''' <summary>
''' One role's rights on one module, from the stored flag sum: Read 1, WriteDatabase 2,
''' OperateTerminal 4, Print 8, Export 16.
''' </summary>
Public Class LorrilorAccession

    Private ReadOnly _Value As Integer

    Private Sub New(ByVal Value As Integer)
        _Value = Value
    End Sub

    Public Shared Function GetInstance(ByVal Value As Integer) As LorrilorAccession
        Return New LorrilorAccession(Value)
    End Function

    ''' <summary>
    ''' No right at all.
    ''' </summary>
    Public Shared Function GetEmptyOne() As LorrilorAccession
        Return New LorrilorAccession(0)
    End Function

    Public ReadOnly Property Read As Boolean
        Get
            Return (_Value And 1) <> 0
        End Get
    End Property

    Public ReadOnly Property WriteDatabase As Boolean
        Get
            Return (_Value And 2) <> 0
        End Get
    End Property

    Public ReadOnly Property OperateTerminal As Boolean
        Get
            Return (_Value And 4) <> 0
        End Get
    End Property

    Public ReadOnly Property Print As Boolean
        Get
            Return (_Value And 8) <> 0
        End Get
    End Property

    Public ReadOnly Property Export As Boolean
        Get
            Return (_Value And 16) <> 0
        End Get
    End Property

End Class
