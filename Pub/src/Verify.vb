Imports System.Text.RegularExpressions

''' <summary>
''' Input checks for the forms. A check on a control shows a message and focuses the control when
''' it fails; a check on a plain value only answers.
''' </summary>
Public Class Verify

    Private Shared Function Fail(ByVal ctr As Control, ByVal Key As String, Optional ByVal Suffix As String = "") As Boolean
        PubDefine.MyMessageBox.Show(Lang.GetString(Key) & Suffix)
        If ctr IsNot Nothing Then
            ctr.Focus()
            If TypeOf ctr Is TextBoxBase Then CType(ctr, TextBoxBase).SelectAll()
        End If
        Return False
    End Function

    ''' <summary>
    ''' Digits only, with an optional leading minus sign.
    ''' </summary>
    Private Shared Function IsPureNumber(ByVal Value As String) As Boolean
        Return Regex.IsMatch(Value, "^-?[0-9]+$")
    End Function

    Private Shared Function IsInRange(ByVal Value As Decimal, ByVal Min As Decimal, ByVal Max As Decimal) As Boolean
        Return Value >= Min AndAlso Value <= Max
    End Function

    Private Shared Function IsInRange(ByVal Value As String, ByVal Min As Decimal, ByVal Max As Decimal) As Boolean
        Dim d As Decimal
        Return Decimal.TryParse(Value, Globalization.NumberStyles.Float, Globalization.CultureInfo.CurrentCulture, d) AndAlso IsInRange(d, Min, Max)
    End Function

    Private Shared Function RangeText(ByVal Min As Decimal, ByVal Max As Decimal) As String
        Return " (" & Min.ToString & "~" & Max.ToString & ")"
    End Function

    Public Shared Function IsRowsSelected(ByVal dgv As DataGridView) As Boolean
        If dgv.SelectedRows.Count > 0 Then Return True
        Return Fail(dgv, "Message_NoRecordSelected")
    End Function

    Public Shared Function IsNotEmptyInTextBox(ByVal ctr As Control) As Boolean
        If ctr.Text.Trim <> String.Empty Then Return True
        Return Fail(ctr, "Message_Verify_CanNotEmpty")
    End Function

    Public Shared Function IsEmailAddress(ByVal ctr As Control) As Boolean
        If Regex.IsMatch(ctr.Text.Trim, "^[^@\s;,]+@[^@\s;,]+\.[^@\s;,]+$") Then Return True
        Return Fail(ctr, "Message_Verify_NotEmailAddress")
    End Function

    Public Shared Function IsPureNumberOrEmptyInTextBox(ByVal ctr As Control) As Boolean
        Dim Value As String = ctr.Text.Trim
        If Value = String.Empty OrElse IsPureNumber(Value) Then Return True
        Return Fail(ctr, "Message_Verify_NotNumber")
    End Function

    Public Shared Function IsPureNumberAndNotEmptyInTextBox(ByVal ctr As Control) As Boolean
        If Not IsNotEmptyInTextBox(ctr) Then Return False
        If IsPureNumber(ctr.Text.Trim) Then Return True
        Return Fail(ctr, "Message_Verify_NotNumber")
    End Function

    Public Shared Function IsPureNumberInRangeInTextBoxAndNotEmpty(ByVal ctr As Control, ByVal Min As Decimal, ByVal Max As Decimal) As Boolean
        If Not IsPureNumberAndNotEmptyInTextBox(ctr) Then Return False
        If IsInRange(ctr.Text.Trim, Min, Max) Then Return True
        Return Fail(ctr, "Message_Number_OutOfRange", RangeText(Min, Max))
    End Function

    Public Shared Function IsPureNumberInRangeInTextBoxOrEmpty(ByVal ctr As Control, ByVal Min As Decimal, ByVal Max As Decimal) As Boolean
        If ctr.Text.Trim = String.Empty Then Return True
        Return IsPureNumberInRangeInTextBoxAndNotEmpty(ctr, Min, Max)
    End Function

    Public Shared Function IsHexPureNumberInRangeInTextBoxOrEmpty(ByVal ctr As Control, ByVal Min As Decimal, ByVal Max As Decimal) As Boolean
        Dim Value As String = ctr.Text.Trim
        If Value = String.Empty Then Return True
        If Not Regex.IsMatch(Value, "^[0-9A-Fa-f]{1,16}$") Then Return Fail(ctr, "Message_Verify_NotHexNumber")
        If IsInRange(CDec(Convert.ToUInt64(Value, 16)), Min, Max) Then Return True
        Return Fail(ctr, "Message_Number_OutOfRange", RangeText(Min, Max))
    End Function

    Public Shared Function IsNumericInRangeInTextBoxAndNotEmpty(ByVal ctr As Control, ByVal Min As Decimal, ByVal Max As Decimal) As Boolean
        If Not IsNotEmptyInTextBox(ctr) Then Return False
        If Not IsNumeric(ctr.Text.Trim) Then Return Fail(ctr, "Message_Verify_NotNumber")
        If IsInRange(ctr.Text.Trim, Min, Max) Then Return True
        Return Fail(ctr, "Message_Number_OutOfRange", RangeText(Min, Max))
    End Function

    Public Shared Function IsPureNumberInRangeAndNotEmpty(ByVal ctr As Control, ByVal Min As Decimal, ByVal Max As Decimal) As Boolean
        Return IsPureNumberInRangeInTextBoxAndNotEmpty(ctr, Min, Max)
    End Function

    Public Shared Function IsPureNumberInRangeAndNotEmpty(ByVal Value As String, ByVal Min As Decimal, ByVal Max As Decimal) As Boolean
        If Value Is Nothing Then Return False
        Value = Value.Trim
        Return IsPureNumber(Value) AndAlso IsInRange(Value, Min, Max)
    End Function

    Public Shared Function IsNumericInRangeAndNotEmpty(ByVal Value As String, ByVal Min As Decimal, ByVal Max As Decimal) As Boolean
        If Value Is Nothing Then Return False
        Value = Value.Trim
        Return Value <> String.Empty AndAlso IsNumeric(Value) AndAlso IsInRange(Value, Min, Max)
    End Function

    Public Shared Function IsDatetime(ByVal Value As String) As Boolean
        Return Value IsNot Nothing AndAlso IsDate(Value.Trim)
    End Function

    Public Shared Function IsDatetimeInTextBoxOrEmpty(ByVal ctr As Control) As Boolean
        Dim Value As String = ctr.Text.Trim
        If Value = String.Empty OrElse IsDate(Value) Then Return True
        Return Fail(ctr, "Message_Verify_NotDatetime")
    End Function

End Class
