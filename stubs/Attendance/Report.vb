' Stand-in for Attendance.Report of the maker's Attendance module: the report screens the client
' constructs (Main.vb's Attendance handlers, which no menu reaches), as plain forms.

Namespace Report

    Public Class CreditCardStatistics
        Inherits Form
    End Class

    Public Class KqcalculateEdit
        Inherits Form
    End Class

    Public Class SessionStatistics
        Inherits Form
    End Class

    Public Class PersonalStatistics
        Inherits Form
    End Class

    Public Class ProjectStastics
        Inherits Form
    End Class

End Namespace
