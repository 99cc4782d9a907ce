' Stand-in for the fingerprint readers' glass (the device part shared by the SDK wrappers
' SupremaUtil/FingerSFR300, FR202, NITGENBIO and ADST2200): the finger lying on the reader is the
' image file named by the environment variable FINGER_IMAGE; with no such file there is no finger.
' A capture turns that picture into grey levels at the reader's size; the quality score is the
' contrast of the picture (standard deviation of the grey levels, 0 to 100), and the template is
' the mean grey level of each of its equal slices of the picture, so another finger gives another
' template.
Imports System.Drawing

Friend Module Scanner

    ''' <summary>Grey levels of the finger, row by row, Width x Height; Nothing with no finger.</summary>
    Public Function Capture(ByVal Width As Integer, ByVal Height As Integer) As Byte()
        Dim P As String = Environment.GetEnvironmentVariable("FINGER_IMAGE")
        If String.IsNullOrEmpty(P) OrElse Not IO.File.Exists(P) Then Return Nothing
        Dim Grey As Byte() = New Byte(Width * Height - 1) {}
        Using Src As New Bitmap(P), Bmp As New Bitmap(Src, Width, Height)
            For Y As Integer = 0 To Height - 1
                For X As Integer = 0 To Width - 1
                    Dim C As Color = Bmp.GetPixel(X, Y)
                    Grey(Y * Width + X) = CByte((CInt(C.R) * 30 + CInt(C.G) * 59 + CInt(C.B) * 11) \ 100)
                Next
            Next
        End Using
        Return Grey
    End Function

    Public Function Quality(ByVal Grey As Byte()) As Integer
        If Grey Is Nothing Then Return 0
        Dim Sum As Double = 0, Sum2 As Double = 0
        For Each G As Byte In Grey
            Sum += G
            Sum2 += CDbl(G) * G
        Next
        Dim Mean As Double = Sum / Grey.Length
        Dim Dev As Double = Math.Sqrt(Math.Max(0, Sum2 / Grey.Length - Mean * Mean))
        Return CInt(Math.Min(100, Dev * 100 / 80))
    End Function

    Public Function Template(ByVal Grey As Byte(), ByVal Length As Integer) As Byte()
        Dim T As Byte() = New Byte(Length - 1) {}
        For I As Integer = 0 To Length - 1
            Dim A As Integer = CInt(CLng(Grey.Length) * I \ Length)
            Dim B As Integer = Math.Max(A + 1, CInt(CLng(Grey.Length) * (I + 1) \ Length))
            Dim Sum As Long = 0
            For J As Integer = A To B - 1
                Sum += Grey(J)
            Next
            T(I) = CByte(Sum \ (B - A))
        Next
        Return T
    End Function

    Public Function ToBitmap(ByVal Grey As Byte(), ByVal Width As Integer, ByVal Height As Integer) As Bitmap
        Dim Bmp As New Bitmap(Width, Height)
        For Y As Integer = 0 To Height - 1
            For X As Integer = 0 To Width - 1
                Dim G As Integer = Grey(Y * Width + X)
                Bmp.SetPixel(X, Y, Color.FromArgb(G, G, G))
            Next
        Next
        Return Bmp
    End Function

End Module
