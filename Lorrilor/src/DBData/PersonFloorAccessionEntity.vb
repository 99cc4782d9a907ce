' Carries a person's lift and floor access as two raw byte arrays, both starting as Nothing.
Namespace DBData
Public Class PersonFloorAccessionEntity
    Public LiftData As Byte() = Nothing
    Public FloorData As Byte() = Nothing
End Class
End Namespace
