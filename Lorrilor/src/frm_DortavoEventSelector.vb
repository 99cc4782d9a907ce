''' <summary>
''' Dialog that hosts an event selector control filling its top panel. The caller presets the
''' selection through Value. The selection is copied back into Value only when OK is pressed, which
''' also closes the dialog with an OK result.
''' </summary>
Public Class frm_DortavoEventSelector

    Private _Value As New List(Of String)
    Private WithEvents EventSelector As New DortavoEventSelectorControl("")
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        EventSelector.Dock = DockStyle.Fill
        pnl_Top.Dock = DockStyle.Fill
        pnl_Top.Controls.Add(EventSelector)

        Formator.FormatForm(Me)
        Formator.FormatButton(btn_Cancel)
        Formator.FormatButton(btn_OK)

        SetLang()
    End Sub


    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        ' The Value getter returns this copy, so before OK it still holds the initial empty list,
        ' not the list the caller set.
        _Value = EventSelector.Value
        DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Public Property Value() As List(Of String)
        Get
            Return _Value
        End Get
        Set(ByVal value As List(Of String))
            EventSelector.Value = value
        End Set
    End Property

    Public ReadOnly Property ValueCollection() As Dictionary(Of String, String)
        Get
            Return EventSelector.ValueCollection
        End Get
    End Property

    Private Sub frm_DortavoEventSelector_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Centers both buttons as a pair with a 10-pixel gap. For example, a width of 400 and a
        ' button width of 75 put OK at (400-150)/2-10 = 115 and Cancel at 200.
        btn_OK.Left = (Width - btn_OK.Width * 2) / 2 - 10
        btn_Cancel.Left = btn_OK.Left + btn_OK.Width + 10
        EventSelector.Height = Me.Height - pnl_Bottom.Height - 50
        EventSelector.Width = Me.Width - 30
    End Sub


    Public Sub SetLang()
        Me.Text = Pub.Lang.GetString("")
        btn_Cancel.Text = Pub.Lang.GetString("Form_Button_Cancel")
        btn_OK.Text = Pub.Lang.GetString("Form_Button_OK")
    End Sub
End Class
