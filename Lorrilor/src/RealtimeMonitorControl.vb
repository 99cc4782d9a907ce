' A Windows Forms user control that shows one access event: text fields for the person, door and
' event, a stored photo and a camera capture, and an event description tinted by its alarm code.
' SetValue fills it from live data and SetReportValue from report data. Both look up the same
' shared code-to-colour table. A context menu on the captured picture enlarges it or saves it as
' JPEG. The constructor applies the common back colour and the localized labels.
Imports TaldaLia.Entity
Imports System.IO
Imports Pub
Public Class RealtimeMonitorControl
    Public Sub New()

        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。

        Formator.SetCommonBackColor(Me)
        SetLang()
    End Sub

    ''' <summary>
    ''' Fills every field from the entity and returns False, after logging, if any step throws. Byte
    ''' arrays take priority over Image objects for both pictures.
    ''' </summary>
    Public Function SetValue(ByVal En As IPCameraCapturedInJPEGEntity) As Boolean

        Try
            Me.txt_DateTime.Text = En.EntryDate.ToString
            Me.txt_UserName.Text = En.UserName
            Me.txt_DoorName.Text = En.DoorName
            Me.txt_Department.Text = En.Department
            Me.txt_EmployeeID.Text = En.EmployeeID
            Me.txt_InOutIndication.Text = En.InOutIndication
            Me.txt_VerificationSource.Text = En.VerificationSource
            Me.txt_EventDescription.Text = En.EventAlarmCode
            ' A UserID of 0 is shown as an empty box rather than "0".
            Me.txt_UserID.Text = IIf(En.UserID = 0, String.Empty, En.UserID.ToString)

            If Not IsNothing(En.PhotoBytes) Then
                ' Image.FromStream needs its stream kept open while the image lives. Copying into
                ' a new Bitmap makes the picture independent, so the stream and the decoded source
                ' can both be disposed here.
                Dim ms As New MemoryStream(En.PhotoBytes)
                Using img As Image = Image.FromStream(ms)
                    Me.pic_FromFile.Image = New Bitmap(img)
                End Using
                ms.Dispose()
            ElseIf Not IsNothing(En.Photo) Then
                ' The clone gives the picture box its own copy, separate from the entity's image.
                Me.pic_FromFile.Image = CType(En.Photo.Clone, Image)
            Else
                Me.pic_FromFile.Image = Nothing
            End If

            If Not IsNothing(En.CapturedImageBytes) Then
                Dim ms As New MemoryStream(En.CapturedImageBytes)
                Using img As Image = Image.FromStream(ms)
                    Me.pic_Realtime.Image = New Bitmap(img)
                End Using
                ms.Dispose()
            ElseIf Not IsNothing(En.CapturedImage) Then
                Me.pic_Realtime.Image = CType(En.CapturedImage.Clone, Image)
            Else
                Me.pic_Realtime.Image = Nothing
            End If

            Try
                ' lstColor maps the integer alarm code to an ARGB integer. Codes without an entry
                ' fall back to the user name box's colour, which resets any tint left by an
                ' earlier event.
                If lstColor.ContainsKey(En.EventAlarmCodeInt32) Then
                    Me.txt_EventDescription.BackColor = Color.FromArgb(lstColor.Item(En.EventAlarmCodeInt32))
                Else
                    Me.txt_EventDescription.BackColor = Me.txt_UserName.BackColor
                End If
            Catch ex As ArgumentException

            Catch ex As Exception
                ' ArgumentException from the colour step is ignored silently. Any other exception
                ' is logged but does not make SetValue return False.
                WriteLog("RealtimeImage.SetValue.Color", ex.Message)
            End Try

        Catch ex As Exception
            WriteLog("RealtimeImage.SetValue", ex.Message)
            Return False
        End Try


        Return True


    End Function

    ''' <summary>
    ''' Works like SetValue, but any failure propagates to the caller instead of returning False.
    ''' When no photo is supplied, it falls back to a database lookup by employee ID.
    ''' </summary>
    Public Function SetReportValue(ByVal En As IPCameraCapturedInJPEGEntity) As Boolean

        Try
            Me.txt_DateTime.Text = En.EntryDate.ToString
            Me.txt_UserName.Text = En.UserName
            Me.txt_DoorName.Text = En.DoorName
            Me.txt_Department.Text = En.Department
            Me.txt_EmployeeID.Text = En.EmployeeID
            Me.txt_InOutIndication.Text = En.InOutIndication
            Me.txt_VerificationSource.Text = En.VerificationSource
            Me.txt_EventDescription.Text = En.EventAlarmCode
            Me.txt_UserID.Text = IIf(En.UserID = 0, String.Empty, En.UserID.ToString)
            If Not IsNothing(En.Photo) Then
                Me.pic_FromFile.Image = En.Photo
            Else
                If String.IsNullOrEmpty(En.EmployeeID) Then

                    Me.pic_FromFile.Image = Nothing
                Else
                    Me.pic_FromFile.Image = DBStore.GetPersonPhotoByEmployeeID(En.EmployeeID)
                End If

            End If

            If Not IsNothing(En.CapturedImage) Then
                Me.pic_Realtime.Image = CType(En.CapturedImage.Clone, Image)
            Else
                Me.pic_Realtime.Image = Nothing
            End If

            Try
                If lstColor.ContainsKey(En.EventAlarmCodeInt32) Then
                    Me.txt_EventDescription.BackColor = Color.FromArgb(lstColor.Item(En.EventAlarmCodeInt32))
                Else
                    Me.txt_EventDescription.BackColor = Me.txt_UserName.BackColor
                End If
            Catch ex As ArgumentException

            Catch ex As Exception
                WriteLog("RealtimeImage.SetValue.Color", ex.Message)
            End Try

        Catch ex As Exception
            Throw ex
        End Try


        Return True


    End Function
    ''' <summary>
    ''' True only when both the date and the name boxes are empty after trimming, which means
    ''' nothing has been loaded yet.
    ''' </summary>
    Public ReadOnly Property IsBlank As Boolean
        Get

            If Me.txt_DateTime.Text.Trim = "" And Me.txt_UserName.Text.Trim = "" Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property


    ''' <summary>
    ''' Enables Enlarge and Save only when a captured image exists. The click handlers check for it
    ''' again.
    ''' </summary>
    Private Sub ContextMenuStrip1_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip_Captured.Opening
        If Me.pic_Realtime.Image Is Nothing Then
            btn_EnlargePic.Enabled = False
            btn_SaveAsPic.Enabled = False
        Else
            btn_EnlargePic.Enabled = True
            btn_SaveAsPic.Enabled = True
        End If
    End Sub


    Private Sub btn_EnlargePic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_EnlargePic.Click
        If Me.pic_Realtime.Image Is Nothing Then Exit Sub

        Viewer.ViewImage(Me.pic_Realtime.Image, Me.txt_UserName.Text)

    End Sub

    Private Sub btn_SaveAsPic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_SaveAsPic.Click
        If Me.pic_Realtime.Image Is Nothing Then Exit Sub

        Try
            Dim picfilename As String = String.Empty
            ' The suggested file name is the user's name. Cancelling returns without saving and
            ' without a message.
            Using frm As New SaveFileDialog()

                frm.Filter = "*.jpg|*.jpg"

                If Not String.IsNullOrEmpty(Me.txt_UserName.Text) Then frm.FileName = Me.txt_UserName.Text
                If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                    picfilename = frm.FileName
                Else
                    Return
                End If
            End Using

            ' The displayed image is copied into a fresh Bitmap and then saved, so the picture
            ' box's own image is left unchanged.
            Using bmp As New Bitmap(Me.pic_Realtime.Image)
                bmp.Save(picfilename, Imaging.ImageFormat.Jpeg)
            End Using

            MyBox.Show(Lang.GetString("Message_Save_Success") & vbCrLf & vbCrLf & Chr(34) & picfilename & Chr(34), "", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            MyBox.Show(ex.Message, Me.txt_UserName.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub


    ''' <summary>
    ''' Shared by every instance of the control, keyed by alarm code, with ARGB colour values.
    ''' </summary>
    Public Shared lstColor As New Dictionary(Of Integer, Integer)
    Public Sub RealtimeMonitorControl_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Centres pnl_Big horizontally. For example, width 801 and panel 600 give 100.5, which
        ' VB's implicit conversion rounds to even, giving 100.
        Me.pnl_Big.Left = (Me.Width - Me.pnl_Big.Width) / 2
    End Sub
    ''' <summary>
    ''' Reloads all caption texts from Lang. It is public, so it can be called again after
    ''' construction.
    ''' </summary>
    Public Sub SetLang()
        Me.lbl_DateTime.Text = Lang.GetString("DateTime_DateTime")
        Me.lbl_InOutIndication.Text = Lang.GetString("Form_Monitor_InOutIndication")
        Me.lbl_VerificationSource.Text = Lang.GetString("Form_Monitor_VerificationSource")
        Me.lbl_EventDescription.Text = Lang.GetString("Form_Monitor_EventDescription")
        Me.lbl_EntryDoor.Text = Lang.GetString("Form_Monitor_EntryDoor")
        Me.lbl_Name.Text = Lang.GetString("Form_Person_Name")
        Me.lbl_Department.Text = Lang.GetString("Form_Person_Department")
        Me.lbl_EmployeeID.Text = Lang.GetString("Form_Person_EmployeeID")
        Me.lbl_UserID.Text = Lang.GetString("Form_Person_UserID")

        Me.btn_EnlargePic.Text = Lang.GetString("Form_MonitorImage_Button_EnlargeImage")
        Me.btn_SaveAsPic.Text = Lang.GetString("Form_Button_SaveAs")
    End Sub
End Class
