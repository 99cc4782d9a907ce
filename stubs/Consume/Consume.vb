' Stand-in for the maker's Consume module: the screens the client constructs in the Consume
' namespace (frmMain.Menus.vb's Consume handlers, which no menu reaches), as plain forms.

Public Class MachineList
    Inherits Form
End Class

Public Class FrequencyEdit
    Inherits Form
End Class

Public Class RechargeEdit
    Inherits Form
End Class

Public Class RechargeReversal
    Inherits Form
End Class

Public Class LogoutEdit
    Inherits Form
End Class

Public Class NameList
    Inherits Form
End Class

Public Class FreSynchroDataEdit
    Inherits Form
End Class

Public Class RechargeStatisticsDetail
    Inherits Form
End Class
