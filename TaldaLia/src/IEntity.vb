''' <summary>
''' Base of every reply entity. It is one type only: the client's files import both TaldaLia and
''' TaldaLia.Entity, so a second IEntity in TaldaLia.Entity would make their plain "IEntity"
''' ambiguous; the entity files name it TaldaLia.IEntity.
''' </summary>
Public MustInherit Class IEntity
    Public MustOverride ReadOnly Property ToMyString() As String
End Class
