Imports FingerApp

' Mono's Windows Forms crashes when forms live on two test threads at once.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Enrolment on NewDoubleFingersForm with the Suprema reader stand-in; the finger on the reader
''' is the picture the FINGER_IMAGE variable names.
''' </summary>
Public Class FingerTests
    Implements IDisposable

    Private ReadOnly Dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "ReadersTests_" & Guid.NewGuid().ToString("N"))
    Private ReadOnly Frm As NewDoubleFingersForm

    Public Sub New()
        IO.Directory.CreateDirectory(Dir)
        Settings.FingerprintReader = Settings.FRType.Suprema
        Settings.MinFPScore = 70
        Frm = New NewDoubleFingersForm(2) With {.StartPosition = FormStartPosition.Manual, .Location = New Point(0, 0)}
        Frm.Show()
        ' The reader opens on a pool thread; the panels' buttons come on once it reports.
        Assert.True(WaitFor(Function() GetButton(1).Enabled AndAlso GetButton(2).Enabled), "reader never reported")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Frm.CloseDevice()
        Frm.Dispose()
        Environment.SetEnvironmentVariable("FINGER_IMAGE", Nothing)
        IO.Directory.Delete(Dir, True)
    End Sub

    Private Shared Function WaitFor(ByVal Cond As Func(Of Boolean)) As Boolean
        Dim Sw = Stopwatch.StartNew()
        While Sw.ElapsedMilliseconds < 10000
            Application.DoEvents()
            If Cond() Then Return True
            Threading.Thread.Sleep(10)
        End While
        Return False
    End Function

    Private Function GetButton(ByVal Finger As Integer) As Button
        Dim Pnl As Control = Frm.Controls("Panel" & Finger)
        Return CType(Pnl.Controls(0).Controls("btn_GetFinger"), Button)
    End Function

    ''' <summary>Lays a finger whose ridges are Pitch pixels apart, grey levels Low to High, on the reader and presses Get.</summary>
    Private Sub Capture(ByVal Finger As Integer, ByVal Pitch As Integer, ByVal Low As Integer, ByVal High As Integer)
        Dim P As String = IO.Path.Combine(Dir, Guid.NewGuid().ToString("N") & ".png")
        Using Bmp As New Bitmap(200, 200)
            For Y As Integer = 0 To 199
                For X As Integer = 0 To 199
                    Dim G As Integer = IIf(((X + Y) \ Pitch) Mod 2 = 0, Low, High)
                    Bmp.SetPixel(X, Y, Color.FromArgb(G, G, G))
                Next
            Next
            Bmp.Save(P, Imaging.ImageFormat.Png)
        End Using
        Environment.SetEnvironmentVariable("FINGER_IMAGE", P)
        GetButton(Finger).PerformClick()
        Application.DoEvents()
    End Sub

    <Fact>
    Public Sub EnrolsTwoFingersAndClearAllEmptiesThem()
        Capture(1, 4, 0, 255)
        Capture(2, 9, 20, 230)

        Assert.True(Frm.IsChanged)
        Assert.Equal(400, Frm.FPList(0).Length)
        Assert.Equal(400, Frm.FPList(1).Length)
        Assert.NotEqual(Frm.FPList(0), Frm.FPList(1))
        For i As Integer = 0 To 1
            Using Img As Image = Image.FromStream(New IO.MemoryStream(Frm.ImageList(i)))
                Assert.True(Img.Width > 0)
            End Using
        Next
        Assert.Null(Frm.FPList(2))

        Frm.ClearAll()
        Assert.False(Frm.IsChanged)
        Assert.All(Frm.FPList, Sub(B) Assert.Null(B))
        Assert.All(Frm.ImageList, Sub(B) Assert.Null(B))
    End Sub

    <Fact>
    Public Sub CaptureUnderMinimumScoreIsRefused()
        Capture(1, 4, 0, 255)
        Assert.NotNull(Frm.FPList(0))
        ' Ridges 110 to 150 grey: a score of 25, under the minimum of 70.
        Capture(1, 4, 110, 150)
        Assert.Null(Frm.FPList(0))
        Assert.Null(Frm.ImageList(0))
        Assert.Equal(Frm.CaptureFailedString, Frm.Controls("lbl_Status").Text)
    End Sub

    <Fact>
    Public Sub PrintsSetBeforeTheFormIsShownReachItsPanels()
        Dim FPs As New List(Of Byte())(New Byte(9)() {}), Images As New List(Of Byte())(New Byte(9)() {})
        FPs(0) = New Byte() {1, 2, 3}
        Using Bmp As New Bitmap(20, 20), Ms As New IO.MemoryStream
            Bmp.Save(Ms, Imaging.ImageFormat.Png)
            Images(0) = Ms.ToArray()
        End Using
        Using F As New NewDoubleFingersForm(2)
            F.FPList = FPs
            F.ImageList = Images
            F.Show()
            Dim Panel As Control = F.Controls("Panel1").Controls(0)
            Assert.True(WaitFor(Function() Panel.Controls("btn_GetFinger").Enabled), "reader never reported")
            Assert.True(Panel.Controls("btn_ClearFinger").Enabled)
            Assert.NotNull(CType(Panel.Controls("pic_Finger"), PictureBox).Image)
            Assert.Same(FPs, F.FPList)
            F.CloseDevice()
        End Using
    End Sub

End Class
