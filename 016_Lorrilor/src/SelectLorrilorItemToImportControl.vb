''' <summary>
''' Page of frm_Import_Lorrilor1_2 where the user picks the kinds of data to import. It mirrors
''' SelectLorrilorItemToBackupControl and adds Map and CardHistory.
''' </summary>
Public Class SelectLorrilorItemToImportControl

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.SetLang()
        Formator.FormatButton(btn_SelectAll)
        Formator.FormatButton(btn_SelectNone)
    End Sub

    ''' <summary>
    ''' Each Is property reads and writes its check box directly.
    ''' </summary>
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

    Public Property IsMap() As Boolean
        Get
            Return chk_Map.Checked
        End Get
        Set(ByVal value As Boolean)
            chk_Map.Checked = value
        End Set
    End Property

    Public Property IsCardHistory() As Boolean
        Get
            Return chk_CardHistory.Checked
        End Get
        Set(ByVal value As Boolean)
            chk_CardHistory.Checked = value
        End Set
    End Property

    Public ReadOnly Property Description() As String
        Get
            Return Pub.Lang.GetString("Form_ImportLorrilor1_2_Step_SelectData")
        End Get
    End Property

    Private Sub btn_SelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_SelectAll.Click
        For Each o As Control In Me.Controls
            If Not o.Visible Then Continue For
            If TypeOf o Is CheckBox Then
                CType(o, CheckBox).Checked = True
            End If
        Next
    End Sub

    Private Sub btn_SelectNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_SelectNone.Click
        For Each o As Control In Me.Controls
            If Not o.Visible Then Continue For
            If TypeOf o Is CheckBox Then
                CType(o, CheckBox).Checked = False
            End If
        Next
    End Sub

    Public Sub SetLang()
        chk_Department.Text = Pub.Lang.GetString("Form_Department_Title")
        chk_Holiday.Text = Pub.Lang.GetString("Form_Holiday_Title")
        chk_Person.Text = Pub.Lang.GetString("Form_Person_Title")
        chk_Terminal.Text = Pub.Lang.GetString("Form_Terminal_Title")
        ' One check box covers four record groups, as on the backup page.
        chk_TimeSet_TimeZone_Group_Door.Text = Pub.Lang.GetString("Form_TimeSet_Title") & _
        "," & Pub.Lang.GetString("Form_TimeZone_Title") & _
        "," & Pub.Lang.GetString("Form_Door_Title") & _
        "," & Pub.Lang.GetString("Form_Group_Title")
        chk_WorkTitle.Text = Pub.Lang.GetString("Form_WorkTitle_Title")
        chk_Map.Text = Pub.Lang.GetString("Form_MonitorMap_Title")
        chk_CardHistory.Text = Pub.Lang.GetString("Form_ReportCardHistory_Title")
        btn_SelectAll.Text = Pub.Lang.GetString("Form_Button_SelectAll")
        btn_SelectNone.Text = Pub.Lang.GetString("Form_Button_SelectNone")
    End Sub

End Class
