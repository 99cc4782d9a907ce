Namespace Entity
''' <summary>
''' The fingerprint template size the server pushes (GetFingerSize).
''' </summary>
Public Class Fingerprint
    Implements iEntity

    Public FingerprintSize As Integer
End Class
End Namespace
