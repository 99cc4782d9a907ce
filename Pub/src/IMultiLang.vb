''' <summary>
''' Implemented by screens that set their texts from the string table.
''' </summary>
Public Interface IMultiLang

    Sub SetLang()

End Interface
