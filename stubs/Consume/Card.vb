' Stand-in for Consume.Card of the maker's Consume module: the card screens the client constructs
' (frmMain.Menus.vb's Consume handlers, which no menu reaches), as plain forms.

Namespace Card

    Public Class InitialEdit
        Inherits Form
    End Class

    Public Class CardStatusEdit
        Inherits Form
    End Class

    Public Class SearchCardEdit
        Inherits Form
    End Class

End Namespace
