' Holds up to two fingerprint templates with their scores, with FPAmount giving how many were
' taken.
Namespace Entity
Public Class ScanFingerprintTemplateFromTerminalEntity
    Inherits TaldaLia.IEntity

    Public FPScore1 As Integer = 0
    Public FPScore2 As Integer = 0
    Public FPData1 As Byte() = Nothing
    Public FPData2 As Byte() = Nothing
    Public FPAmount As Integer = 0
    ''' <summary>
    ''' TemplateSize is Friend, so only code in the library's own assembly can set or read it.
    ''' </summary>
    Friend TemplateSize As Integer = 0

    Public Overrides ReadOnly Property ToMyString() As String
        Get
            Return "FPAmount:" & FPAmount.ToString()
        End Get
    End Property
End Class
End Namespace
