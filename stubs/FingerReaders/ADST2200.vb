' Stand-in for the ADST2200 reader's SDK (ADST2200 device): initialize, uninitialize and one
' capture giving the template (512 bytes), the picture (256 x 288) and its quality; 0 is success.
' The finger comes from Scanner.
Imports System.Drawing

Public Class ADST2200

    Private Shared IsOpen As Boolean = False

    Public Shared Function ADST2200_Initialize() As Integer
        IsOpen = True
        Return 0
    End Function

    Public Shared Sub ADST2200_Uninitialize()
        IsOpen = False
    End Sub

    ''' <summary>1 when the reader is shut, 2 when no finger lies there.</summary>
    Public Shared Function ADST2200_Capture(ByRef Template As Byte(), ByRef Image As Bitmap, ByRef Quality As Integer) As Integer
        If Not IsOpen Then Return 1
        Dim Grey As Byte() = Scanner.Capture(256, 288)
        If Grey Is Nothing Then Return 2
        Template = Scanner.Template(Grey, 512)
        Image = Scanner.ToBitmap(Grey, 256, 288)
        Quality = Scanner.Quality(Grey)
        Return 0
    End Function

End Class
