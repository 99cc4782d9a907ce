' Reads the lift user-list type from one device and lets the user write a blacklist or whitelist
' setting back to every device in the supplied dictionary. The constructor stores the dictionary,
' and the Load handler starts the read. The reply comes back through OnHandle, which passes it to
' HandleRead on the UI thread to tick the matching radio button and enable OK. The OK click turns
' the chosen type into one request per entry and hands them all to the executor dialog.
Imports TaldaLia.Request
Imports TaldaLia.Service
Imports TaldaLia.Entity
Imports Pub

Public Class frm_Lift_SetUserlistType
#Region "字段"
#End Region
#Region "构造函数"
    Public Sub New(ByVal Dict As Generic.Dictionary(Of Integer, String))
        ' 此调用是设计器所必需的。
        InitializeComponent()
        ' 在 InitializeComponent() 调用之后添加任何初始化。
        Me.Dic = Dict
        Formator.FormatForm(Me)
        SetLang()
    End Sub
#End Region
#Region "方法"
#Region "逻辑方法"
    Private Sub frm_Lift_SetUserlistType_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' OK stays disabled until a read succeeds, so with a null or empty Dic the user can only
        ' cancel.
        Me.btnOK.Enabled = False
        If IsNothing(Dic) OrElse Dic.Count = 0 Then

        Else
            ReadOne()
        End If
    End Sub
    Private Dic As Generic.Dictionary(Of Integer, String)
    Private Sub ReadOne()
        For Each item In Dic
            Dim req As New CommonRequest(item.Key, TaldaLia.Define.CommandType.GetLiftUserType)
            Dim arg As New ExecuteArgz(item.Value, req)
            Dim executeSingleDevice As New ExecuteOneCommand(arg)
            AddHandler executeSingleDevice.OnExecuteArgzArrival, AddressOf OnHandle
            executeSingleDevice.Send()
            ' Only the first dictionary entry is queried, while btnOK_Click later writes to all
            ' entries.
            Exit For
        Next

    End Sub
    Private Sub OnHandle(ByVal Ea As ExecuteArgz)
        ' BeginInvoke needs a window handle, so replies arriving before it exists or after it is
        ' destroyed are dropped.
        If Me.IsHandleCreated = False Then Return
        ' The ExecuteArgz is passed as the sender so HandleRead can cast it back on the UI thread.
        Me.BeginInvoke(New EventHandler(AddressOf HandleRead), Ea, EventArgs.Empty)
    End Sub
    Private Sub HandleRead(ByVal Sender As Object, ByVal e As EventArgs)
        Try
            Dim EA = CType(Sender, ExecuteArgz)
            If EA.IsCompleted = True Then
                Dim liftUserlistTypeEntity = CType(EA.CallbackEntity, LiftUserlistTypeEntity)
                Select Case liftUserlistTypeEntity.UserlistType
                    Case SetLiftUserlistTypeRequest.LiftUserType.BlackList
                        Me.radBlacklist.Checked = True
                    Case SetLiftUserlistTypeRequest.LiftUserType.WhiteList
                        Me.radWhitelist.Checked = True
                    ' An unrecognised type leaves both radios unchecked, so btnOK_Click returns
                    ' early until the user picks one.
                    Case Else

                End Select
                Me.btnOK.Enabled = True
            Else
                Message.Show(EA.ErrorMessage)

            End If
        Catch ex As Exception
            Message.Show(ex.Message)

        End Try
    End Sub
    Private Sub SetLang()
        Me.Text = Lang.GetString("Form_Elevator_Button_SetUserType")
        Me.btnCancel.Text = Lang.GetString("Form_Button_Cancel")
        Me.btnOK.Text = Lang.GetString("Form_Button_OK")
        Me.lblSetUserlistType.Text = Me.Text
        Me.radBlacklist.Text = Lang.GetString("Form_Elevator_UserlistType_Blacklist")
        Me.radWhitelist.Text = Lang.GetString("Form_Elevator_UserlistType_Whitelist")
    End Sub
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Dim validation = Me.radWhitelist.Checked OrElse Me.radBlacklist.Checked
        If validation = False Then
            Return
        End If
        Try
            Dim list As New Generic.List(Of ExecuteArgz)
            Dim [type] As SetLiftUserlistTypeRequest.LiftUserType
            If Me.radBlacklist.Checked Then
                [type] = SetLiftUserlistTypeRequest.LiftUserType.BlackList
            ElseIf Me.radWhitelist.Checked Then
                [type] = SetLiftUserlistTypeRequest.LiftUserType.WhiteList
            End If

            For Each item In Dic
                ' Each entry's key and value are used the same way as in ReadOne, giving one write
                ' per device.
                Dim req As New SetLiftUserlistTypeRequest(item.Key, [type])
                Dim arg As New ExecuteArgz(item.Value, req)
                list.Add(arg)

            Next
            Dim frmExecute = Executor.CreateForm(list, Nothing, "")
            frmExecute.ShowDialog()
            ' The form closes once the executor dialog returns, whatever its outcome.
            Me.Close()

        Catch ex As Exception
            Message.Show(ex.Message)

        End Try

    End Sub
#End Region
#End Region

End Class
