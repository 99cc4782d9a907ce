''' <summary>
''' Lets the user pick which kinds of records to back up, with one checkbox per kind. Each Boolean
''' property reads or writes its checkbox directly, so the checkboxes are the only state the control
''' holds. The constructor builds the designer layout, then sets the localized captions and formats
''' the two buttons. The select-all and select-none handlers set every visible checkbox, and
''' Description gives the localized caption for this step.
''' </summary>
Public Class SelectLorrilorItemToBackupControl

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.SetLang()
        Formator.FormatButton(btn_SelectAll)
        Formator.FormatButton(btn_SelectNone)
    End Sub

    Public Property IsPerson() As Boolean
        Get
            Return chk_Person.Checked
        End Get
        Set(ByVal value As Boolean)
            chk_Person.Checked = value
        End Set
    End Property

    Public Property IsDepartment() As Boolean
        Get
            Return chk_Department.Checked
        End Get
        Set(ByVal value As Boolean)
            chk_Department.Checked = value
        End Set
    End Property

    Public Property IsWorkTitle() As Boolean
        Get
            Return chk_WorkTitle.Checked
        End Get
        Set(ByVal value As Boolean)
            chk_WorkTitle.Checked = value
        End Set
    End Property

    Public Property IsTerminal() As Boolean
        Get
            Return chk_Terminal.Checked
        End Get
        Set(ByVal value As Boolean)
            chk_Terminal.Checked = value
        End Set
    End Property

    ''' <summary>
    ''' One flag covers time sets, time zones, groups and doors together, so callers cannot choose
    ''' them separately.
    ''' </summary>
    Public Property IsTimeSetZoneGroupDoor() As Boolean
        Get
            Return chk_TimeSet_TimeZone_Group_Door.Checked
        End Get
        Set(ByVal value As Boolean)
            chk_TimeSet_TimeZone_Group_Door.Checked = value
        End Set
    End Property

    Public Property IsHoliday() As Boolean
        Get
            Return chk_Holiday.Checked
        End Get
        Set(ByVal value As Boolean)
            chk_Holiday.Checked = value
        End Set
    End Property

    Public ReadOnly Property Description() As String
        Get
            Return Pub.Lang.GetString("Form_LorrilorBackup_Step_SelectData")
        End Get
    End Property

    Private Sub btn_SelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_SelectAll.Click
        ' Only direct children of the control are visited, so a checkbox placed inside a panel or
        ' group box would not be changed.
        For Each o As Control In Me.Controls
            ' A hidden checkbox keeps its current value, so an option hidden by the caller is
            ' never turned on or off by these buttons.
            If Not o.Visible Then Continue For
            If TypeOf o Is CheckBox Then
                Dim chk As CheckBox = CType(o, CheckBox)
                chk.Checked = True
            End If
        Next
    End Sub

    ''' <summary>
    ''' Does the same as select-all, but clears each visible checkbox instead.
    ''' </summary>
    Private Sub btn_SelectNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_SelectNone.Click
        For Each o As Control In Me.Controls
            If Not o.Visible Then Continue For
            If TypeOf o Is CheckBox Then
                Dim chk As CheckBox = CType(o, CheckBox)
                chk.Checked = False
            End If
        Next
    End Sub

    Public Sub SetLang()
        chk_Department.Text = Pub.Lang.GetString("Form_Department_Title")
        chk_Holiday.Text = Pub.Lang.GetString("Form_Holiday_Title")
        chk_Person.Text = Pub.Lang.GetString("Form_Person_Title")
        chk_Terminal.Text = Pub.Lang.GetString("Form_Terminal_Title")
        ' The single checkbox stands for four areas, so its caption joins four localized titles
        ' with commas, in the order time set, time zone, door, group.
        chk_TimeSet_TimeZone_Group_Door.Text = Pub.Lang.GetString("Form_TimeSet_Title") & _
        "," & Pub.Lang.GetString("Form_TimeZone_Title") & _
        "," & Pub.Lang.GetString("Form_Door_Title") & _
        "," & Pub.Lang.GetString("Form_Group_Title")
        chk_WorkTitle.Text = Pub.Lang.GetString("Form_WorkTitle_Title")
        btn_SelectAll.Text = Pub.Lang.GetString("Form_Button_SelectAll")
        btn_SelectNone.Text = Pub.Lang.GetString("Form_Button_SelectNone")
    End Sub

End Class
