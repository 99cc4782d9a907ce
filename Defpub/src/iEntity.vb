''' <summary>
''' Base of every entity carried between the client and the server.
''' </summary>
Public Interface iEntity
End Interface
