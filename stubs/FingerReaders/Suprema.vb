' Stand-in for the Suprema SFR300 reader's SDK (Suprema device): SupremaUtil opens and closes the
' reader, FingerSFR300 holds the capture calls SingleFingerControl makes. The finger comes from
' Scanner; the template is 400 bytes.
Imports System.Drawing
Imports System.Runtime.CompilerServices

Public Class SupremaUtil

    Friend Shared IsOpen As Boolean = False

    ''' <summary>Opens the reader: nonzero when it is there.</summary>
    Public Shared Function ini() As Integer
        IsOpen = True
        Return 1
    End Function

    Public Shared Sub CloseDevice()
        IsOpen = False
        FingerSFR300.SF_Clear()
    End Sub

End Class

Public Class FingerSFR300

    Private Const Size As Integer = 256
    Private Shared Grey As Byte() = Nothing
    Private Shared EnrollQuality As Integer = 0

    Public Shared Sub SF_Clear()
        Grey = Nothing
        EnrollQuality = 0
    End Sub

    ''' <summary>1 when a finger was taken, 0 when the reader is shut or no finger lies there.</summary>
    Public Shared Function SF_Capture() As Integer
        If Not SupremaUtil.IsOpen Then Return 0
        Grey = Scanner.Capture(Size, Size)
        Return IIf(Grey Is Nothing, 0, 1)
    End Function

    ''' <summary>
    ''' Writes the template of the capture into the caller's buffer, which starts at Template, and
    ''' its length into Length: 1 on success, 0 with no capture.
    ''' </summary>
    Public Shared Function SF_Enroll(ByRef Template As Byte, ByRef Length As Integer, ByVal Flag As Integer) As Integer
        If Grey Is Nothing Then Return 0
        Dim T As Byte() = Scanner.Template(Grey, 400)
        For I As Integer = 0 To T.Length - 1
            Unsafe.Add(Template, I) = T(I)
        Next
        Length = T.Length
        EnrollQuality = Scanner.Quality(Grey)
        Return 1
    End Function

    Public Shared Function SF_GetEnrollQuality() As Integer
        Return EnrollQuality
    End Function

    ''' <summary>Draws the captured finger into the window Handle at (X, Y), Width x Height.</summary>
    Public Shared Sub SF_Draw(ByVal Handle As Integer, ByVal X As Integer, ByVal Y As Integer, ByVal Width As Integer, ByVal Height As Integer, ByVal Flag As Integer)
        If Grey Is Nothing Then Return
        Dim Ctl As System.Windows.Forms.Control = System.Windows.Forms.Control.FromHandle(New IntPtr(Handle))
        If Ctl Is Nothing Then Return
        Using Bmp As Bitmap = Scanner.ToBitmap(Grey, Size, Size), G As Graphics = Ctl.CreateGraphics()
            G.DrawImage(Bmp, X, Y, Width, Height)
        End Using
    End Sub

End Class
