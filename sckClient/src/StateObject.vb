Imports System.Net.Sockets
Public Class StateObject
    Public workSocket As Socket = Nothing
    Public BufferSize As Integer = 65555
    ''' <summary>
    ''' VB bounds arrays by their upper index, so this holds 65556 bytes, and later BufferSize
    ''' changes won't resize it.
    ''' </summary>
    Public Buffer(Me.BufferSize) As Byte
    Public SB As New System.Text.StringBuilder
End Class
