' Stand-in for Attendance.Basic of the maker's Attendance module: the settings screens the client
' constructs (Main.vb's Attendance handlers, which no menu reaches), as plain forms.

Namespace Basic

    Public Class MeetingList
        Inherits Form
    End Class

    Public Class MachineList
        Inherits Form
    End Class

    Public Class GroupList
        Inherits Form
    End Class

    Public Class GroupPersonList
        Inherits Form
    End Class

    Public Class MeetingGroupList
        Inherits Form
    End Class

End Namespace
