''' <summary>
''' A dialog that shows one fingerprint capture control per extra finger, numbered 03 to 10, and
''' lets the user capture or remove each one. The constructor checks the finger total, builds eight
''' group boxes and eight controls, hides the boxes above the total, then sizes the window to fit
''' the visible grid. Callers fill and read images and templates through ImageList and FPList.
''' Capture and clear events from the controls update the status label and the IsChanged flag, which
''' callers can check after OK or Cancel.
''' </summary>
Friend Class FrmManageMoreFingers
    Inherits Form
    Dim Ctr() As iSFC = New iSFC(7) {}
    Dim Pnl() As GroupBox = New GroupBox(7) {}
    Dim TotalFingerAmount As Integer = 3
    Public IsChanged As Boolean = False
    Dim IsDeviceConnected As Boolean = True

    Public CaptureSuccessString As String = "Success"
    Public CaptureFailedString As String = "Failed"
    Public ScoreString As String = "Score"
    Public PlaceFingerString As String = "Place your finger..."
    Public GetFingerprint As String = "Get Fingerprint"
    Public Remove As String = "Remove"
    Public OKString As String = "OK"
    Public CancelString As String = "Cancel"
    Public ManageMoreFPs As String = "Manage More FPs"

    Public Sub New(ByVal TotalAmount As Integer, ByVal IsDeviceConnected As Boolean)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        TotalFingerAmount = TotalAmount
        Me.IsDeviceConnected = IsDeviceConnected
        ' Only totals from 3 to 10 are accepted. The check runs after InitializeComponent, so the
        ' designer controls already exist when the exception is thrown.
        If (TotalFingerAmount > 2 AndAlso TotalFingerAmount <= 10) = False Then
            Throw New Exception("No support")
        End If
        Me.lbl_Status.Text = String.Empty

        ' Add any initialization after the InitializeComponent() call.
        ini()
        ' Each panel is 195 wide plus a 10 gap, so the width is about 10 + n*205 for n visible
        ' columns. For example, 3 columns give 625, so the width is set to 630. Totals 7 and 8 use
        ' 3 columns and totals 9 and 10 use 4 columns.
        Select Case TotalFingerAmount
            Case 3
                Me.Width = 223
            Case 4
                Me.Width = 425
            Case 5
                Me.Width = 630
            Case 6
                Me.Width = 835
            Case 7, 8
                Me.Width = 630
            Case 9, 10
                Me.Width = 835
        End Select
        ' Up to 6 fingers fit on one row of panels. Totals of 7 and above need a second row, which
        ' makes the form taller.
        Select Case TotalFingerAmount
            Case Is <= 6
                Me.Height = 355
            Case Else
                Me.Height = 635
        End Select
        ' This centres the OK and Cancel pair, with a 10 pixel gap on each side of the form's
        ' midpoint.
        btnOK.Left = (Me.Width / 2 - btnOK.Width - 10)
        btnCancel.Left = btnOK.Left + btnOK.Width + 10
    End Sub
    Private Sub ini()
        ' All eight panels are built and laid out whatever the total. Box i is labelled with
        ' finger number i+3, padded to two digits.
        For i As Integer = 0 To Pnl.Length - 1 Step 1
            Dim FPNo As String = (i + 3).ToString()
            FPNo = FPNo.PadLeft(2, "0")
            Pnl(i) = New GroupBox
            Pnl(i).Text = FPNo
            Pnl(i).Visible = True
            Pnl(i).Size = New Size(195, 272)

            ' Most totals wrap after four panels, so panel 4 starts row two. Totals 7 and 8 wrap
            ' after three panels, at panel 3 and again at panel 6, which matches the 3-column
            ' width set in the constructor.
            Select Case TotalFingerAmount
                Case 1, 2, 3, 4, 5, 6, 9, 10
                    Select Case i
                        Case 0
                            Pnl(i).Location = New Point(10, 8)
                        Case Is <= 3
                            Pnl(i).Location = New Point(Pnl(i - 1).Left + Pnl(i).Width + 10, Pnl(i - 1).Top)
                        Case 4
                            Pnl(i).Location = New Point((Pnl(0).Left), Pnl(i - 1).Top + Pnl(i).Height + 10)
                        Case Else
                            Pnl(i).Location = New Point(Pnl(i - 1).Left + Pnl(i).Width + 10, Pnl(i - 1).Top)
                    End Select
                Case 7, 8
                    Select Case i
                        Case 0
                            Pnl(i).Location = New Point(10, 8)
                        Case 1, 2, 4, 5, 7
                            Pnl(i).Location = New Point(Pnl(i - 1).Left + Pnl(i).Width + 10, Pnl(i - 1).Top)
                        Case 3, 6
                            Pnl(i).Location = New Point((Pnl(0).Left), Pnl(i - 1).Top + Pnl(i).Height + 10)
                    End Select
            End Select

            Me.Controls.Add(Pnl(i))
        Next

        For i As Integer = 0 To Ctr.Length - 1 Step 1
            Select Case Settings.FingerprintReader
                Case Settings.FRType.Suprema
                    ' The reader type in Settings decides which control class fills each slot.
                    ' Every slot gets finger number i+3.
                    Ctr(i) = New SingleFingerControl(i + 3, IsDeviceConnected)
                Case Settings.FRType.FR202
                    Ctr(i) = New SingleFR202Control(i + 3, IsDeviceConnected)
                Case Settings.FRType.NITGEN
                    Ctr(i) = New SingleNITGENControl(i + 3, IsDeviceConnected)
                Case Settings.FRType.ADSST2200
                    Ctr(i) = New SingleADST2200Control(i + 3, IsDeviceConnected)
            End Select
            With Ctr(i)
                .GetFingerprintString = GetFingerprint
                .RemoveString = Remove
                .ScoreString = ScoreString
            End With
            RemoveHandler Inner.BeginCaptureFP, AddressOf OnBeginCaptureFP
            RemoveHandler Inner.EndCaptureFP, AddressOf OnEndCaptureFP
            RemoveHandler Inner.FPClear, AddressOf FPClear

            AddHandler Inner.BeginCaptureFP, AddressOf OnBeginCaptureFP
            AddHandler Inner.EndCaptureFP, AddressOf OnEndCaptureFP
            AddHandler Inner.FPClear, AddressOf FPClear

            Pnl(i).Controls.Add(Ctr(i))
        Next

        ' This walks back from the last panel and hides each one whose finger number is above the
        ' total. It stops at the first panel in range. With a total of 5, panels 7 down to 3 are
        ' hidden and the loop exits at i=2.
        For i As Integer = Pnl.Length - 1 To 0 Step -1
            If TotalFingerAmount >= (i + 3) Then Exit For
            Pnl(i).Visible = False
        Next
    End Sub

    Private Sub FrmManageMoreFingers_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        btnOK.Text = OKString
        btnCancel.Text = CancelString

        ' The public caption fields may be set after construction, so they are copied to the
        ' controls again here, before each control applies its language.
        For i As Integer = 0 To Ctr.Length - 1 Step 1
            With Ctr(i)
                .GetFingerprintString = GetFingerprint
                .RemoveString = Remove
                .ScoreString = ScoreString
            End With
            Ctr(i).SetLang()
        Next
    End Sub
    Public Property ImageList() As System.Collections.Generic.List(Of Byte())
        Get
            ' This returns eight entries, where index 0 is finger 3.
            Dim tmpList As New List(Of Byte())
            For i As Integer = 0 To Ctr.Length - 1
                tmpList.Add(Ctr(i).ImageBytes)
            Next
            Return tmpList
        End Get
        Set(ByVal List As System.Collections.Generic.List(Of Byte()))
            If IsNothing(List) Then Exit Property
            ' The setter expects a list of at least ten entries, indexed by finger number minus
            ' one. Indices 2 to 9 go to slots 0 to 7, and Nothing entries leave the slot
            ' unchanged.
            For i As Integer = 2 To 9
                If Not IsNothing(List(i)) Then Ctr(i - 2).ImageBytes = List(i)
            Next
        End Set
    End Property

    Public Property FPList() As System.Collections.Generic.List(Of Byte())
        Get
            Dim tmpList As New List(Of Byte())
            For i As Integer = 0 To Ctr.Length - 1
                tmpList.Add(Ctr(i).FingerBytes)
            Next
            Return tmpList
        End Get
        Set(ByVal List As System.Collections.Generic.List(Of Byte()))
            If IsNothing(List) Then Exit Property
            ' This uses the same mapping as ImageList: list index i fills slot i-2, which is
            ' finger i+1.
            For i As Integer = 2 To 9
                If Not IsNothing(List(i)) Then Ctr(i - 2).FingerBytes = List(i)
            Next
        End Set
    End Property

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub OnBeginCaptureFP(ByVal Number As Integer)
        lbl_Status.Text = PlaceFingerString
        ' The flag is set as soon as capture starts, so even a failed capture counts as a change.
        IsChanged = True
    End Sub
    Private Sub OnEndCaptureFP(ByVal Result As Boolean, ByVal Number As Integer)
        If Result = True Then
            lbl_Status.Text = CaptureSuccessString
        Else
            lbl_Status.Text = CaptureFailedString
        End If
    End Sub
    Private Sub FPClear(ByVal Number As Integer)
        lbl_Status.Text = String.Empty
        ' Clearing a finger also counts as a change and resets the status text.
        IsChanged = True
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
End Class
