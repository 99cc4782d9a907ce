Imports Pub

Public Class frm_FireAlarm

    ''' <summary>
    ''' Identifies the terminal whose fire alarm the release button disables.
    ''' </summary>
    Dim TerminalID As Integer
    Public Sub New(ByVal Description As String, ByVal TerminalID As Integer)

        InitializeComponent()
        lbl_DoorInfo.Text = Description
        Me.TerminalID = TerminalID
        Formator.FormatForm(Me)
        SetLang()

    End Sub

    ''' <summary>
    ''' Stops the looping alarm sound; any error is swallowed so the form still closes.
    ''' </summary>
    Private Sub frm_FireAlarm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            My.Computer.Audio.Stop()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub frm_FireAlarm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Timer1.Enabled = True
        Try
            ' BackgroundLoop repeats the sound until Audio.Stop runs in FormClosing. If the file
            ' is missing, the error is ignored and the form shows silently.
            My.Computer.Audio.Play(Application.StartupPath + "\ResourceFile\" + "alarm.wav", AudioPlayMode.BackgroundLoop)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Disables the fire alarm on this one terminal only. The form stays open and the sound keeps
    ''' playing until the form is closed.
    ''' </summary>
    Private Sub btn_ReleaseFireAlarm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ReleaseFireAlarm.Click
        Try
            Dim TerminalList As New List(Of Integer)
            TerminalList.Add(TerminalID)
            ' ChangeAlarmDefenseState takes a list, so the single terminal is wrapped in a
            ' one-element list.
            RemoteControlClass.ChangeAlarmDefenseState(TerminalList, TaldaLia.Request.ChangeAlarmDefenseStateRequest.AlarmType.Fire, TaldaLia.Request.ChangeAlarmDefenseStateRequest.EnabledOrNot.Disabled)
        Catch ex As Exception
            ' Request failures are shown in an error dialog titled with the form's caption instead
            ' of being thrown.
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Flipping Enabled on each tick makes the title flash between normal and greyed-out text
        ' at the timer's interval.
        lbl_Title.Enabled = Not lbl_Title.Enabled
    End Sub

    Private Sub btn_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Close.Click
        ' The timer is stopped before Close, and closing raises FormClosing, which stops the
        ' sound.
        Timer1.Enabled = False
        Close()
    End Sub

#Region "多语言"
    Public Sub SetLang()
        Me.Text = Lang.GetString("Form_FireAlarm_Title")
        Me.lbl_Title.Text = Lang.GetString("Form_FireAlarm_Label_FireAlarmHappen")
        Me.btn_ReleaseFireAlarm.Text = Lang.GetString("Form_FireAlarm_Button_ReleaseAlarm")
        btn_Close.Text = Lang.GetString("Form_Button_Close")
    End Sub
#End Region
End Class
