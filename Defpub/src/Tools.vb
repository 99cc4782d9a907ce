Imports System.IO
Imports System.Runtime.Serialization
Imports System.Xml

''' <summary>
''' A frame between the client and the server:
''' B0-1 = 07 03; B2-5 the whole frame's length (Int32, little-endian); B6-7 the command (UInt16);
''' B8 the result (Define.ResultCode); B9-12 the payload's length (Int32); the payload from B13;
''' at Len-2 the checksum (the low byte of the sum of every byte before it); 04 last.
''' A frame without payload is 15 bytes. The payload is one entity written by DataContractSerializer
''' as UTF-8 XML; its root element names the class in Defpub.Entity.
''' </summary>
Public Class Tools
    Private Const HeaderLength As Integer = 13

    Public Shared Function GetBytes(ByVal Cmd As Define.CommandType, Optional ByVal En As iEntity = Nothing, Optional ByVal Result As Define.ResultCode = Define.ResultCode.Success) As Byte()
        Dim Payload() As Byte = New Byte() {}
        If En IsNot Nothing Then
            Using MS As New MemoryStream
                Dim S As New DataContractSerializer(En.GetType)
                S.WriteObject(MS, En)
                Payload = MS.ToArray
            End Using
        End If
        Dim B(HeaderLength + Payload.Length + 1) As Byte
        B(0) = &H7
        B(1) = &H3
        BitConverter.GetBytes(B.Length).CopyTo(B, 2)
        BitConverter.GetBytes(CUShort(Cmd)).CopyTo(B, 6)
        B(8) = Result
        BitConverter.GetBytes(Payload.Length).CopyTo(B, 9)
        Payload.CopyTo(B, HeaderLength)
        B(B.Length - 2) = Sum(B)
        B(B.Length - 1) = &H4
        Return B
    End Function

    ''' <summary>
    ''' Nothing when the frame carries no payload.
    ''' </summary>
    Public Shared Function GetEntity(ByVal B() As Byte) As iEntity
        Dim L As Integer = BitConverter.ToInt32(B, 9)
        If L <= 0 Then Return Nothing
        Using MS As New MemoryStream(B, HeaderLength, L)
            Using R As XmlReader = XmlReader.Create(MS)
                R.MoveToContent()
                Dim T As Type = GetType(iEntity).Assembly.GetType(GetType(iEntity).Namespace & ".Entity." & R.LocalName, True)
                Return CType(New DataContractSerializer(T).ReadObject(R), iEntity)
            End Using
        End Using
    End Function

    Public Shared Function GetCommandType(ByVal B() As Byte) As Define.CommandType
        Return CType(BitConverter.ToUInt16(B, 6), Define.CommandType)
    End Function

    Public Shared Function GetDefinedLength(ByVal B() As Byte) As Integer
        Return BitConverter.ToInt32(B, 2)
    End Function

    Public Shared Function CheckSum(ByVal B() As Byte) As Boolean
        Return B.Length >= HeaderLength + 2 AndAlso B(B.Length - 2) = Sum(B)
    End Function

    Public Shared Function GetResultString(ByVal Result As Byte) As String
        Return CType(Result, Define.ResultCode).ToString
    End Function

    Private Shared Function Sum(ByVal B() As Byte) As Byte
        Dim S As Integer = 0
        For I As Integer = 0 To B.Length - 3
            S = (S + B(I)) And &HFF
        Next
        Return CByte(S)
    End Function
End Class
