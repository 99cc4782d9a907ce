Namespace Entity
''' <summary>
''' A camera capture of a terminal, pushed by the server (imageLog). The images travel as their
''' bytes.
''' </summary>
Public Class ImageLog
    Inherits DoorLog

    Public Sex As String = String.Empty
    Public CapturedImageBytes As Byte()
    Public PhotoBytes As Byte()
    Public ImagePath As String = String.Empty

    Public ReadOnly Property CapturedImage As System.Drawing.Image
        Get
            Return ToImage(CapturedImageBytes)
        End Get
    End Property

    Public ReadOnly Property Photo As System.Drawing.Image
        Get
            Return ToImage(PhotoBytes)
        End Get
    End Property

    ''' <summary>
    ''' Nothing when there are no bytes or they are no image.
    ''' </summary>
    Private Shared Function ToImage(ByVal B As Byte()) As System.Drawing.Image
        If B Is Nothing OrElse B.Length = 0 Then Return Nothing
        Try
            Return System.Drawing.Image.FromStream(New IO.MemoryStream(B))
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
End Class
End Namespace
