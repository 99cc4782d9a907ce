' Collects fingerprints in two on-form capture controls, one per panel, and keeps template and
' image bytes for up to ten fingers in two parallel ten-slot lists. Load builds both controls for
' the reader type chosen in Settings and subscribes to their capture events. It then opens the
' device on a thread-pool thread, whose result returns to the UI thread through BeginInvoke to
' DisplayResult. Capture events fill slots 0 and 1, while slots 2 to 9 come from the
' FrmManageMoreFingers dialog. IsChanged records whether any slot was altered since the last
' ClearAll.
Imports System.Runtime.InteropServices

Public Class NewDoubleFingersForm

    ''' <summary>
    ''' For example, 5 shows the manage button, while the default 2 or 11 hides it.
    ''' </summary>
    Public Sub New(Optional ByVal TotalFPNumber As Integer = 2)
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        Me.TotalFPNumber = TotalFPNumber

        If Me.TotalFPNumber > 2 AndAlso Me.TotalFPNumber <= 10 Then
            Me.btn_ManageFPs.Visible = True
        Else
            Me.btn_ManageFPs.Visible = False
        End If

        '初始化指纹存储。
        Me._FPList = New List(Of Byte())
        Me._ImageList = New List(Of Byte())

        ' Each list gets ten Nothing entries so that any index from 0 to 9 can be assigned
        ' directly; the FPList and ImageList setters demand the same count.
        For i As Integer = 0 To 9
            Me._FPList.Add(Nothing)
            Me._ImageList.Add(Nothing)
        Next

        Return
    End Sub

    ''' <summary>
    ''' Only DisplayResult sets this. ClearAll reads it to pick the status text, and the manage
    ''' dialog receives it.
    ''' </summary>
    Private IsDeviceOn As Boolean = False

    Public IsChanged As Boolean = False

    ''' <summary>
    ''' Slot n-1 holds the template for finger number n. Slots 0 and 1 mirror the two on-form
    ''' controls, and slots 2 to 9 come from the manage dialog; _ImageList uses the same indexes for
    ''' images.
    ''' </summary>
    Private _FPList As List(Of Byte())
    Private _ImageList As List(Of Byte())

    ''' <summary>
    ''' Callers can overwrite these texts and then call RefreshText to apply them to the form and
    ''' the controls.
    ''' </summary>
    Public CaptureSuccessString As String = "Success"
    Public CaptureFailedString As String = "Failed"
    Public Error_NotEnoughImageString As String = "Not enough image!"
    Public ScoreString As String = "Score"
    Public PlaceFingerString As String = "Place your finger..."
    Public GetFingerString As String = "Get Fingerprint"
    Public RemoveString As String = "Remove"
    Public InitializingScannerString As String = "Finger scanner initializing..."
    Public InitializeSuccessString As String = "Finger scanner initialize success!"
    Public InitializeFailedString As String = "Finger scanneer initialize failed!"
    Public OKString As String = "OK"
    Public CancelString As String = "Cancel"
    Public ManageMoreFPString As String = "Manage More FPs"
    Public Caption As String = "Get Fingers"

    Private TotalFPNumber As Integer = 2

    'よく分かりません
    Private Ctr(1) As iSFC

    'フォームがロードされる時
    Private Sub NewDoubleFingersForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '指と指紋認証デバイスのインタラクションのためのユーザーコントロールベースクラス
        For i As Integer = 0 To Ctr.Length - 1
            ' Mono raises Load again when the form is moved to a new parent: the controls made first are kept.
            If IsNothing(Ctr(i)) Then
            ' Each control gets the 1-based number i+1, so the first reports Number 1 and the
            ' second Number 2 in its events.
            Select Case Settings.FingerprintReader
                Case Settings.FRType.Suprema
                    Ctr(i) = New SingleFingerControl(i + 1, False)
                Case Settings.FRType.FR202
                    Ctr(i) = New SingleFR202Control(i + 1, False)
                Case Settings.FRType.Nitgen
                    Ctr(i) = New SingleNITGENControl(i + 1, False)
                Case Settings.FRType.AD
                    Ctr(i) = New SingleADST2200Control(i + 1, False)
            End Select
            ' Lists set before Load reach the controls here.
            Ctr(i).FingerBytes = _FPList(i)
            Ctr(i).ImageBytes = _ImageList(i)
            End If

            With Ctr(i)
                'GetFingerString アドレス
                'RemoveString アドレス
                'ScoreString アドレス
                '指と別の指の指紋を撮る.Textプロパティ
                .GetFingerprintString = GetFingerString
                '指紋取得ボタンバー.Textプロパティ：Remove
                .RemoveString = RemoveString
                '指紋取得ボタンバー.Textプロパティ：Score
                .ScoreString = ScoreString

            End With
            '図5に示し、この関数により、「.Text」にアドレス( GetFingerString、RemoveString、ScoreString)入れる
            '地域化
            Ctr(i).SetLang()
            ' Removing each handler before adding it keeps a repeated Load from subscribing twice,
            ' which would run each handler twice per event.
            RemoveHandler Inner.BeginCaptureFP, AddressOf OnBeginCaptureFP
            RemoveHandler Inner.EndCaptureFP, AddressOf OnEndCaptureFP
            RemoveHandler Inner.FPClear, AddressOf FPClear

            AddHandler Inner.BeginCaptureFP, AddressOf OnBeginCaptureFP
            AddHandler Inner.EndCaptureFP, AddressOf OnEndCaptureFP
            AddHandler Inner.FPClear, AddressOf FPClear

            If i = 0 Then
                Me.Panel1.Controls.Add(CType(Ctr(i), System.Windows.Forms.Control))
            Else
                Me.Panel2.Controls.Add(CType(Ctr(i), System.Windows.Forms.Control))
            End If
        Next

        ' The reader is opened off the UI thread so the form stays responsive while initialization
        ' runs.
        Threading.ThreadPool.QueueUserWorkItem(AddressOf InitializeFinger, Nothing)
    End Sub

    ''' <summary>
    ''' Controls that Load has not built yet are skipped, so this can run before the form is shown;
    ''' the status label is reset to the initializing text.
    ''' </summary>
    Public Sub RefreshText()
        Me.Text = Me.Caption
        Me.lbl_Status.Text = InitializingScannerString
        Me.btn_ManageFPs.Text = ManageMoreFPString

        For i As Integer = 0 To Ctr.Length - 1
            If IsNothing(Ctr(i)) Then
                Continue For
            End If
            With Ctr(i)
                .GetFingerprintString = GetFingerString
                .RemoveString = RemoveString
                .ScoreString = ScoreString
            End With
            Ctr(i).SetLang()
        Next

    End Sub

    ''' <summary>
    ''' Normalizes each SDK result so that 0 means failure and anything else success, the convention
    ''' DisplayResult tests. FR202 and ADST2200 report success as 0, so they are inverted: a return
    ''' of 0 becomes 1 (success), while any other code, say 5, becomes 0. Suprema and Nitgen results
    ''' pass through unchanged.
    ''' </summary>
    Public Sub InitializeFinger(ByVal obj As Object)
        Try
            Dim result As Int64
            'デバイスの初期化
            Select Case Settings.FingerprintReader
                Case Settings.FRType.Suprema
                    result = SupremaUtil.ini()
                Case Settings.FRType.FR202
                    result = FR202.Open()
                    If result = 0 Then
                        result = 1
                    Else
                        result = 0
                    End If
                Case Settings.FRType.Nitgen
                    result = NITGENBIO.Open()
                Case Settings.FRType.AD
                    result = ADST2200.ADST2200_Initialize()
                    If result = 0 Then
                        result = 1
                    Else
                        result = 0
                    End If
            End Select

            ' The result travels as the sender argument, and DisplayResult compares its ToString
            ' form with "0". The handle check avoids BeginInvoke on a form whose window does not
            ' exist, which would throw.
            If Me.IsHandleCreated Then Me.BeginInvoke(New EventHandler(AddressOf DisplayResult), result, EventArgs.Empty)
        Catch ex As Exception
            ' Any exception while opening is reported as the string "0", meaning failure.
            Me.BeginInvoke(New EventHandler(AddressOf DisplayResult), "0", EventArgs.Empty)
        End Try
    End Sub

    ''' <summary>
    ''' On success this also enables both capture controls; on failure it only updates the label.
    ''' Exceptions are swallowed.
    ''' </summary>
    Public Sub DisplayResult(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not Me.IsHandleCreated Then Return
        Try
            If Me.InvokeRequired Then
                Me.BeginInvoke(New EventHandler(AddressOf DisplayResult), sender)
                Return
            End If

            Dim status As String = sender.ToString()

            If status = "0" Then
                IsDeviceOn = False
                Me.lbl_Status.Text = InitializeFailedString
            Else
                IsDeviceOn = True
                Me.lbl_Status.Text = InitializeSuccessString
                For i As Integer = 0 To Ctr.Length - 1
                    Ctr(i).SetDeviceStatus(True)
                Next
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The setter accepts only a ten-entry list and throws otherwise. It replaces the backing list
    ''' and pushes slots 0 and 1 to the controls if Load has created them; before that, Load copies
    ''' them.
    ''' </summary>
    Public Property FPList() As List(Of Byte())

        Get
            Return Me._FPList
        End Get
        Set(ByVal value As List(Of Byte()))
            If IsNothing(value) Then
                Throw New NullReferenceException()
            ElseIf value.Count <> 10 Then
                Throw New Exception("Length error")
            End If

            Me._FPList = value

            For i As Integer = 0 To 1
                If Not IsNothing(Me.Ctr(i)) Then Me.Ctr(i).FingerBytes = Me.FPList(i)
            Next

        End Set
    End Property

    ''' <summary>
    ''' Same rules as FPList, applied to the image bytes.
    ''' </summary>
    Public Property ImageList() As List(Of Byte())

        Get
            Return Me._ImageList
        End Get
        Set(ByVal value As List(Of Byte()))
            If IsNothing(value) Then
                Throw New NullReferenceException()
            ElseIf value.Count <> 10 Then
                Throw New Exception("Length error")
            End If

            Me._ImageList = value

            For i As Integer = 0 To 1
                If Not IsNothing(Me.Ctr(i)) Then Me.Ctr(i).ImageBytes = Me.ImageList(i)
            Next

        End Set
    End Property

    ''' <summary>
    ''' Empties all ten slots, clears both controls and resets IsChanged, then restores the status
    ''' text matching the last device result.
    ''' </summary>
    Public Sub ClearAll()
        Me.IsChanged = False
        For i As Integer = 0 To Me._FPList.Count - 1
            Me._FPList(i) = Nothing
            Me._ImageList(i) = Nothing
        Next
        For i As Integer = 0 To Ctr.Length - 1
            Ctr(i).ClearAll()
        Next
        If Me.IsDeviceOn Then
            Me.lbl_Status.Text = InitializeSuccessString
        Else
            Me.lbl_Status.Text = InitializeFailedString
        End If
    End Sub

    ''' <summary>
    ''' Number is the control's 1-based number. Numbers 3 and above are ignored because only slots 0
    ''' and 1 belong to on-form controls. Number 2 empties index 1 as capture starts, so a failed
    ''' capture leaves no stale bytes.
    ''' </summary>
    Private Sub OnBeginCaptureFP(ByVal Number As Integer)
        If Number >= 3 Then Return
        Me.lbl_Status.Text = PlaceFingerString
        Me.IsChanged = True
        Me._FPList(Number - 1) = Nothing
        Me._ImageList(Number - 1) = Nothing
    End Sub

    ''' <summary>
    ''' On success the slot takes the control's current bytes, e.g. Number 1 copies
    ''' Ctr(0).FingerBytes into _FPList(0); on failure the slot is emptied.
    ''' </summary>
    Private Sub OnEndCaptureFP(ByVal Result As Boolean, ByVal Number As Integer)
        If Number >= 3 Then Return
        If Result Then
            Me.lbl_Status.Text = CaptureSuccessString
            Me._FPList(Number - 1) = Ctr(Number - 1).FingerBytes
            Me._ImageList(Number - 1) = Ctr(Number - 1).ImageBytes
        Else
            Me.lbl_Status.Text = CaptureFailedString
            Me._FPList(Number - 1) = Nothing
            Me._ImageList(Number - 1) = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Empties the matching slot and blanks the status line.
    ''' </summary>
    Private Sub FPClear(ByVal Number As Integer)
        If Number >= 3 Then Return
        Me.lbl_Status.Text = String.Empty
        Me.IsChanged = True
        Me._FPList(Number - 1) = Nothing
        Me._ImageList(Number - 1) = Nothing
    End Sub

    ''' <summary>
    ''' The dialog gets the same texts, the back color, the current lists, TotalFPNumber and whether
    ''' the reader is open. Results are copied back only on OK with frm.IsChanged set.
    ''' </summary>
    Private Sub btn_ManageFPs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ManageFPs.Click
        Try
            Dim frm As New FrmManageMoreFingers(TotalFPNumber, IsDeviceOn)

            With frm
                .BackColor = Me.BackColor
                .CaptureSuccessString = Me.CaptureSuccessString
                .CaptureFailedString = Me.CaptureFailedString
                .PlaceFingerString = Me.PlaceFingerString
                .GetFingerprint = Me.GetFingerString
                .Remove = Me.RemoveString
                .OKString = Me.OKString
                .CancelString = Me.CancelString
                .ScoreString = Me.ScoreString
                .Text = Me.btn_ManageFPs.Text

                .FPList = Me._FPList
                .ImageList = Me._ImageList


            End With

            If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                If frm.IsChanged Then
                    Me.IsChanged = True
                    Dim FPs As List(Of Byte())
                    Dim Images As List(Of Byte())

                    ' Dialog entry i maps to slot i+2, so its first entry lands in index 2 and its
                    ' eighth in index 9. A longer list would run past index 9 and end in the
                    ' message box below.
                    FPs = frm.FPList
                    For i As Integer = 0 To FPs.Count - 1
                        Me._FPList(i + 2) = FPs(i)
                    Next

                    Images = frm.ImageList
                    For i As Integer = 0 To Images.Count - 1
                        Me._ImageList(i + 2) = Images(i)
                    Next
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    'プログラム終了時
    Public Sub CloseDevice()
        ' Releases the reader chosen in Settings; the FR202 case makes no call.
        Select Case Settings.FingerprintReader
            Case Settings.FRType.FR202
            Case Settings.FRType.Suprema
                'デバイスをクローズします。
                SupremaUtil.CloseDevice()
            Case Settings.FRType.Nitgen
                NITGENBIO.Close()
            Case Settings.FRType.AD
                ADST2200.ADST2200_Uninitialize()
        End Select

    End Sub

End Class
