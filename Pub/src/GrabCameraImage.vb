''' <summary>
''' Takes a photo from a camera attached to this computer. No camera can be reached from here, so
''' the dialog says so, closes with Cancel and Image stays Nothing.
''' </summary>
Public Class GrabCameraImage

    Public Sub New()
        InitializeComponent()
        Me.Text = Lang.GetString("Form_Camera_Title")
        lbl_Tip.Text = Lang.GetString("Form_MonitorImage_Tip_NoCamera_NoImage")
        btn_Close.Text = Lang.GetString("Form_Button_Close")
    End Sub

    Public ReadOnly Property Image() As Image
        Get
            Return Nothing
        End Get
    End Property

End Class
