' Stand-in for the FR202 reader's SDK (FR202 device): Open, Capture, IsFinger, GetImage and
' GetFPData as SingleFR202Control calls them; 0 is success. The finger comes from Scanner.
Imports System.Runtime.InteropServices

Public Class FR202

    Private Shared IsOpen As Boolean = False
    Private Shared Grey As Byte() = Nothing

    Public Shared Function Open() As Integer
        IsOpen = True
        Return 0
    End Function

    ''' <summary>Takes the finger on the glass: 256 x 256 grey levels; 1 when no finger lies there.</summary>
    Public Shared Function Capture() As Integer
        If Not IsOpen Then Return -1
        Grey = Scanner.Capture(256, 256)
        Return IIf(Grey Is Nothing, 1, 0)
    End Function

    ''' <summary>The quality score of the last capture.</summary>
    Public Shared Function IsFinger() As Integer
        Return Scanner.Quality(Grey)
    End Function

    ''' <summary>
    ''' Writes the 65,536 grey bytes of the capture as the sensor gives them: each row mirrored,
    ''' which the panel's 180 degree turn puts right again.
    ''' </summary>
    Public Shared Function GetImage(ByVal Buffer As IntPtr) As Integer
        If Grey Is Nothing Then Return 1
        Dim Raw As Byte() = New Byte(65535) {}
        For J As Integer = 0 To 255
            For I As Integer = 0 To 255
                Raw(J * 256 + I) = Grey(J * 256 + 255 - I)
            Next
        Next
        Marshal.Copy(Raw, 0, Buffer, Raw.Length)
        Return 0
    End Function

    ''' <summary>Writes the 1,404-byte template of the capture.</summary>
    Public Shared Function GetFPData(ByVal Buffer As IntPtr) As Integer
        If Grey Is Nothing Then Return 1
        Marshal.Copy(Scanner.Template(Grey, 1404), 0, Buffer, 1404)
        Return 0
    End Function

End Class
