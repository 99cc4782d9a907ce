' Runs one fingerprint slot on a form. A button click runs a capture through FR202, shows the
' quality score, draws the raw 256x256 grayscale image into the picture box, and keeps a 1404-byte
' template plus a JPEG copy of the image. Captures read native results through one pinned buffer,
' gImage256, whose address is taken in the constructor and released when the control is disposed.
' Saved data can be loaded back through FingerBytes and ImageBytes. The Get and Remove captions
' take effect when SetLang runs, and each capture outcome is reported with the slot Number through
' the raise calls.
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices


Class SingleFR202Control
    Implements iSFC

#Region "Declaration"
    Private _FingerBytes As Byte() = Nothing
    Private _ImageBytes As Byte() = Nothing
    Private FPImage As Image = Nothing
    Private _GetFingerprint As String = "Get Fingerprint"
    Private _Remove As String = "Remove"
    Private _ScoreString As String = "Score"
    Dim Number As Integer = 0
    ''' <summary>
    ''' Pins gImage256 so the garbage collector cannot move it while native calls write to addrOf;
    ''' the Disposed handler frees it.
    ''' </summary>
    Private gh As GCHandle
    Private addrOf As IntPtr
    ''' <summary>
    ''' VB bounds are inclusive, so this holds 65537 elements, and as Long each takes 8 bytes,
    ''' giving a block larger than the 65536 bytes later copied out of it.
    ''' </summary>
    Dim gImage256(256 * 256) As Long

#End Region

#Region "New"
    Public Sub New(ByVal Number As Integer, ByVal IsDeviceConnected As Boolean)

        ' 이 호출은 디자이너에 필요합니다.
        InitializeComponent()

        ' InitializeComponent() 호출 뒤에 초기화 코드를 추가하십시오.
        Me.Number = Number

        If IsDeviceConnected Then
            btn_GetFinger.Enabled = True
        Else
            btn_GetFinger.Enabled = False
        End If

        lbl_Score.Text = String.Empty

        ' Pinned once here and reused by every capture, so GetImage and GetFPData both write into
        ' the same memory, and each result must be copied out before the next call overwrites it.
        gh = GCHandle.Alloc(gImage256, GCHandleType.Pinned)
        addrOf = gh.AddrOfPinnedObject()
    End Sub
#End Region
    Public Sub SetDeviceStatus(ByVal IsOn As Boolean) Implements iSFC.SetDeviceStatus
        If IsOn Then
            btn_GetFinger.Enabled = True
        Else
            btn_GetFinger.Enabled = False
        End If
    End Sub

    Public Sub SetLang() Implements iSFC.SetLang
        btn_ClearFinger.Text = _Remove
        ' Number is padded to two digits and appended with no space, so slot 3 shows "Get
        ' Fingerprint03".
        btn_GetFinger.Text = _GetFingerprint & Number.ToString.PadLeft(2, "0"c)
    End Sub

    Public Property FingerBytes() As Byte() Implements iSFC.FingerBytes
        Get
            Return _FingerBytes
        End Get
        Set(ByVal value As Byte())
            _FingerBytes = value
            ' Assigning Nothing stores it but leaves the clear button as it was; only ClearAll and
            ' the clear button disable it.
            If Not IsNothing(value) Then
                btn_ClearFinger.Enabled = True
            End If
        End Set
    End Property

    Public Property ImageBytes() As Byte() Implements iSFC.ImageBytes
        Get
            Return _ImageBytes
        End Get
        Set(ByVal value As Byte())
            _ImageBytes = value
            If Not IsNothing(value) Then
                Dim ms As New IO.MemoryStream(value)
                ' The stream is left open because the decoded Image keeps reading from it for as
                ' long as the image is in use.
                FPImage = Image.FromStream(ms)
                pic_Finger.Image = FPImage
            End If
        End Set
    End Property

    Public Sub ClearAll() Implements iSFC.ClearAll
        _FingerBytes = Nothing
        _ImageBytes = Nothing
        FPImage = Nothing
        pic_Finger.Image = Nothing

        btn_ClearFinger.Enabled = False
        lbl_Score.Text = String.Empty
    End Sub

    Private Sub btn_GetFinger_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_GetFinger.Click
        Try
            Raise_BeginCaptureFP(Number)

            btn_GetFinger.Enabled = False
            btn_ClearFinger.Enabled = False

            lbl_Score.Text = String.Empty
            _FingerBytes = Nothing
            _ImageBytes = Nothing
            FPImage = Nothing
            pic_Finger.Image = Nothing

            Dim N As Integer = 0
            ' A status of 0 means success and any other code ends the capture through MakeFail;
            ' Exit Sub inside Try still runs Finally, so the get button is re-enabled on every
            ' path.
            N = FR202.Capture()
            If N <> 0 Then
                MakeFail(N)
                Exit Sub
            End If

            ' This return is a quality value, not a status: below 50 is rejected, otherwise it is
            ' shown, so 72 gives "Score:72".
            N = FR202.IsFinger()
            If N < 50 Then
                MakeFail(N)
                Exit Sub
            End If

            lbl_Score.Text = _ScoreString & ":" & N.ToString

            N = FR202.GetImage(addrOf)
            If N <> 0 Then
                MakeFail(N)
                Exit Sub
            End If

            Dim imageBuf() As Byte
            ReDim imageBuf(256 * 256)
            ' Copied out before GetFPData writes into the same pinned buffer; imageBuf has 65537
            ' slots, but only the first 65536 are filled.
            Marshal.Copy(addrOf, imageBuf, 0, 65536)

            N = FR202.GetFPData(addrOf)
            If N <> 0 Then
                MakeFail(N)
                Exit Sub
            End If

            Dim tempfp() As Byte
            ' An upper bound of 1403 gives a 1404-byte template, all of which is copied from the
            ' buffer.
            ReDim tempfp(1403)
            Marshal.Copy(addrOf, tempfp, 0, tempfp.Length())
            _FingerBytes = tempfp

            ' DrawImg sets _ImageBytes; if it fails, it shows its own message, and the capture is
            ' still reported as successful with the template kept.
            DrawImg(imageBuf)

            btn_ClearFinger.Enabled = True

            Raise_EndCaptureFP(True, Number)
        Catch ex As Exception
            ' The picture box and score label keep whatever state they had at the failure point,
            ' and the parent's title is used as the message caption.
            _FingerBytes = Nothing
            _ImageBytes = Nothing
            FPImage = Nothing
            btn_ClearFinger.Enabled = False

            Raise_EndCaptureFP(False, Number)
            MessageBox.Show(ex.ToString, Me.Parent.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            btn_GetFinger.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' Each byte is a gray level used for red, green and blue. Byte j*256+i is set at (i, 255-j),
    ''' which is a vertical flip, and the 180-degree rotation then flips both axes, so the net
    ''' effect is a horizontal mirror: byte 0 goes to (0, 255) and ends at (255, 0), top-right.
    ''' </summary>
    Private Sub DrawImg(ByVal gImageBytes As Byte())
        Dim degimg As Bitmap = Nothing
        Try
            degimg = New Bitmap(256, 256)
            Dim color As System.Drawing.Color
            For i As Integer = 0 To 255
                For j As Integer = 0 To 255
                    color = System.Drawing.Color.FromArgb(255, gImageBytes(j * 256 + i), gImageBytes(j * 256 + i), gImageBytes(j * 256 + i))
                    degimg.SetPixel(i, 255 - j, color)
                Next
            Next
            degimg.RotateFlip(RotateFlipType.Rotate180FlipNone)

            Dim ms As New IO.MemoryStream
            ' These JPEG bytes are what ImageBytes returns, so setting ImageBytes later restores a
            ' compressed copy, not the raw gray values.
            degimg.Save(ms, Imaging.ImageFormat.Jpeg)

            _ImageBytes = ms.ToArray
            ms = Nothing

            pic_Finger.Image = degimg
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The status code N is not used, so every failure is reported the same way.
    ''' </summary>
    Private Sub MakeFail(ByVal N As Integer)
        Raise_EndCaptureFP(False, Number)
    End Sub

    Private Sub SingleFR202Control_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
        ' IsAllocated prevents a second Free, and Free unpins the buffer so it can be collected.
        If gh.IsAllocated Then
            gh.Free()
        End If
        addrOf = IntPtr.Zero
    End Sub

    Private Sub btn_ClearFinger_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ClearFinger.Click
        _FingerBytes = Nothing
        _ImageBytes = Nothing
        FPImage = Nothing
        pic_Finger.Image = Nothing

        btn_ClearFinger.Enabled = False
        lbl_Score.Text = String.Empty

        ' Unlike ClearAll, this also calls Raise_FPClear with the slot number.
        Raise_FPClear(Number)
    End Sub

    Public Property GetFingerprintString() As String Implements iSFC.GetFingerprintString
        Get
            Return _GetFingerprint
        End Get
        Set(ByVal value As String)
            _GetFingerprint = value
        End Set
    End Property

    Public Property RemoveString() As String Implements iSFC.RemoveString
        Get
            Return _Remove
        End Get
        Set(ByVal value As String)
            _Remove = value
        End Set
    End Property

    Public Property ScoreString() As String Implements iSFC.ScoreString
        Get
            Return _ScoreString
        End Get
        Set(ByVal value As String)
            _ScoreString = value
        End Set
    End Property

End Class
