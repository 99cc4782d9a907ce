' Describes an operator role: permission values per module, plus optional limits to one department
' and to a list of terminals.
Namespace DBData
Public Class RoleEntity
    Public RoleID As Integer = 0
    Public RoleName As String = String.Empty
    Public Note As String = String.Empty

    ''' <summary>
    ''' Values are bit flags: Read is 1, write data 2, operate terminal 4, print 8 and export 16,
    ''' and each named value is Read plus those bits, e.g. 1+2+4 = 7. All is -1, which has every bit
    ''' set.
    ''' </summary>
    Public Enum AccessionType
        All = -1
        None = 0
        Read = 1
        ReadAndWriteData = 3
        ReadAndOperateTerminal = 5
        ReadAndWriteDataAndOperateTerminal = 7
        ReadAndPrint = 9
        ReadAndWriteDataAndPrint = 11
        ReadAndOperateTerminalAndPrint = 13
        ReadAndWriteDataAndOperateTerminalAndPrint = 15
        ReadAndExport = 17
        ReadAndWriteDataAndExport = 19
        ReadAndOperateTerminalAndExport = 21
        ReadAndWriteDataAndOperateTerminalAndExport = 23
        ReadAndPrintAndExport = 25
        ReadAndWriteDataAndPrintAndExport = 27
        ReadAndOperateTerminalAndPrintAndExport = 29
        ReadAndWriteDataAndOperateTerminalAndPrintAndExport = 31
    End Enum

    Public Class RoleAccession
        Public ModuleID As Integer = 0
        ''' <summary>
        ''' Kept as a plain Integer, so any AccessionType value or combination of its bits fits
        ''' here.
        ''' </summary>
        Public Accession As Integer = 0
        Public Note As String = String.Empty

    End Class

    Public AccessionList As New List(Of RoleAccession)

    Public IsDepartmentEnabled As Boolean = False
    Public DepartmentID As Integer = 0
    Public DepartmentName As String = String.Empty

    Public IsTerminalEnabled As Boolean = False
    Public TerminalList As New List(Of Integer)
End Class
End Namespace
