' Stand-in for Consume.Statistics of the maker's Consume module: the report screens the client
' constructs (frmMain.Menus.vb's Consume handlers, which no menu reaches), as plain forms.

Namespace Statistics

    Public Class RechargeStatistics
        Inherits Form
    End Class

    Public Class FreStatistics
        Inherits Form
    End Class

    Public Class FreStatisticsDetail
        Inherits Form
    End Class

End Namespace
