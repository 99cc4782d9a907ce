Namespace Format

    ''' <summary>
    ''' Card numbers are stored as decimal text and shown as Option/CardNoFormat says: BinaryType
    ''' 10 decimal, 16 hexadecimal, 256 facility code (3 digits) and ID (5 digits); IsPadZero 1
    ''' pads the shown number with zeros to PadMaxLength (8 to 16) characters.
    ''' </summary>
    Public Class CardNo

        Private Shared _BinaryType As PubDefine.BinaryType = PubDefine.BinaryType.DecimalType
        Private Shared _IsPadZero As Boolean = False
        Private Shared _PadMaxLength As Integer = 10
        Private Shared _IsLoaded As Boolean = False

        ''' <summary>
        ''' Reads the format settings again (after Option/CardNoFormat was written).
        ''' </summary>
        Public Shared Sub Update_CardNoFormat()
            Select Case Func.GetNodeValue("Option/CardNoFormat/BinaryType")
                Case "16"
                    _BinaryType = PubDefine.BinaryType.HexType
                Case "256"
                    _BinaryType = PubDefine.BinaryType.FacilityCodeAndID
                Case Else
                    _BinaryType = PubDefine.BinaryType.DecimalType
            End Select
            _IsPadZero = (Func.GetNodeValue("Option/CardNoFormat/IsPadZero") = "1")
            Dim len As Integer
            If Integer.TryParse(Func.GetNodeValue("Option/CardNoFormat/PadMaxLength"), len) AndAlso len >= 8 AndAlso len <= 16 Then
                _PadMaxLength = len
            Else
                _PadMaxLength = 10
            End If
            _IsLoaded = True
        End Sub

        Private Shared Sub EnsureLoaded()
            If Not _IsLoaded Then Update_CardNoFormat()
        End Sub

        Public Shared Function GetCardNoFormat_BinaryType() As PubDefine.BinaryType
            EnsureLoaded()
            Return _BinaryType
        End Function

        Public Shared Function GetCardNoFormat_IsPadZero() As Boolean
            EnsureLoaded()
            Return _IsPadZero
        End Function

        Public Shared Function GetCardNoFormat_PadMaxLength() As Integer
            EnsureLoaded()
            Return _PadMaxLength
        End Function

        ''' <summary>
        ''' Stored decimal text to the shown form; text that is no card number is returned as given.
        ''' </summary>
        Public Shared Function FormatCardNo(ByVal DecimalCardNo As String) As String
            EnsureLoaded()
            If DecimalCardNo Is Nothing Then Return String.Empty
            Dim Value As ULong
            If Not ULong.TryParse(DecimalCardNo.Trim, Value) Then Return DecimalCardNo
            Dim Text As String
            Select Case _BinaryType
                Case PubDefine.BinaryType.HexType
                    Text = Value.ToString("X")
                Case PubDefine.BinaryType.FacilityCodeAndID
                    Text = (Value >> 16).ToString("000") & (Value And &HFFFFUL).ToString("00000")
                Case Else
                    Text = Value.ToString
            End Select
            If _IsPadZero Then Text = Text.PadLeft(_PadMaxLength, "0"c)
            Return Text
        End Function

        ''' <summary>
        ''' The shown form back to stored decimal text; text that is no card number is returned as
        ''' given.
        ''' </summary>
        Public Shared Function ToDecimalString(ByVal CardNo As String) As String
            EnsureLoaded()
            If CardNo Is Nothing Then Return String.Empty
            Dim Text As String = CardNo.Trim
            If Text = String.Empty Then Return Text
            Try
                Select Case _BinaryType
                    Case PubDefine.BinaryType.HexType
                        Return Convert.ToUInt64(Text, 16).ToString
                    Case PubDefine.BinaryType.FacilityCodeAndID
                        Dim Digits As String = Text.PadLeft(5, "0"c)
                        Dim ID As ULong = ULong.Parse(Digits.Substring(Digits.Length - 5))
                        Dim Facility As ULong = If(Digits.Length > 5, ULong.Parse(Digits.Substring(0, Digits.Length - 5)), 0UL)
                        Return ((Facility << 16) + ID).ToString
                    Case Else
                        Return ULong.Parse(Text).ToString
                End Select
            Catch ex As Exception
                Return CardNo
            End Try
        End Function

    End Class

End Namespace
