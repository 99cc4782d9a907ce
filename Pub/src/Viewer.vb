''' <summary>
''' Opens a non-modal image viewer window showing the given image, optionally with a caption set
''' first.
''' </summary>
Public Class Viewer

    Public Shared Sub ViewImage(ByVal img As Image)
        Dim frm As New frmImageViewer
        frm.Image = img
        frm.Show()
    End Sub
    Public Shared Sub ViewImage(ByVal img As Image, ByVal Caption As String)
        Dim frm As New frmImageViewer
        frm.SetCaption(Caption)
        frm.Image = img
        frm.Show()
    End Sub

End Class
