' Runs one fingerprint slot through FingerSFR300. A click clears the slot, then captures and
' enrolls a template, checks its quality against Settings.MinFPScore, and has the library draw the
' print onto the picture box. The drawn image is then grabbed back from the screen and stored as
' JPEG bytes, while the template is trimmed to the length the library reports. The constructor
' docks the control to the top so that several slots stack in their parent, and results are
' reported with the slot Number through the raise calls.
Imports NITGEN.SDK.NBioBSP
Imports System.Drawing.Imaging


Class SingleFingerControl
    Implements iSFC

#Region "Declaration"
    Private _FingerBytes As Byte() = Nothing
    Private _ImageBytes As Byte() = Nothing
    Private FPImage As Image = Nothing
    ''' <summary>
    ''' These are public as well as exposed through properties, so captions can be changed either
    ''' way; Get and Remove take effect on the next SetLang.
    ''' </summary>
    Public _GetFingerprint As String = "Get Fingerprint"
    Public _Remove As String = "Remove"
    Public _ScoreString As String = "Score"
    Dim Number As Integer = 0

#End Region


#Region "New"
    Public Sub New(ByVal Number As Integer, ByVal IsDeviceConnected As Boolean)

        ' 이 호출은 디자이너에 필요합니다.
        InitializeComponent()

        ' InitializeComponent() 호출 뒤에 초기화 코드를 추가하십시오.
        Me.Number = Number
        Me.Dock = DockStyle.Top
        If IsDeviceConnected Then
            btn_GetFinger.Enabled = True
        Else
            btn_GetFinger.Enabled = False
        End If

        lbl_Score.Text = String.Empty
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
        ' Slot 12 shows "Get Fingerprint12", and a three-digit number is kept whole, not cut to
        ' two digits.
        btn_GetFinger.Text = _GetFingerprint & Number.ToString.PadLeft(2, "0"c)
    End Sub

    Public Property FingerBytes() As Byte() Implements iSFC.FingerBytes
        Get
            Return _FingerBytes
        End Get
        Set(ByVal value As Byte())
            _FingerBytes = value
            ' Assigning Nothing leaves the clear button as it was.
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
                ' Copied into a new Bitmap: under Mono a decoded JPEG is drawn as nothing.
                FPImage = New Bitmap(Image.FromStream(ms))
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
            ' Lets the form repaint the cleared picture and score label before the blocking
            ' capture calls.
            Application.DoEvents()

            Dim retVal As Integer

            Dim Buffer(2000) As Byte
            Dim BufferLen As Integer

            ' Unlike the FR202 control, a capture result of 0 here means failure.
            FingerSFR300.SF_Clear()
            retVal = FingerSFR300.SF_Capture()
            If retVal = 0 Then
                Raise_EndCaptureFP(False, Number)
                Exit Sub
            End If

            ' Buffer(0) is passed by reference so the library fills the array from its start, and
            ' BufferLen receives the template length. Only result 1 goes on to the quality check
            ' and storage; 0 and 2 report failure.
            retVal = FingerSFR300.SF_Enroll(Buffer(0), BufferLen, 0)
            Select Case retVal
                Case 0
                    Raise_EndCaptureFP(False, Number)
                Case 1
                    retVal = FingerSFR300.SF_GetEnrollQuality()
                    ' A MinFPScore of 0 or less turns the check off; with 60, a quality of 55 is
                    ' rejected and nothing is stored.
                    If Settings.MinFPScore > 0 Then
                        If retVal < Settings.MinFPScore Then
                            Raise_EndCaptureFP(False, Number)
                            Exit Sub
                        End If
                    End If

                    lbl_Score.Text = _ScoreString & ":" & retVal.ToString

                    Dim hdcR As IntPtr = pic_Finger.Handle
                    ' Draws straight onto the box's window; pic_Finger.Image is still empty, so
                    ' the pixels exist only on screen.
                    FingerSFR300.SF_Draw(hdcR.ToInt32, 0, 0, pic_Finger.Width, pic_Finger.Height, 0)

                    Dim bmp As Bitmap = New Bitmap(pic_Finger.Width, pic_Finger.Height)
                    Dim g As Graphics = Graphics.FromImage(bmp)
                    ' PointToScreen on the box's own Location, minus Left and Top, gives the
                    ' screen point of its client origin: with Left 10, Top 5 and a client origin
                    ' at (300, 200), this yields (310, 205), then (300, 200).
                    Dim origin As Point = pic_Finger.PointToScreen(pic_Finger.Location)
                    origin.X -= pic_Finger.Left
                    origin.Y -= pic_Finger.Top
                    ' Copies whatever is on screen at that spot, so the box must be visible and
                    ' uncovered at this moment.
                    g.CopyFromScreen(origin.X, origin.Y, 0, 0, New Size(pic_Finger.Width, pic_Finger.Height))
                    g.GetHdc()
                    g.ReleaseHdc()
                    g.Dispose()

                    pic_Finger.Image = bmp
                    FPImage = bmp
                    Dim ms As New IO.MemoryStream
                    FPImage.Save(ms, Imaging.ImageFormat.Jpeg)
                    _ImageBytes = ms.ToArray
                    ms = Nothing

                    ' Trims the 2001-slot buffer to BufferLen bytes, so a length of 400 keeps
                    ' indexes 0 to 399.
                    ReDim Preserve Buffer(BufferLen - 1)
                    _FingerBytes = Buffer
                    btn_ClearFinger.Enabled = True

                    Raise_EndCaptureFP(True, Number)
                Case 2
                    Raise_EndCaptureFP(False, Number)
            End Select

        Catch ex As Exception
            ' Only ex.Message is shown here, with the parent's title as the caption, and the
            ' picture and label keep their state at the failure point.
            _FingerBytes = Nothing
            _ImageBytes = Nothing
            FPImage = Nothing
            btn_ClearFinger.Enabled = False

            Raise_EndCaptureFP(False, Number)
            MessageBox.Show(ex.Message, Me.Parent.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Also runs on the early Exit Sub paths, so the get button is always re-enabled.
            btn_GetFinger.Enabled = True
        End Try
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
