''' <summary>
''' Shows one image scaled to the window; the window opens at the image's size, or smaller when
''' the image is larger than most of the screen. Escape closes it.
''' </summary>
Public Class frmImageViewer

    Public Property Image() As Image
        Get
            Return PictureBox1.Image
        End Get
        Set(ByVal value As Image)
            PictureBox1.Image = value
            If value Is Nothing Then Exit Property
            Dim area As Rectangle = Screen.PrimaryScreen.WorkingArea
            Dim ratio As Double = Math.Min(1, Math.Min(area.Width * 0.8 / value.Width, area.Height * 0.8 / value.Height))
            Me.ClientSize = New Size(Math.Max(160, CInt(value.Width * ratio)), Math.Max(120, CInt(value.Height * ratio)))
        End Set
    End Property

    Public Sub SetCaption(ByVal Caption As String)
        Me.Text = Caption
    End Sub

    Private Sub frmImageViewer_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub

End Class
