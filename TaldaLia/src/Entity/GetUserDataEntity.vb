' Carries one user's record fields, from card and groups through fingerprint, face and vein data.
' Every field starts with a default, so a partly filled reply still yields a usable object.
Imports System.Collections.Generic
Namespace Entity
Public Class GetUserDataEntity
    Inherits TaldaLia.IEntity

    Public UserID As UInteger = 0
    Public CardNo As String = String.Empty
    Public UserName As String = String.Empty
    Public CheckExpire As Boolean = False

    ''' <summary>
    ''' Both bounds default to the moment of construction; they matter only when CheckExpire is
    ''' True.
    ''' </summary>
    Public ExpireFrom As DateTime = Now
    Public ExpireTo As DateTime = Now

    Public Status As Boolean = False

    Public UserType As Define.UserType = Define.UserType.NormalUser

    Public Group01 As Integer = 0
    Public Group02 As Integer = 0
    Public Group03 As Integer = 0
    Public Group04 As Integer = 0

    Public BypassTimeZoneLevel As Define.BypassTimeZoneLevel = Define.BypassTimeZoneLevel.Level1
    Public PersonalPassword As String = String.Empty

    Public FingerSize As Integer = 0
    Public FingerAmount As Integer = 0
    ''' <summary>
    ''' The constructor replaces this Nothing with a list, so FPList is never Nothing after New.
    ''' </summary>
    Public FPList As List(Of Byte()) = Nothing
    Public FingerCheckSum As Integer = 0
    Public EmployeeID As String = String.Empty

    Public FaceDataString As String = String.Empty
    Public DeviceType As Define.TypeOfDevice = Define.TypeOfDevice.Undefined

    Public FaceBuffer As Byte() = Nothing

    Public VeinList As List(Of Byte()) = Nothing

    ''' <summary>
    ''' Pre-fills ten Nothing slots, so templates can be assigned by index 0 to 9 directly.
    ''' FPList.Count is therefore 10 even when no fingerprint is present.
    ''' </summary>
    Public Sub New()
        FPList = New List(Of Byte())
        For i As Integer = 1 To 10
            FPList.Add(Nothing)
        Next
    End Sub


    ''' <summary>
    ''' Shows only UserID, CardNo and UserName; the other fields stay out of the text.
    ''' </summary>
    Public Overrides ReadOnly Property ToMyString() As String
        Get
            Return "UserID:" & UserID.ToString() & ",CardNo:" & CardNo & ",UserName:" & UserName
        End Get
    End Property

End Class
End Namespace
