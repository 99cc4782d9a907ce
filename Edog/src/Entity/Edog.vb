' Reads licensing settings from a HASP hardware key and turns them into values the application can
' use. MyHASP is obtained through CreateInstance, which checks a caller code against VendorCode.
' Each of its getters logs in with the default feature and scope, reads a fixed slice of the key's
' ReadWrite file, disposes the session, and maps the bytes to a status, a CSMode object or a
' connection count, with a fallback when the read fails. Func decodes the multi-byte counts as
' big-endian integers. HASP_Pro holds separate demo routines that log in, query key, session or
' clock data and return the results as display text.
Imports Aladdin.HASP

Namespace Entity
''' <summary>
''' limitation for client concurrent connections
''' </summary>
''' <remarks></remarks>
Public Class CSMode
    ''' <summary>
    ''' Set by Get_CSMode. It stays False when the key cannot be read or the enable byte is not 17.
    ''' </summary>
    Public IsClientEnabled As Boolean = False
    ''' <summary>
    ''' Holds 0 when client mode is off. It holds Integer.MaxValue when the key stores the byte 255.
    ''' </summary>
    Public MaxClientCount As Integer = 0
End Class
End Namespace

#Region "HASP Hardwared Key Implementation"
''' <summary>
''' Each routine builds its own Hasp object for the call, and most of them report status names and
''' key data as multi-line text rather than raising errors.
''' </summary>
Friend Class HASP_Pro
    ''' <summary>
    ''' lock key information in local Licensing Service Manager
    ''' </summary>
    ''' <remarks></remarks>
    Public Const localScope As String = _
        "<?xml version=""1.0"" encoding=""UTF-8"" ?> " + _
        "<haspscope>    <license_manager hostname =""localhost"" /> </haspscope>"
    ''' <summary>
    ''' [default]lock key information
    ''' </summary>
    ''' <remarks></remarks>
    Public Const defaultScope As String = _
        "<?xml version=""1.0"" encoding=""UTF-8"" ?> " + _
        "<haspscope/>"
    ''' <summary>
    ''' Passed to every Login and GetInfo call in this class. The empty haspscope searches with the
    ''' library's default scope, while localScope limits the search to the license manager on
    ''' localhost.
    ''' </summary>
    Private scope As String = defaultScope
    Private Const strNotConnected As String = "Connect Failed!"
    '*********************************************************************
    'Defining a Hasp object
    Private _hasp As Hasp = Nothing    'Hasp object
    '******************************************************************

    '!!!ATTENTION!!
    'To use this example you have to provide a valid HASP vendor code.
    'You can get it from www.aladdin.com

    Private Sub AddText(ByVal s As String)
    End Sub
    'Log in and log out a Hasp
    Public Function LoginLogout() As HaspStatus
        ' The login status in s is overwritten by the logout status, so the caller only sees
        ' whether Logout succeeded.
        Dim H As Hasp
        Dim s As HaspStatus
        H = New Hasp(HaspFeature.Default)
        s = H.Login(VendorCode.Code, scope)   'Put the valid Hasp vendor code here!

        'Log out
        s = H.Logout
        H.Dispose()
        Return s
    End Function
    ''' <summary>
    ''' Log out a Hasp
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function LogOut() As HaspStatus
        Dim H As Hasp
        Dim s As HaspStatus
        ' Logout acts on this newly constructed object and not on any Hasp returned by
        ' LoginDefaultDemo.
        H = New Hasp(HaspFeature.Default)

        'Log out
        s = H.Logout
        H.Dispose()
        Return s
    End Function
    Public Function GetInfoDemo() As String

        'Retrieve key's information

        'First define an XML structure
        'defining what information do we want from the XML
        'In our case we need only 'License' information

        Dim S As String
        Dim Xml As String
        Dim Res As HaspStatus
        ' The format requests the id attribute and the license element of each feature under a
        ' hasp_info root.
        Xml = _
        "<?xml version=""1.0"" encoding=""UTF-8"" ?>" + _
            "<haspformat root=""hasp_info"">" + _
            " <feature>" + _
            "  <attribute name=""id"" />" + _
            "  <element name=""license"" />" + _
            " </feature>" + _
            "</haspformat>"

        'Retrieving key info do not need login to a Key

        S = Nothing
        ' GetInfo is a shared call that needs no login. S is filled with the XML result only when
        ' the status is StatusOk.
        Res = Hasp.GetInfo(scope, Xml, VendorCode.Code, S)
        If HaspStatus.StatusOk = Res Then
            ' Each LF becomes CRLF plus ten spaces, so the lines of the XML are indented beneath
            ' the heading.
            Return "Key Information:" + S.Replace(vbLf, vbCrLf & "          ")
        End If

        ' Any non-OK status gives an empty string, so callers cannot tell a failure from an empty
        ' answer.
        Return String.Empty
    End Function

    ''' <summary>
    ''' Returns a logged-in Hasp, or Nothing when login fails. The status in S is not inspected;
    ''' IsLoggedIn alone decides. The caller owns the returned object and must dispose it.
    ''' </summary>
    Public Function LoginDefaultDemo() As Hasp
        Dim H As Hasp = New Hasp(HaspFeature.Default)
        Dim S As HaspStatus
        S = H.Login(VendorCode.Code, scope)

        If Not H.IsLoggedIn Then Return Nothing


        Return H
    End Function
    Public Function SessionInfoDemo() As String
        Dim H As Hasp = LoginDefaultDemo()
        If IsNothing(H) Then Return "Connect failure"

        Dim S As String = String.Empty
        Dim Res As HaspStatus
        Dim Info As String

        'Retrieving Key Information
        Info = Nothing
        ' The three queries reuse Info. Each Replace runs only after its own StatusOk, so text
        ' from an earlier query is never appended by mistake.
        Res = H.GetSessionInfo(Hasp.KeyInfo, Info)
        If HaspStatus.StatusOk = Res Then
            S += "Key Information:" & vbCrLf & Info.Replace(vbLf, vbCrLf & "          ")
        End If

        S += vbCrLf & "Retrieving Session Information========================"
        Res = H.GetSessionInfo(Hasp.SessionInfo, Info)
        ' Casting to Enum makes ToString print the status name, for example StatusOk, instead of
        ' its number.
        S += vbCrLf & CType(Res, [Enum]).ToString & vbCrLf
        If HaspStatus.StatusOk = Res Then
            S += "Session Information:" + Info.Replace(vbLf, vbCrLf & "          ")
        End If


        'Retrieving Update Information
        S += vbCrLf & "Retrieving Update Information==============="

        Res = H.GetSessionInfo(Hasp.UpdateInfo, Info)
        S += vbCrLf & CType(Res, [Enum]).ToString & vbCrLf
        If HaspStatus.StatusOk = Res Then
            S += "Update Information:" + Info.Replace(vbLf, vbCrLf & "          ")
        End If
        H.Dispose()
        Return S
    End Function

    ''' <summary>
    ''' Produces a report containing the file size, the read status and a hex dump of the whole
    ''' file.
    ''' </summary>
    Public Function ReadWriteDemo(ByVal fileId As HaspFileId) As String
        Dim H As Hasp
        Dim HF As HaspFile
        Dim B() As Byte
        Dim Res As HaspStatus

        H = LoginDefaultDemo()
        If IsNothing(H) Then Return "Connect failure"

        Dim S As String = String.Empty
        HF = H.GetFile(fileId)
        ' GetFile succeeded on the session, but the file handle itself must also report IsLoggedIn
        ' before FileSize can be used.
        If Not HF.IsLoggedIn Then Return "Connect Failure"

        'Retrieve HASP file size
        Dim intTmp As Integer = 0
        Res = HF.FileSize(intTmp)
        S += CType(Res, [Enum]).ToString & vbCrLf
        If Res <> HaspStatus.StatusOk Then Return CType(Res, [Enum]).ToString

        S += "Size:" + intTmp.ToString & " Bytes" + vbCrLf

        'Allocate buffer and read whole key file from Hasp
        ReDim B(intTmp - 1)
        ' The buffer holds exactly intTmp bytes. With a size of 0 the array is empty and Read is
        ' asked for zero bytes.
        Res = HF.Read(B, 0, B.Length)
        S += CType(Res, [Enum]).ToString & vbCrLf
        If Res <> HaspStatus.StatusOk Then Return CType(Res, [Enum]).ToString

        S += GetStringFromBytes(B) & vbCrLf

        S += "Write to..."
        Return S
    End Function

    Public Function WriteBytes(ByVal startIndex As Integer, ByVal B() As Byte, ByVal fileId As HaspFileId, ByRef Message As String) As Boolean
        Dim H As Hasp
        Dim HF As HaspFile
        Dim data() As Byte
        Dim Res As HaspStatus

        ' On login failure the caller gets False and strNotConnected in Message, not the status
        ' name.
        H = LoginDefaultDemo()
        If IsNothing(H) Then
            Message = strNotConnected
            Return False
        End If


        Dim S As String = String.Empty
        HF = H.GetFile(fileId)
        If Not HF.IsLoggedIn Then
            Message = strNotConnected
            Return False
        End If


        'Retrieve HASP file size
        Dim intTmp As Integer = 0
        Res = HF.FileSize(intTmp)
        S += CType(Res, [Enum]).ToString & vbCrLf
        If Res <> HaspStatus.StatusOk Then Return CBool(CType(Res, [Enum]).ToString)

        S += "Size:" + intTmp.ToString & " Bytes" + vbCrLf

        'Allocate buffer and read whole key file from Hasp
        ReDim data(intTmp - 1)
        Res = HF.Read(data, 0, data.Length)
        S += CType(Res, [Enum]).ToString & vbCrLf
        If Res <> HaspStatus.StatusOk Then Return CBool(CType(Res, [Enum]).ToString)

        S += GetStringFromBytes(data) & vbCrLf

        S += "Write to..."

        Return CBool(S)
    End Function


    ''' <summary>
    ''' tm is seeded with the local time. GetRtc replaces it only on success, and the time is
    ''' printed only when the status is StatusOk.
    ''' </summary>
    Public Function GetDateTime() As String
        Dim H As Hasp

        H = LoginDefaultDemo()
        If IsNothing(H) Then Return "Connect failure"

        Dim S As String
        Dim Res As HaspStatus

        S = String.Empty
        Dim tm As DateTime = DateTime.Now
        Res = H.GetRtc(tm)
        S += CType(Res, [Enum]).ToString & vbCrLf
        If Res = HaspStatus.StatusOk Then
            S += "Real Time Clock is " + tm.ToString
        End If

        H.Dispose()
        Return S
    End Function
    ''' <summary>
    ''' Hex does not pad its output: byte 10 becomes "A " and 255 becomes "FF ", so the dump is not
    ''' fixed width.
    ''' </summary>
    Private Function GetStringFromBytes(ByVal B() As Byte) As String
        Dim S As String = String.Empty
        Dim I As Integer
        For I = 0 To B.Length - 1
            S += Hex(B(I)) + " "
        Next
        Return S
    End Function
End Class
#End Region

#Region "Hardware Key Application"
''' <summary>
''' The private constructor makes CreateInstance the only way to get an instance. Every read below
''' opens and closes its own key session.
''' </summary>
Public Class MyHASP
    Private Const localScope As String = _
        "<?xml version=""1.0"" encoding=""UTF-8"" ?> " + _
        "<haspscope>    <license_manager hostname =""localhost"" /> </haspscope>"
    Private Const defaultScope As String = _
        "<?xml version=""1.0"" encoding=""UTF-8"" ?> " + _
        "<haspscope/>"
    Private scope As String = defaultScope
    Private Const strNotConnected As String = "Connect Failed!"
    ''' <summary>
    ''' A prefix that CreateInstance puts in front of the caller's code before comparing the result
    ''' with the vendor code.
    ''' </summary>
    Private Shared _code As String = "YOUR_HASP_VENDOR_CODE_PREFIX"

    Private Sub New()
    End Sub

#Region "Storage Structure"
    ' Byte array
    '|a|b|...

    'a online(16)/not-online(0)
    'b IsEnabled(17)/IsNotEnabled(0)
    '|c|d|

    'c IsValid
    'd MaxClientCount
    '|e|f|g|h|

    'e|f|g|h terminal concurrent connection count(max:2147483647)
    '|i|j|k|l|

    'j phone concurrent connection count

    '|m|n|o|p|
    'n ALSAZO(Dortavo45) server concurrent connection count  
#End Region

#Region "Implementation Key Protect Functions"
    ''' <summary>
    ''' Throws unless _code followed by the given code equals the vendor code exactly. For example,
    ''' passing the remainder of the vendor code after the prefix succeeds.
    ''' </summary>
    Public Shared Function CreateInstance(ByVal code As String) As MyHASP
        If Not VendorCode.IsMatch(_code + code) Then
            Throw New Exception("Key Not Match!")
        End If
        Return New MyHASP
    End Function
    ''' <summary>
    ''' Existence is judged by a successful default login only; no file is read. On failure Message
    ''' receives the login status name.
    ''' </summary>
    Public Function IsUsbKeyExits(ByRef Message As String) As Boolean
        Dim H As Hasp = Me.LoginDefault(Message)
        If Not IsNothing(H) Then
            Return True
        End If

        Return False
    End Function

    Public Enum KeyStatus
        OnLine
        NotFound
    End Enum
    Public Function GetUsbKeyStatus() As KeyStatus
        Dim b() As Byte
        Dim msg As String = String.Empty
        ' Byte 0 of the ReadWrite file holds the online flag. Only the value 16 counts as online;
        ' a read failure or any other value gives NotFound.
        If Not Me.ReadBytes(0, 1, HaspFileId.ReadWrite, b, msg) Then Return KeyStatus.NotFound
        If b(0) = 16 Then Return KeyStatus.OnLine

        Return KeyStatus.NotFound
    End Function
    Public Enum EnabledStatus
        Enabled
        Disabled
    End Enum
    Public Function GetZoneManagementStatus() As EnabledStatus
        Dim b() As Byte
        Dim msg As String = String.Empty
        ' Byte 1 holds the enable flag. Only the value 17 enables it, and read failure falls back
        ' to Disabled.
        If Not Me.ReadBytes(1, 1, HaspFileId.ReadWrite, b, msg) Then Return EnabledStatus.Disabled
        If b(0) = 17 Then Return EnabledStatus.Enabled

        Return EnabledStatus.Disabled
    End Function

    Public Function Get_CSMode() As Entity.CSMode
        Dim b() As Byte
        Dim m As New Entity.CSMode
        Dim msg As String = String.Empty


        ' Bytes 2 and 3 are read. For example, {17, 5} gives enabled with 5 clients, {17, 255}
        ' gives enabled with Integer.MaxValue, and {0, 5} gives disabled with 0.
        If Not Me.ReadBytes(2, 2, HaspFileId.ReadWrite, b, msg) Then
            m.MaxClientCount = 0
            m.IsClientEnabled = False
            Return m
        End If

        If b(0) = 17 Then
            m.IsClientEnabled = True
            m.MaxClientCount = b(1)
            If m.MaxClientCount = 255 Then m.MaxClientCount = Integer.MaxValue
            Return m
        Else
            m.IsClientEnabled = False
            m.MaxClientCount = 0
        End If

        Return m
    End Function

    ''' <summary>
    ''' Bytes 4 to 7 are read as a big-endian count; {0, 0, 1, 0} gives 256. A read failure returns
    ''' 0.
    ''' </summary>
    Public Function Get_TerminalConnection() As Integer
        Dim b() As Byte
        Dim msg As String = String.Empty
        If Not Me.ReadBytes(4, 4, HaspFileId.ReadWrite, b, msg) Then Return 0
        Dim t As Integer = Func.GetInt32FromBytes(b, 0, b.Length)
        Return t
    End Function
    ''' <summary>
    ''' Bytes 8 to 11 are read. A read failure, or a stored value of zero or less, yields 1.
    ''' </summary>
    Public Function Get_PhoneConnection() As Integer
        Dim b() As Byte
        Dim msg As String = String.Empty
        If Not Me.ReadBytes(8, 4, HaspFileId.ReadWrite, b, msg) Then Return 1
        Dim t As Integer = Func.GetInt32FromBytes(b, 0, b.Length)
        If t <= 0 Then t = 1 ' default 1
        Return t
    End Function
    ''' <summary>
    ''' Bytes 12 to 15 are read. A read failure, or a stored value of zero or less, yields 100.
    ''' </summary>
    Public Function Get_DortavoDSerialConnection() As Integer
        Dim b() As Byte
        Dim msg As String = String.Empty
        If Not Me.ReadBytes(12, 4, HaspFileId.ReadWrite, b, msg) Then Return 100
        Dim t As Integer = Func.GetInt32FromBytes(b, 0, b.Length)
        If t <= 0 Then t = 100 ' default 100
        Return t
    End Function
#End Region

    ''' <summary>
    ''' Logs in to the default feature with the class scope. On failure Message receives the status
    ''' name and Nothing is returned. On success the caller must dispose the returned Hasp.
    ''' </summary>
    Private Function LoginDefault(ByRef Message As String) As Hasp
        Dim H As Hasp = New Hasp(HaspFeature.Default)
        Dim res As HaspStatus
        res = H.Login(VendorCode.Code, scope)

        If Not H.IsLoggedIn Then
            Message = res.ToString
            Return Nothing
        End If
        Return H
    End Function

    ''' <summary>
    ''' Returns True only when Write reports StatusOk. Otherwise Message carries strNotConnected or
    ''' the status name. Both handles are disposed on every path past login.
    ''' </summary>
    Private Function WriteBytes(ByVal startIndex As Integer, ByVal B() As Byte, ByVal fileId As HaspFileId, ByRef Message As String) As Boolean
        Dim H As Hasp = Me.LoginDefault(Message)
        If IsNothing(H) Then Return False

        Dim HF As HaspFile = H.GetFile(fileId)
        If Not HF.IsLoggedIn Then
            Message = strNotConnected
            H.Dispose()
            Return False
        End If
        ' The position must be set before Write, so the bytes land at startIndex instead of offset
        ' 0.
        HF.FilePos = startIndex
        Dim res As HaspStatus = HF.Write(B, 0, B.Length)
        HF.Dispose()
        H.Dispose()

        If res = HaspStatus.StatusOk Then Return True
        Message = res.ToString
        Return False
    End Function
    Private Function ReadBytes(ByVal startIndex As Integer, ByVal Length As Integer, ByVal fileId As HaspFileId, ByRef B() As Byte, ByRef Message As String) As Boolean
        Dim H As Hasp = Me.LoginDefault(Message)
        If IsNothing(H) Then Return False

        Dim HF As HaspFile = H.GetFile(fileId)
        If Not HF.IsLoggedIn Then
            Message = strNotConnected
            H.Dispose()
            Return False
        End If
        ' Positioning first makes Read start at startIndex. Length bytes are requested, and the
        ' array is replaced so its size always equals Length.
        HF.FilePos = startIndex
        ReDim B(Length - 1)
        Dim res As HaspStatus = HF.Read(B, 0, B.Length)
        Dim bln As Boolean = False
        If res = HaspStatus.StatusOk Then
            bln = True
        Else
            Message = res.ToString
            bln = False
        End If

        ' Both handles are released whether or not the read succeeded, so each getter leaves no
        ' open session.
        HF.Dispose()
        H.Dispose()

        Return bln
    End Function
End Class
#End Region

Friend Class Func
    ''' <summary>
    ''' Copies Length bytes, right-aligned, into a buffer of at least four bytes, then reads them as
    ''' a big-endian integer. For example, srcB {1, 2} with Length 2 gives {0, 0, 1, 2}, which is
    ''' 258.
    ''' </summary>
    Public Shared Function GetInt32FromBytes(ByVal srcB As Byte(), ByVal startIndex As Integer, ByVal Length As Integer) As Integer
        Dim b() As Byte
        ReDim b(Length - 1)
        ' Fewer than four source bytes are padded with leading zeros, which keeps the value
        ' unchanged and gives ToInt32 the four bytes it needs.
        If Length < 4 Then ReDim b(3) '补齐4字节的要求
        ' The offset b.Length - Length shifts each source byte to the end of the buffer. With
        ' Length 4 the shift is 0 and the bytes are copied in place.
        For biOffest As Integer = b.Length - Length To b.Length - 1
            b(biOffest) = srcB(startIndex + biOffest - (b.Length - Length))
        Next

        ' Reversing on little-endian machines makes the stored bytes read as big-endian whatever
        ' the platform's byte order.
        If BitConverter.IsLittleEndian Then Array.Reverse(b)
        Return BitConverter.ToInt32(b, 0)
    End Function
End Class

Friend Class VendorCode
    'Put the valid HASP vendor code here
    Private Const vendorCodeString As String = "YOUR_HASP_VENDOR_CODE"
    ''' <summary>
    ''' Used by every Login and GetInfo call above, so it must match the key's vendor.
    ''' </summary>
    Public Shared ReadOnly Property Code() As String
        Get
            Return vendorCodeString
        End Get
    End Property

    ''' <summary>
    ''' A plain string equality test; CreateInstance uses it to check the combined prefix and caller
    ''' code.
    ''' </summary>
    Public Shared Function IsMatch(ByVal code As String) As Boolean
        If code = vendorCodeString Then Return True
        Return False
    End Function
End Class
