' Holds extra descriptive text about a person, such as position, title, education and origin, plus
' two reserved fields; every field starts as an empty string.
Namespace DBData
Public Class PersonSettingEntity
    Public Position As String = String.Empty
    Public Title As String = String.Empty
    Public SkillLevel As String = String.Empty
    Public CredentialName As String = String.Empty
    Public Education As String = String.Empty
    Public PoliticalStatus As String = String.Empty
    Public Religion As String = String.Empty
    Public Nation As String = String.Empty
    Public NativePlace As String = String.Empty
    Public Reserved01 As String = String.Empty
    Public Reserved02 As String = String.Empty
End Class
End Namespace
