Namespace Format

    ''' <summary>
    ''' The shared look of the screens (Option/DisplayStyle: 1 Windows default, 2 classic) and the
    ''' date texts used in displays and SQL filters.
    ''' </summary>
    Public Class LorrilorFormator
        Implements iFormatter

        Private Shared ReadOnly _Formator As New LorrilorFormator

        Public Shared ReadOnly Property Formator As iFormatter
            Get
                Return _Formator
            End Get
        End Property

        Public Shared Function GetDisplayStyle() As iFormatter.DisplayStyle
            If Func.GetNodeValue("Option/DisplayStyle") = "1" Then Return iFormatter.DisplayStyle.WindowsDefault
            Return iFormatter.DisplayStyle.Classic
        End Function

        Private Shared ReadOnly ClassicBackColor As Color = Color.FromArgb(233, 240, 248)

        Public Sub FormatForm(ByVal frm As Form) Implements iFormatter.FormatForm
            SetCommonBackColor(frm)
        End Sub

        Public Sub FormatDatagridview(ByVal grv As DataGridView) Implements iFormatter.FormatDatagridview
            grv.BackgroundColor = Color.White
            If GetDisplayStyle() = iFormatter.DisplayStyle.Classic Then
                grv.AlternatingRowsDefaultCellStyle.BackColor = ClassicBackColor
            End If
        End Sub

        Public Sub FormatButton(ByVal btn As Button) Implements iFormatter.FormatButton
            If GetDisplayStyle() = iFormatter.DisplayStyle.Classic Then
                btn.UseVisualStyleBackColor = True
            End If
        End Sub

        Public Sub SetCommonBackColor(ByVal ctr As Control) Implements iFormatter.SetCommonBackColor
            If GetDisplayStyle() = iFormatter.DisplayStyle.Classic Then
                ctr.BackColor = ClassicBackColor
            Else
                ctr.BackColor = SystemColors.Control
            End If
        End Sub

        Public Sub SetCommonBackImage(ByVal ctr As Control) Implements iFormatter.SetCommonBackImage
            SetCommonBackColor(ctr)
        End Sub

        Public Sub SetMenu(ByVal control As Control) Implements iFormatter.SetMenu
            SetCommonBackColor(control)
        End Sub

        Public Sub SetToolbar(ByVal ctr As Control) Implements iFormatter.SetToolbar
            SetCommonBackColor(ctr)
        End Sub

        ''' <summary>
        ''' ShortDate "yyyy-MM-dd", LongDate "yyyy-MM-dd HH:mm", FullDateTime "yyyy-MM-dd HH:mm:ss".
        ''' </summary>
        Public Function DateTimeToString(ByVal DT As DateTime, ByVal DTType As iFormatter.DateTimeFormatType) As String Implements iFormatter.DateTimeToString
            Select Case DTType
                Case iFormatter.DateTimeFormatType.LongDate
                    Return DT.ToString("yyyy-MM-dd HH:mm", Globalization.CultureInfo.InvariantCulture)
                Case iFormatter.DateTimeFormatType.FullDateTime
                    Return DT.ToString("yyyy-MM-dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture)
                Case Else
                    Return DT.ToString("yyyy-MM-dd", Globalization.CultureInfo.InvariantCulture)
            End Select
        End Function

        Public Function DateTimeToSQLString(ByVal DT As DateTime, Optional ByVal DTType As iFormatter.DateTimeFormatType = iFormatter.DateTimeFormatType.ShortDate) As String Implements iFormatter.DateTimeToSQLString
            Return DateTimeToString(DT, DTType)
        End Function

    End Class

End Namespace
