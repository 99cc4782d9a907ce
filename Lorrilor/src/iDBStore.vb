' Declares part of the data-store contract: action and user-ID status codes, plus setup,
' maintenance and storage-usage calls; other partial declarations extend it.
Partial Public Interface iDBStore
    Enum AutoRegisterUserAction
        Add = 1
        Delete = 2
        Modify = 3
        DeleteOnTerminal
    End Enum
    Enum UserIDStatusType
        NerverUsed = 0
        IsUsing = 1
        StopUsed = 2
        Any = 100
    End Enum
    Sub ini()
    Sub UpdateUserTable()
    Sub ClearTimesetTimezoneDoorGroup()
    Sub RefreshCapturedImageRootPath()
    Function [Get_DatabaseSpaceUsed]() As String
End Interface
