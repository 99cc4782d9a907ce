''' <summary>
''' Declares a single DoIni method for types that run an initialization step.
''' </summary>
Public Interface iInitialize
    Sub DoIni()
End Interface
