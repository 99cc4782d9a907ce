' Declares a formatter that applies a shared look to forms, grids, buttons, menus and toolbars,
' and converts DateTime values to display or SQL strings.
Imports System.Windows.Forms

Public Interface iFormatter

    Enum DisplayStyle
        WindowsDefault = 1
        Classic = 2
    End Enum

    ''' <summary>
    ''' The aliases share numeric values with the three base formats, so code comparing these values
    ''' cannot tell DateOnly, yyyy_MM_dd or Default from ShortDate, or DateTime and Standard from
    ''' FullDateTime.
    ''' </summary>
    Enum DateTimeFormatType
        ShortDate = 0
        LongDate = 1
        FullDateTime = 2
        ' Other spellings callers use for the same formats.
        DateOnly = ShortDate
        yyyy_MM_dd = ShortDate
        [Default] = ShortDate
        DateTime = FullDateTime
        Standard = FullDateTime
    End Enum

    Sub FormatForm(ByVal frm As Form)
    Sub FormatDatagridview(ByVal grv As DataGridView)
    Sub FormatButton(ByVal btn As Button)
    Sub SetCommonBackColor(ByVal ctr As Control)
    Sub SetCommonBackImage(ByVal ctr As Control)
    Sub SetMenu(ByVal control As Control)
    Sub SetToolbar(ByVal ctr As Control)

    Function DateTimeToString(ByVal DT As DateTime, ByVal DTType As DateTimeFormatType) As String
    ''' <summary>
    ''' DTType defaults to ShortDate when omitted.
    ''' </summary>
    Function DateTimeToSQLString(ByVal DT As DateTime, Optional ByVal DTType As DateTimeFormatType = DateTimeFormatType.ShortDate) As String


End Interface
