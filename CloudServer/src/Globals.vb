Module Globals

    Public DBFunction As iFunction = Nothing

End Module
