' Shows a progress form that groups a list of commands by terminal and adds one execution panel
' per terminal. It also tracks which terminals still have work. AddControl sorts the commands into
' terminal buckets, and each panel reports back through the shared OnExecuteFinishedEvent.
' handleItemFinished(Tid) removes that terminal, and when none remain it switches the form to its
' finished text on the UI thread. Closing runs DoClose, which raises OnStopWorkEvent only while
' work is pending, clears Para.IsBuse and detaches the handlers.
Imports System.Collections.Generic
Imports TaldaLia.Service
Imports Pub

Public Class frm_AsyncExecuteCommand
    ''' <summary>
    ''' Becomes True once every terminal has reported, or when Load aborts; DoClose reads it to
    ''' decide whether to signal a stop.
    ''' </summary>
    Private IsCompleted As Boolean = False
    Private _CmdList As List(Of ExecuteArgz)
    ''' <summary>
    ''' Terminal IDs still pending, filled by AddControl and drained under a lock by
    ''' handleItemFinished(Tid).
    ''' </summary>
    Private TIDList As New List(Of Integer)

    ''' <summary>
    ''' Shared, so subscribers hear the stop signal without holding a reference to this form.
    ''' </summary>
    Public Shared Event OnStopWorkEvent()

    ''' <summary>
    ''' Default timeout handed to every panel; AddControl reads it during Load, so TimeOutMiniSecond
    ''' must be set before the form is shown.
    ''' </summary>
    Private _intTimeOut As Integer = 10000
    Public PersonGroupID As Integer = 0

    Public Sub New(ByVal ExecuteArgzList As List(Of ExecuteArgz))
        InitializeComponent()
        _CmdList = ExecuteArgzList
        SetLang()
        Formator.FormatForm(Me)
        Formator.FormatButton(btn_Cancel)
    End Sub

    Private Sub frm_AsyncExecuteCommand_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        DoClose()
    End Sub

    Private Sub frm_AsyncExecuteCommand_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Removing before adding keeps this delegate attached at most once to each type-level
        ' event.
        RemoveHandler AsyncExecuteControl.OnExecuteFinishedEvent, AddressOf handleItemFinished
        AddHandler AsyncExecuteControl.OnExecuteFinishedEvent, AddressOf handleItemFinished
        RemoveHandler AsyncExecuteControlOfHanvon.OnExecuteFinishedEvent, AddressOf handleItemFinished
        AddHandler AsyncExecuteControlOfHanvon.OnExecuteFinishedEvent, AddressOf handleItemFinished

        Para.IsBuse = True
        If AutoRegisterUserControl.IsRunning Then
            MyBox.Show(Lang.GetString("Message_AutoRegUser_IsRunning_Tip"), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' Set before closing so DoClose does not raise OnStopWorkEvent when no work started.
            IsCompleted = True
            handleItemFinished(Nothing, Nothing)
            Me.Close()
            Exit Sub
        End If

        AddControl()
    End Sub

    Public Sub AddControl()
        Try
            If _CmdList.Count <= 0 Then
                ' With no commands TIDList is empty, so this call marks the form completed at
                ' once.
                handleItemFinished(0)
                Exit Sub
            End If

            btn_Cancel.Enabled = False
            ' Lets the disabled button repaint before the terminal lookups run.
            Application.DoEvents()

            Dim CmdPar As New Dictionary(Of Integer, List(Of ExecuteArgz))
            ' Caches ChannelID to terminal ID so GetTerminalID runs once per channel: channels A,
            ' A, B on terminals 5 and 7 give CmdPar {5: two items, 7: one item} and TIDList [5,
            ' 7]. If two channels resolve to the same terminal, CmdPar.Add throws and the Catch
            ' shows the message.
            Dim TmpC2T As New Dictionary(Of String, Integer)
            For Each Item As ExecuteArgz In _CmdList
                If Not TmpC2T.ContainsKey(Item.ChannelID) Then
                    Dim T As Integer = Terminal.GetTerminalID(Item.ChannelID)
                    TmpC2T.Add(Item.ChannelID, T)
                    CmdPar.Add(T, New List(Of ExecuteArgz))
                    TIDList.Add(T)
                End If
                CmdPar(TmpC2T(Item.ChannelID)).Add(Item)
            Next

            For Each Item As KeyValuePair(Of Integer, List(Of ExecuteArgz)) In CmdPar
                ' The terminal's type in Terminal's table picks the panel type for its group.
                Select Case Terminal.GetDeviceTypeByTerminalID(Item.Key)
                    Case TaldaLia.Define.TypeOfDevice.SFM1, TaldaLia.Define.TypeOfDevice.Undefined
                        Dim ad As New AsyncExecuteControl(Item.Value, Item.Key)
                        ad.PersonGroupID = Me.PersonGroupID
                        ad.TimeoutMinisecond = _intTimeOut
                        Call pnl_Main.Controls.Add(ad)
                    Case TaldaLia.Define.TypeOfDevice.Hanvon
                        Dim ad As New AsyncExecuteControlOfHanvon(Item.Value, Item.Key, False)
                        ad.PersonGroupID = Me.PersonGroupID
                        ad.TimeoutMinisecond = _intTimeOut
                        Call pnl_Main.Controls.Add(ad)
                End Select
            Next
            TmpC2T = Nothing
            btn_Cancel.Enabled = True
        Catch ex As Exception
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Public Sub handleItemFinished(ByVal Tid As Integer)
        ' Reports arriving after the form's handle is gone are ignored.
        If Not Me.IsHandleCreated Then Exit Sub
        SyncLock Me
            If TIDList.Contains(Tid) Then TIDList.Remove(Tid)
            If TIDList.Count <= 0 Then
                IsCompleted = True
                ' Reuses the UI overload to show the finished state.
                handleItemFinished(Nothing, Nothing)
            End If
        End SyncLock
    End Sub

    Public Sub handleItemFinished(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not Me.IsHandleCreated Then Exit Sub
        If Me.InvokeRequired Then
            ' Panels may report from worker threads, so the update is posted to the UI thread.
            Me.BeginInvoke(New EventHandler(AddressOf handleItemFinished), Nothing, EventArgs.Empty)
        Else
            btn_Cancel.Text = Lang.GetString("Form_ExecuteCommand_ExecuteStatus_Finished")
            Me.Text = btn_Cancel.Text
            btn_Cancel.Focus()
        End If
    End Sub

    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        Try
            DoClose()
            Me.Close()
        Catch ex As Exception

        End Try
    End Sub

    Sub DoClose()
        ' Signals a stop only if terminals were still pending.
        If Not IsCompleted Then RaiseEvent OnStopWorkEvent()
        Para.IsBuse = False
        RemoveHandler AsyncExecuteControl.OnExecuteFinishedEvent, AddressOf handleItemFinished
        RemoveHandler AsyncExecuteControlOfHanvon.OnExecuteFinishedEvent, AddressOf handleItemFinished
    End Sub

    Public Property TimeOutMiniSecond() As Integer
        Get
            Return _intTimeOut
        End Get
        Set(ByVal value As Integer)
            _intTimeOut = value
        End Set
    End Property

    Sub SetLang()
        Me.Text = Lang.GetString("Form_ExecuteCommand_Title")
        btn_Cancel.Text = Lang.GetString("Form_Button_Cancel")
    End Sub
End Class
