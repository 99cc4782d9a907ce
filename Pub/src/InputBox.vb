''' <summary>
''' Asks for one line of text. The box starts with DefaultValue, selected; Value is what it holds
''' when the dialog closes.
''' </summary>
Public Class InputBox

    Public Sub New(ByVal DefaultValue As String, ByVal Caption As String)
        InitializeComponent()
        Me.Text = Caption
        txt_Value.Text = DefaultValue
        btn_OK.Text = Lang.GetString("Form_Button_OK")
        btn_Cancel.Text = Lang.GetString("Form_Button_Cancel")
    End Sub

    Public Sub New(ByVal DefaultValue As String, ByVal Caption As String, ByVal Description As String)
        Me.New(DefaultValue, Caption)
        Me.Description = Description
    End Sub

    Public Property Description() As String
        Get
            Return lbl_Description.Text
        End Get
        Set(ByVal value As String)
            lbl_Description.Text = value
        End Set
    End Property

    Public ReadOnly Property Value() As String
        Get
            Return txt_Value.Text
        End Get
    End Property

    Private Sub InputBox_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        txt_Value.Focus()
        txt_Value.SelectAll()
    End Sub

End Class
