' Stand-in for Custom.Define of the maker's Custom library: the icon sizes of the left bar's
' icon panel (PanelParentControl).
Public Class Define

    Public Enum IconSizeType
        Icon24 = 24
        Icon32 = 32
    End Enum

End Class
