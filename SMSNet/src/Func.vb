Imports System
Imports System.IO
Imports System.Net
''' <summary>
''' Helper methods for HTTP access.
''' </summary>
Friend Class Func
    ''' <summary>
    '''  Http Get method to get strings.
    ''' </summary>
    ''' <param name="url">get Value</param>
    ''' <returns>Return string value.</returns>
    Public Shared Function GetHttpGet(ByVal url As String) As String
        Dim result As String = String.Empty
        Dim hwRequest As HttpWebRequest = HttpWebRequest.Create(url)
        hwRequest.ProtocolVersion = HttpVersion.Version10
        hwRequest.KeepAlive = False
        Dim hwResponse As HttpWebResponse = hwRequest.GetResponse()
        Try
            Dim smReader As Stream = hwResponse.GetResponseStream()
            Dim srReader As StreamReader = New StreamReader(smReader, True)
            result = srReader.ReadToEnd()
            srReader.Close()
            smReader.Close()
            smReader = Nothing
        Finally
            hwResponse.Close()
        End Try
        hwResponse = Nothing
        hwRequest = Nothing
        Return result
    End Function
    ''' <summary>
    ''' Capture Image Method.,No Support!!
    ''' </summary>
    ''' <param name="url">string url to get.</param>
    ''' <param name="Buffer">Image get.</param>
    ''' <param name="Message">Success or Failed,if failed,then the reason.</param>
    ''' <returns>True if succeed. Otherwise,False.</returns>
    Function CaptureImage(ByVal url As String, ByRef Buffer() As Byte, ByRef Message As String) As Boolean
        Try
            Dim client As New WebClient()
            client.Headers.Add("Content-Type", "application/x-www-form-urlencoded")
            Buffer = client.DownloadData(url)
            Return True
        Catch ex As Exception
            Message = ex.Message
            Return False

        End Try
    End Function
End Class
