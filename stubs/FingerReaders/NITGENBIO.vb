' Stand-in for the NITGEN reader's SDK wrapper (NITGEN device): open, close and one capture giving
' the template (400 bytes), the picture (248 x 292) and its quality. The finger comes from Scanner.
Imports System.Drawing

Public Class NITGENBIO

    Private Shared IsOpen As Boolean = False

    ''' <summary>Nonzero when the reader is there.</summary>
    Public Shared Function Open() As Integer
        IsOpen = True
        Return 1
    End Function

    Public Shared Sub Close()
        IsOpen = False
    End Sub

    ''' <summary>False when the reader is shut or no finger lies there.</summary>
    Public Shared Function Capture(ByRef FIR As Byte(), ByRef Image As Bitmap, ByRef Quality As Integer) As Boolean
        If Not IsOpen Then Return False
        Dim Grey As Byte() = Scanner.Capture(248, 292)
        If Grey Is Nothing Then Return False
        FIR = Scanner.Template(Grey, 400)
        Image = Scanner.ToBitmap(Grey, 248, 292)
        Quality = Scanner.Quality(Grey)
        Return True
    End Function

End Class
