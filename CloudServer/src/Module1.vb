Module Module1

    Public DBFunction As iFunction = Nothing

End Module
