' Stand-in for the MR-303U Mifare reader's driver DLL (the device itself): Mifare's MR303U class
' calls these functions. The card lying on the reader is a file of 64 blocks of 16 bytes (a 1K
' card); its path is the environment variable MR303U_CARD, else MR303U.card beside the program.
' A missing file is a new blank card: serial from a random number in block 0, every sector
' trailer with key A and key B FFFFFFFFFFFF and transport access bits FF078069. Each write goes
' straight to the file, so a card written can be read back later.
Imports System.IO

Public Class Reader

    Private Shared IsOpen As Boolean = False
    Private Shared Card As Byte() = Nothing
    Private Shared AuthSector As Integer = -1

    Private Shared ReadOnly Property CardPath() As String
        Get
            Dim P As String = Environment.GetEnvironmentVariable("MR303U_CARD")
            If String.IsNullOrEmpty(P) Then P = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "MR303U.card")
            Return P
        End Get
    End Property

    ''' <summary>Opens the reader on its USB port; the stand-in's reader is always there.</summary>
    Public Shared Function Open() As Boolean
        IsOpen = True
        Return True
    End Function

    Public Shared Sub Close()
        IsOpen = False
        Card = Nothing
        AuthSector = -1
    End Sub

    ''' <summary>Selects the card on the reader and gives its 4-byte serial.</summary>
    Public Shared Function Request(ByRef Serial As Byte()) As Boolean
        If Not IsOpen Then Return False
        If File.Exists(CardPath) Then
            Card = File.ReadAllBytes(CardPath)
            If Card.Length <> 1024 Then Card = Nothing : Return False
        Else
            Card = New Byte(1023) {}
            Dim Rnd As New Random()
            Dim Uid As Byte() = New Byte(3) {}
            Rnd.NextBytes(Uid)
            Array.Copy(Uid, Card, 4)
            Card(4) = Uid(0) Xor Uid(1) Xor Uid(2) Xor Uid(3)
            For S As Integer = 0 To 15
                Dim T As Integer = (S * 4 + 3) * 16
                For I As Integer = 0 To 5
                    Card(T + I) = &HFF
                    Card(T + 10 + I) = &HFF
                Next
                Card(T + 6) = &HFF : Card(T + 7) = &H7 : Card(T + 8) = &H80 : Card(T + 9) = &H69
            Next
            File.WriteAllBytes(CardPath, Card)
        End If
        AuthSector = -1
        Serial = New Byte(3) {}
        Array.Copy(Card, Serial, 4)
        Return True
    End Function

    ''' <summary>
    ''' Checks a key against the trailer of Block's sector: KeyType 0 is key A (trailer bytes 0-5),
    ''' 1 is key B (bytes 10-15). A wrong key leaves no sector open.
    ''' </summary>
    Public Shared Function Authenticate(ByVal Block As Integer, ByVal KeyType As Integer, ByVal Key As Byte()) As Boolean
        AuthSector = -1
        If Card Is Nothing OrElse Block < 0 OrElse Block > 63 OrElse Key Is Nothing OrElse Key.Length <> 6 Then Return False
        Dim T As Integer = ((Block \ 4) * 4 + 3) * 16 + IIf(KeyType = 0, 0, 10)
        For I As Integer = 0 To 5
            If Card(T + I) <> Key(I) Then Return False
        Next
        AuthSector = Block \ 4
        Return True
    End Function

    Public Shared Function ReadBlock(ByVal Block As Integer, ByRef Data As Byte()) As Boolean
        If Card Is Nothing OrElse Block < 0 OrElse Block > 63 OrElse Block \ 4 <> AuthSector Then Return False
        Data = New Byte(15) {}
        Array.Copy(Card, Block * 16, Data, 0, 16)
        Return True
    End Function

    Public Shared Function WriteBlock(ByVal Block As Integer, ByVal Data As Byte()) As Boolean
        If Card Is Nothing OrElse Block < 1 OrElse Block > 63 OrElse Block \ 4 <> AuthSector Then Return False
        If Data Is Nothing OrElse Data.Length <> 16 Then Return False
        Array.Copy(Data, 0, Card, Block * 16, 16)
        File.WriteAllBytes(CardPath, Card)
        Return True
    End Function

    Public Shared Sub Beep(ByVal Milliseconds As Integer)
        If IsOpen Then Console.Beep()
    End Sub

End Class
