''' <summary>
''' Help >> About: the application's title and version. Opened directly by frmMain, so it needs no
''' right and carries no module ID in its Tag.
''' </summary>
Public Class frm_About

    Public Sub New()
        InitializeComponent()

        Me.Icon = Pub.PubDefine.ApplicationIcon
        SetLang()
        Globals.Formator.FormatForm(Me)
    End Sub

    Public Sub SetLang()
        Me.Text = Pub.Lang.GetString("Form_About_Title")
        lbl_ApplicationTitle.Text = ApplicationTitle
        lbl_Version.Text = Pub.Lang.GetString("Form_About_Label_Version") & " " & Application.ProductVersion
        btn_OK.Text = Pub.Lang.GetString("Form_Button_OK")
    End Sub

End Class
