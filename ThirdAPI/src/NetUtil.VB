Imports System.Net.NetworkInformation
Imports System.Text
Imports System.Diagnostics
Public Class NetUtil
    Public Shared Function PingIP(ByVal IP As String) As Boolean
        Try
            Dim ping As New Ping
            Dim pingOptions As New PingOptions()
            pingOptions.DontFragment = True
            Dim data As String = "Test"
            Dim sendBuff As Byte() = Encoding.ASCII.GetBytes(data)     '将字符串转成Byte()
            Dim timeout As Integer = 1000
            Dim reply As PingReply = ping.Send(IP, timeout, sendBuff, pingOptions)
            If reply.Status = IPStatus.Success Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function
    Public Shared Function GetMACAddressByIP(ByVal IP As String) As String
        Dim RetMac As String = String.Empty
        Try
            Dim ParsedIP As System.Net.IPAddress = Nothing
            If Not System.Net.IPAddress.TryParse(IP, ParsedIP) Then Return RetMac
            Dim consolePTInfo As New ProcessStartInfo()
            Dim consoleP As New Process()
            Dim consoleStr As String = String.Empty
            consolePTInfo.FileName = "nbtstat"
            consolePTInfo.RedirectStandardInput = False
            consolePTInfo.RedirectStandardOutput = True
            consolePTInfo.Arguments = "-A " & ParsedIP.ToString()
            consolePTInfo.UseShellExecute = False
            consoleP = System.Diagnostics.Process.Start(consolePTInfo)
            Dim Idx As Integer = -1
            Do While (Idx <= -1)
                Idx = consoleStr.Trim().ToLower().IndexOf("mac address", 0)
                If Idx > -1 Then
                    Exit Do
                Else
                    consoleStr = consoleP.StandardOutput.ReadLine()
                    consoleP.WaitForExit()
                    RetMac = consoleStr.Trim()
                End If
            Loop
        Catch err As Exception
            Throw err
        End Try
        Return RetMac
    End Function
End Class
