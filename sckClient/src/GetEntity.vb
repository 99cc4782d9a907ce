''' <summary>
''' Converts received bytes back into an entity object through Defpub.Tools.GetEntity.
''' </summary>
Public Class GetEntity
    Public Shared Function GetOneEntity(ByVal B() As Byte) As Object
        
        Return Defpub.Tools.GetEntity(B)
        
    End Function
End Class
