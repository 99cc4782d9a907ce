' Carries one person record between the data store and its callers as plain public fields. It
' holds identity and card data, access settings (user type, bypass level, enabled flag, expiry
' window), four group slots, many profile strings and dates, and biometric payloads. Nothing here
' validates fields or links them to each other. Uniqueness of EmployeeID, CardNo or UserID is left
' to the store's IsExistPerson checks.
Imports TaldaLia.Define
Imports TaldaLia.Entity

Namespace DBData
    Public Class PersonEntity
        Public UserID As Long
        Public LastUserID As Long
        Public EmployeeID As String
        Public CardNo As String
        Public Name As String
        Public Department As String
        Public UserType As UserType
        Public BypassTimeZoneLevel As BypassTimeZoneLevel
        Public UserEnabled As Boolean
        Public CheckExpire As Boolean
        ''' <summary>
        ''' DateTime is a value type, so date fields that are never set hold DateTime.MinValue.
        ''' Photo, VeinList, FaceData, FPList and FPImagelist are reference types and stay Nothing
        ''' until assigned.
        ''' </summary>
        Public ExpireFrom As DateTime
        Public ExpireTo As DateTime
        Public PersonalPassword As String '5bytes
        Public Group01 As Integer
        Public Group02 As Integer
        Public Group03 As Integer
        Public Group04 As Integer
        '为了兼容终端界面的之前的版本而定义
        Public WorkStatus As String
        Public Sex As String
        Public LastName As String
        Public FirstName As String
        Public NickName As String
        Public EnglishName As String
        Public WorkUnit As String
        Public Position As String
        Public Title As String
        Public SkillLevel As String
        Public BirthDate As DateTime
        Public MaritalStatus As String
        Public EntryDate As DateTime
        Public DismissionDate As DateTime
        Public CredentialName As String
        Public CredentialNo As String
        Public Education As String
        Public Major As String
        Public GraduationSchool As String
        Public GraduationDate As DateTime
        Public WorkPhone As String
        Public PersonalPhone As String
        Public FamilyPhone As String
        Public WorkEmail As String
        Public PersonalEmail As String
        Public Postcode As String
        Public FamilyAddress As String
        Public OtherContacts As String
        Public SocialSecurityNo As String
        Public PoliticalStatus As String
        Public Religion As String
        Public Nation As String
        Public NativePlace As String
        Public Hobby As String
        Public Note As String

        Public PersonGroupID As Integer

        Public Photo As Byte() 'nullable
        Public VeinList As List(Of Byte()) 'nullable

        Public FaceData As String 'nullable
        Public FingerCheckSum As UShort '指纹的校验码，主要用户指纹识别器
        ''' <summary>
        ''' Each entry is one byte array. The list itself starts as Nothing, so it must be created
        ''' before anything is added.
        ''' </summary>
        Public FPList As List(Of Byte())
        Public FPImagelist As List(Of Byte()) '指纹的图片，可能主要用于指纹识别器
    End Class

End Namespace
