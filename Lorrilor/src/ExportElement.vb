''' <summary>
''' One element of the text export layout of the entry log (EntryLogExport/txt/Column): either a
''' literal symbol written as it is, or a field of the log row cut or padded to Digit characters.
''' </summary>
Public Class ExportElement

    Public Enum ElementType As Integer
        Symbol = 0
        Feild = 1
    End Enum

    Private _Type As ElementType = ElementType.Symbol
    Private _FeildName As String = String.Empty
    Private _Digit As Integer = 0
    Private _Value As String = String.Empty
    Private _Length As Integer = 0
    Private _Title As String = String.Empty

    Public Sub New()
    End Sub

    Public Sub New(ByVal Type As ElementType, ByVal Value As String)
        _Type = Type
        _Value = Value
    End Sub

    Public Property Type() As ElementType
        Get
            Return _Type
        End Get
        Set(ByVal value As ElementType)
            _Type = value
        End Set
    End Property

    ''' <summary>
    ''' The grid column name (or date part: Year, Month, Day, Hour, Minute, Second) of a field.
    ''' </summary>
    Public Property FeildName() As String
        Get
            Return _FeildName
        End Get
        Set(ByVal value As String)
            _FeildName = value
        End Set
    End Property

    Public Property Digit() As Integer
        Get
            Return _Digit
        End Get
        Set(ByVal value As Integer)
            _Digit = value
        End Set
    End Property

    ''' <summary>
    ''' The symbol text, or the sample value a field showed in the layout preview.
    ''' </summary>
    Public Property Value() As String
        Get
            Return _Value
        End Get
        Set(ByVal value As String)
            _Value = value
        End Set
    End Property

    Public Property Length() As Integer
        Get
            Return _Length
        End Get
        Set(ByVal value As Integer)
            _Length = value
        End Set
    End Property

    ''' <summary>
    ''' The column header a field writes in the title line.
    ''' </summary>
    Public Property Title() As String
        Get
            Return _Title
        End Get
        Set(ByVal value As String)
            _Title = value
        End Set
    End Property

End Class
