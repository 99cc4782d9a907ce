''' <summary>
''' Lets the user pick an image file and see it before accepting. OK is enabled only once a file
''' that opens as an image is picked; FileName is that file.
''' </summary>
Public Class BrowseImageBox

    Public Sub New()
        InitializeComponent()
        Me.Text = Lang.GetString("Form_Person_Photo")
        btn_Browse.Text = Lang.GetString("Form_Button_Browse")
        btn_OK.Text = Lang.GetString("Form_Button_OK")
        btn_Cancel.Text = Lang.GetString("Form_Button_Cancel")
    End Sub

    Public ReadOnly Property FileName() As String
        Get
            Return txt_FileName.Text
        End Get
    End Property

    Private Sub btn_Browse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Browse.Click
        Using dlg As New OpenFileDialog
            dlg.Filter = "Image (*.jpg;*.jpeg;*.bmp;*.png;*.gif)|*.jpg;*.jpeg;*.bmp;*.png;*.gif|*.*|*.*"
            If dlg.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
            Try
                ' The preview is a copy, so the file is not kept open.
                Using fs As New IO.FileStream(dlg.FileName, IO.FileMode.Open, IO.FileAccess.Read),
                      img As Image = Image.FromStream(fs)
                    pic_Preview.Image = New Bitmap(img)
                End Using
                txt_FileName.Text = dlg.FileName
                btn_OK.Enabled = True
            Catch ex As Exception
                pic_Preview.Image = Nothing
                txt_FileName.Text = String.Empty
                btn_OK.Enabled = False
                Message.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End Using
    End Sub

End Class
