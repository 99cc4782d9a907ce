' Builds one 499-byte frame that sends a whole week of ring times plus a holiday set to a
' terminal. GetByteData fills the header, then calls SetEn eight times, Monday through Sunday and
' then Holiday. Each call writes a 61-byte block, and the offset moves on by 61 after it.
' SetChecksum then finishes the frame. Every read of ByteData rebuilds the frame from the entity
' given to the constructor, so a Nothing entity throws at the first SetEn call.
Namespace Request
Public Class SetAllRingDefinitionRequest
    Inherits IRequest

    Dim RingEn As Entity.RingDefinitionEntity = Nothing
    Sub New(TerminalID As Integer, RingEntity As Entity.RingDefinitionEntity)
        MyBase.New()
        Me.TerminalID = TerminalID
        RingEn = RingEntity
    End Sub

    Private Function GetByteData() As Byte()
        Dim B() As Byte = New Byte(498) {}
        SetACK_STX_ETX(B)
        SetLength(B)
        SetTerminlID(B, TerminalID)
        SetCommand(B, CommandType)
        ' Day blocks start right after the command byte, at 9, 70, 131, 192, 253, 314, 375 and
        ' 436. The Holiday block ends at 496, leaving the last two bytes of the 499-byte array
        ' after the day data.
        Dim StartIndex As Integer = 9
        Dim BytesOfOneDay As Integer = 61
        StartIndex = 9
        SetEn(RingEn.Monday, B, StartIndex)
        StartIndex += BytesOfOneDay
        SetEn(RingEn.Tuesday, B, StartIndex)
        StartIndex += BytesOfOneDay
        SetEn(RingEn.Wednesday, B, StartIndex)
        StartIndex += BytesOfOneDay
        SetEn(RingEn.Thursday, B, StartIndex)
        StartIndex += BytesOfOneDay
        SetEn(RingEn.Friday, B, StartIndex)
        StartIndex += BytesOfOneDay
        SetEn(RingEn.Saturday, B, StartIndex)
        StartIndex += BytesOfOneDay
        SetEn(RingEn.Sunday, B, StartIndex)
        StartIndex += BytesOfOneDay
        SetEn(RingEn.Holiday, B, StartIndex)
        SetChecksum(B)

        Return B
    End Function

    ''' <summary>
    ''' Writes thirty hour/minute pairs into B(i) to B(i+59) and the ring time into B(i+60). Each
    ''' value goes through CByte, so anything outside 0 to 255 throws.
    ''' </summary>
    Private Sub SetEn(En As Entity.RingDefinitionEntity.TimeGroup, ByRef B() As Byte, i As Integer)
        B(i) = CByte(En.Time1.Hour)
        B(i + 1) = CByte(En.Time1.Minute)
        B(i + 2) = CByte(En.Time2.Hour)
        B(i + 3) = CByte(En.Time2.Minute)
        B(i + 4) = CByte(En.Time3.Hour)
        B(i + 5) = CByte(En.Time3.Minute)
        B(i + 6) = CByte(En.Time4.Hour)
        B(i + 7) = CByte(En.Time4.Minute)
        B(i + 8) = CByte(En.Time5.Hour)
        B(i + 9) = CByte(En.Time5.Minute)

        B(i + 10) = CByte(En.Time6.Hour)
        B(i + 11) = CByte(En.Time6.Minute)
        B(i + 12) = CByte(En.Time7.Hour)
        B(i + 13) = CByte(En.Time7.Minute)
        B(i + 14) = CByte(En.Time8.Hour)
        B(i + 15) = CByte(En.Time8.Minute)
        B(i + 16) = CByte(En.Time9.Hour)
        B(i + 17) = CByte(En.Time9.Minute)
        B(i + 18) = CByte(En.Time10.Hour)
        B(i + 19) = CByte(En.Time10.Minute)

        B(i + 20) = CByte(En.Time11.Hour)
        B(i + 21) = CByte(En.Time11.Minute)
        B(i + 22) = CByte(En.Time12.Hour)
        B(i + 23) = CByte(En.Time12.Minute)
        B(i + 24) = CByte(En.Time13.Hour)
        B(i + 25) = CByte(En.Time13.Minute)
        B(i + 26) = CByte(En.Time14.Hour)
        B(i + 27) = CByte(En.Time14.Minute)
        B(i + 28) = CByte(En.Time15.Hour)
        B(i + 29) = CByte(En.Time15.Minute)

        B(i + 30) = CByte(En.Time16.Hour)
        B(i + 31) = CByte(En.Time16.Minute)
        B(i + 32) = CByte(En.Time17.Hour)
        B(i + 33) = CByte(En.Time17.Minute)
        B(i + 34) = CByte(En.Time18.Hour)
        B(i + 35) = CByte(En.Time18.Minute)
        B(i + 36) = CByte(En.Time19.Hour)
        B(i + 37) = CByte(En.Time19.Minute)
        B(i + 38) = CByte(En.Time20.Hour)
        B(i + 39) = CByte(En.Time20.Minute)

        B(i + 40) = CByte(En.Time21.Hour)
        B(i + 41) = CByte(En.Time21.Minute)
        B(i + 42) = CByte(En.Time22.Hour)
        B(i + 43) = CByte(En.Time22.Minute)
        B(i + 44) = CByte(En.Time23.Hour)
        B(i + 45) = CByte(En.Time23.Minute)
        B(i + 46) = CByte(En.Time24.Hour)
        B(i + 47) = CByte(En.Time24.Minute)
        B(i + 48) = CByte(En.Time25.Hour)
        B(i + 49) = CByte(En.Time25.Minute)

        B(i + 50) = CByte(En.Time26.Hour)
        B(i + 51) = CByte(En.Time26.Minute)
        B(i + 52) = CByte(En.Time27.Hour)
        B(i + 53) = CByte(En.Time27.Minute)
        B(i + 54) = CByte(En.Time28.Hour)
        B(i + 55) = CByte(En.Time28.Minute)
        B(i + 56) = CByte(En.Time29.Hour)
        B(i + 57) = CByte(En.Time29.Minute)
        B(i + 58) = CByte(En.Time30.Hour)
        B(i + 59) = CByte(En.Time30.Minute)

        ' Walks the thirty pairs two bytes at a time. A pair that is FF in both bytes is left as
        ' is, while a lone FF in only one byte becomes 0, so (FF, 30) becomes (0, 30) and (FF, FF)
        ' stays.
        For jj = 0 To 59 Step 2
            If B(i + jj) = &HFF AndAlso B(i + jj + 1) = &HFF Then

            Else
                If B(i + jj) = &HFF Then B(i + jj) = 0
                If B(i + jj + 1) = &HFF Then B(i + jj + 1) = 0
            End If
        Next
        ' The ring time fills the last byte of the 61-byte block, one value per day group.
        B(i + 60) = CByte(En.RingTime)
    End Sub

    Public Overrides ReadOnly Property ByteData As Byte()
        Get
            Return GetByteData()
        End Get
    End Property

    Public Overrides ReadOnly Property CommandType As Define.CommandType
        Get
            Return Define.CommandType.SetAllRingDefinition
        End Get
    End Property
End Class
End Namespace
