Imports System.Drawing.Imaging

''' <summary>
''' Panel for one finger on the readers whose SDK gives template, picture and quality in one call
''' (NITGEN, ADST2200); each reader's panel supplies only that call. Laid out as the other panels.
''' </summary>
Friend MustInherit Class SingleCaptureControl
    Inherits UserControl
    Implements iSFC

    Private _FingerBytes As Byte() = Nothing
    Private _ImageBytes As Byte() = Nothing
    Private _GetFingerprint As String = "Get Fingerprint"
    Private _Remove As String = "Remove"
    Private _ScoreString As String = "Score"
    Private Number As Integer = 0

    Private WithEvents btn_ClearFinger As New Button With {.Name = "btn_ClearFinger", .Enabled = False}
    Private WithEvents btn_GetFinger As New Button With {.Name = "btn_GetFinger"}
    Private lbl_Score As New Label With {.Name = "lbl_Score", .TextAlign = ContentAlignment.MiddleCenter}
    Private pic_Finger As New PictureBox With {.Name = "pic_Finger", .SizeMode = PictureBoxSizeMode.StretchImage}

    Protected Sub New(ByVal Number As Integer, ByVal IsDeviceConnected As Boolean)
        Me.Number = Number
        btn_ClearFinger.SetBounds(38, 0, 105, 23)
        btn_GetFinger.SetBounds(26, 216, 122, 23)
        lbl_Score.SetBounds(2, 242, 180, 12)
        pic_Finger.SetBounds(4, 28, 180, 180)
        Me.Controls.AddRange(New Control() {btn_ClearFinger, btn_GetFinger, lbl_Score, pic_Finger})
        Me.Size = New Size(190, 260)
        Me.BackColor = Color.Transparent
        btn_GetFinger.Enabled = IsDeviceConnected
    End Sub

    ''' <summary>Takes one finger from the reader; False when the reader gives none.</summary>
    Protected MustOverride Function Capture(ByRef Template As Byte(), ByRef Picture As Bitmap, ByRef Score As Integer) As Boolean

    Public Sub SetDeviceStatus(ByVal IsOn As Boolean) Implements iSFC.SetDeviceStatus
        btn_GetFinger.Enabled = IsOn
    End Sub

    Public Sub SetLang() Implements iSFC.SetLang
        btn_ClearFinger.Text = _Remove
        btn_GetFinger.Text = _GetFingerprint & Number.ToString.PadLeft(2, "0"c)
    End Sub

    Public Property FingerBytes() As Byte() Implements iSFC.FingerBytes
        Get
            Return _FingerBytes
        End Get
        Set(ByVal value As Byte())
            _FingerBytes = value
            If Not IsNothing(value) Then btn_ClearFinger.Enabled = True
        End Set
    End Property

    Public Property ImageBytes() As Byte() Implements iSFC.ImageBytes
        Get
            Return _ImageBytes
        End Get
        Set(ByVal value As Byte())
            _ImageBytes = value
            If Not IsNothing(value) Then pic_Finger.Image = Image.FromStream(New IO.MemoryStream(value))
        End Set
    End Property

    Public Sub ClearAll() Implements iSFC.ClearAll
        _FingerBytes = Nothing
        _ImageBytes = Nothing
        pic_Finger.Image = Nothing
        btn_ClearFinger.Enabled = False
        lbl_Score.Text = String.Empty
    End Sub

    ''' <summary>A capture under Settings.MinFPScore (when above 0) fails like no capture.</summary>
    Private Sub btn_GetFinger_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_GetFinger.Click
        Raise_BeginCaptureFP(Number)
        ClearAll()
        btn_GetFinger.Enabled = False
        Try
            Dim Template As Byte() = Nothing
            Dim Picture As Bitmap = Nothing
            Dim Score As Integer = 0
            If Not Capture(Template, Picture, Score) OrElse (Settings.MinFPScore > 0 AndAlso Score < Settings.MinFPScore) Then
                Raise_EndCaptureFP(False, Number)
                Return
            End If
            lbl_Score.Text = _ScoreString & ":" & Score.ToString
            Dim ms As New IO.MemoryStream
            Picture.Save(ms, ImageFormat.Jpeg)
            _ImageBytes = ms.ToArray
            pic_Finger.Image = Picture
            _FingerBytes = Template
            btn_ClearFinger.Enabled = True
            Raise_EndCaptureFP(True, Number)
        Catch ex As Exception
            ClearAll()
            Raise_EndCaptureFP(False, Number)
            MessageBox.Show(ex.Message, Me.FindForm()?.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            btn_GetFinger.Enabled = True
        End Try
    End Sub

    Private Sub btn_ClearFinger_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_ClearFinger.Click
        ClearAll()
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

''' <summary>Panel for one finger on the NITGEN reader.</summary>
Friend Class SingleNITGENControl
    Inherits SingleCaptureControl

    Public Sub New(ByVal Number As Integer, ByVal IsDeviceConnected As Boolean)
        MyBase.New(Number, IsDeviceConnected)
    End Sub

    Protected Overrides Function Capture(ByRef Template As Byte(), ByRef Picture As Bitmap, ByRef Score As Integer) As Boolean
        Return NITGENBIO.Capture(Template, Picture, Score)
    End Function
End Class

''' <summary>Panel for one finger on the ADST2200 reader; its SDK gives 0 for success.</summary>
Friend Class SingleADST2200Control
    Inherits SingleCaptureControl

    Public Sub New(ByVal Number As Integer, ByVal IsDeviceConnected As Boolean)
        MyBase.New(Number, IsDeviceConnected)
    End Sub

    Protected Overrides Function Capture(ByRef Template As Byte(), ByRef Picture As Bitmap, ByRef Score As Integer) As Boolean
        Return ADST2200.ADST2200_Capture(Template, Picture, Score) = 0
    End Function
End Class
