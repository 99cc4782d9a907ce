Namespace Entity
''' <summary>
''' Door status of every terminal, or of one terminal when its doors change.
''' </summary>
Public Class GetDoorStatusList
    Implements iEntity

    ''' <summary>
    ''' Keyed by terminal ID.
    ''' </summary>
    Public DoorStatusList As New Dictionary(Of Integer, List(Of DoorStatus))
End Class
End Namespace
