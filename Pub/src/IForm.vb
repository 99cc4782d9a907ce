''' <summary>
''' Implemented by forms that receive an LorrilorAccession through SetRight.
''' </summary>
Public Interface IForm
    Inherits IMultiLang

    Sub SetRight(ByVal Smc As LorrilorAccession)

End Interface
