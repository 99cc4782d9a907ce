' Declares the host callback that gives a terminal's model type from its ID.
Imports TaldaLia.Define

Public Interface iHost
    Function GetModelType(ByVal TerminalID As Integer) As ModelType
End Interface
