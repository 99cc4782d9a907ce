Imports TaldaLia.Entity

''' <summary>
''' Info panel of frm_ControlCenter: what a terminal answered to GetSystemInformation, one line an
''' item. SetVaue(Nothing) empties it.
''' </summary>
Public Class TerminalInfoControl

    Sub New()
        InitializeComponent()
        SetLang()
    End Sub

    ''' <summary>
    ''' True while no terminal is shown.
    ''' </summary>
    Public ReadOnly Property IsEmpty() As Boolean
        Get
            Return lv_Info.Items.Count = 0
        End Get
    End Property

    Public Sub SetVaue(ByVal En As TerminalEntity)
        lv_Info.BeginUpdate()
        lv_Info.Items.Clear()
        If Not IsNothing(En) Then
            AddItem("Form_Terminal_TerminalID", En.TerminalID.ToString)
            AddItem("Form_Terminal_MacAddress", En.MacAddress)
            AddItem("Form_Terminal_ModelName", En.ModelName)
            AddItem("Form_Terminal_SerialNo", En.SerialNo)
            ' The reply carries all 20 firmware bytes, zeros included.
            AddItem("Form_Terminal_FirmwareVersion", En.FirmwareVersion.TrimEnd(Chr(0)))
            AddItem("Form_Terminal_RegisteredUserNo", En.RegisteredUserNo.ToString)
            AddItem("Form_LorrilorInfo_Label_MaxmiumUserCapacity", En.MaxUserCapacity.ToString)
            AddItem("Form_Terminal_DefenseState", GetEnabledString(En.CurrentDefenseState))
            AddItem("Form_Terminal_FireAlarmDetection", GetEnabledString(En.FireAlarmDetection))
            AddItem("Form_Terminal_FireAlarmInputState", GetEnabledString(En.CurrentFireAlarmInputState))
        End If
        lv_Info.EndUpdate()
    End Sub

    Private Sub AddItem(ByVal Key As String, ByVal Value As String)
        Dim Item As New ListViewItem(Pub.Lang.GetString(Key))
        Item.SubItems.Add(Value)
        lv_Info.Items.Add(Item)
    End Sub

    Private Function GetEnabledString(ByVal State As TaldaLia.Define.EnabledDisabledType) As String
        If State = TaldaLia.Define.EnabledDisabledType.Enabled Then
            Return Pub.Lang.GetString("Form_Terminal_Enable")
        End If
        Return Pub.Lang.GetString("Form_Terminal_Disable")
    End Function

    Public Sub SetLang()
        lbl_Description.Text = Pub.Lang.GetString("Form_ControlCenter_Button_TerminalInformation")
    End Sub
End Class
