' Builds the outgoing byte frames for the server's protocol commands. GetOne and GetOneByList
' choose a private builder by command type and cast the supplied entity, or each list item, to the
' type that builder expects. Each builder fills an XML document from Func.GetDefaultXMLDocument
' under its "lists" root and converts it to bytes with Func.GenerateBytesByXML. It then writes the
' command and result into that array, with the checksum written last. GetReturnByte_Error and
' GetReturnByte_Success instead build a fixed 13-byte frame with no XML body. The class holds no
' fields, so each frame depends only on the arguments of its call.
Imports System.Xml

Public Class GetBuffer
    ''' <summary>
    ''' Dispatches a single-entity reply by command type. The entity must be of the class the chosen
    ''' builder expects, because CType to a mismatched class throws InvalidCastException. A Nothing
    ''' entity passes the cast but fails once the builder reads its members. Commands not listed
    ''' here return Nothing, so callers must check for it before sending.
    ''' </summary>
    Public Shared Function GetOne(ByVal En As iEntity, ByVal cmd As Dfn.CommandType, ByVal Result As Integer) As Byte()
        Dim buff As Byte() = Nothing
        Select Case cmd
            Case Dfn.CommandType.Login
                ' Login is the only case that forwards Result. A nonzero value makes Get_0x01
                ' return the fixed error frame instead of an XML body.
                buff = Get_0x01(CType(En, Entity.ServerSetting), Result)
            Case Dfn.CommandType.RealtimeLogTransaction
                buff = Get_0x20(CType(En, Entity.TerminalLog))
            Case Dfn.CommandType.TerminalConnected
                buff = Get_0x22(CType(En, Entity.Terminal))
            Case Dfn.CommandType.TerminalDisconnected
                buff = Get_0x23(CType(En, Entity.Terminal))
            Case Dfn.CommandType.DoorStatusChanged
                buff = Get_0x24(CType(En, Entity.Door))
            Case Dfn.CommandType.QueryEntryLog
                Return Get_0x60(CType(En, Entity.QueryTerminalLog))
            Case Dfn.CommandType.QueryUserFirstInLastOutLog
                Return Get_0x61(CType(En, Entity.QueryTerminalLog))
            Case Else
                Return Nothing
        End Select

        Return buff
    End Function

    ''' <summary>
    ''' List counterpart of GetOne. Every item must be a Terminal for GetTerminalList or a Door for
    ''' GetDoorList, or the per-item cast in the builder throws. An empty list still yields a frame
    ''' whose lists root has no child elements. Any other command returns Nothing.
    ''' </summary>
    Public Shared Function GetOneByList(ByVal Lst As List(Of iEntity), ByVal cmd As Dfn.CommandType, ByVal Result As Integer) As Byte()
        Select Case cmd
            Case Dfn.CommandType.GetTerminalList
                Return Get_0x40(Lst)
            Case Dfn.CommandType.GetDoorList
                Return Get_0x41(Lst)
            Case Else
                Return Nothing
        End Select
    End Function

    ''' <summary>
    ''' 取得 Tag 0x05 0x07 的值，會自動計算 CheckSum，沒計算 TCPIP Prefix，請另外設
    ''' </summary>
    ''' <param name="cmd">Command, 1 byte 轉成 ubyte</param>
    ''' <returns>Tag 0x05 0x07 的值</returns>
    ''' <remarks>Length 會自己計算填入，所以要換值之後才能檢查 CheckSum，
    ''' 為避免值改掉但 CheckSum 忘了重算，此模組連 ETX 都幫您填好</remarks>
    Public Shared Function GetReturnByte_Error(ByVal cmd As Dfn.CommandType, ByVal Result As Integer) As Byte()
        ' VB sizes arrays by upper bound, so rData(12) is a 13-byte array with all bytes starting
        ' at zero. Its last index, 12, receives the trailing byte at the end of the method.
        Dim rData(12) As Byte
        rData(0) = &H5	        '定義 1 byte，不等看是否可以，直接先寫起來
        rData(1) = &H7	        '檢查身份認證，命令碼 1 byte

        ' Passes the whole frame length, 13, as a 32-bit value to be placed starting at offset 2,
        ' so the length field always describes this fixed-size frame.
        Func.SetUInt32IntoBytes(rData, 2, CType(rData.Length, UInt32))
        Func.SetCommand(rData, cmd)
        Func.SetFlag(rData)
        ' Result is written before SetCheckSum so the checksum is computed over it. Calling
        ' SetCheckSum earlier would leave a checksum that no longer matches the bytes sent.
        Func.SetResult(rData, Result)
        Func.SetCheckSum(rData)

        'ETX
        rData(rData.Length - 1) = &H2
        Return rData
    End Function

    ''' <summary>
    ''' Builds the same 13-byte frame as GetReturnByte_Error, minus the SetResult call. The result
    ''' position therefore keeps whatever the other setters left in it, which is zero for a fresh
    ''' array unless one of them wrote there.
    ''' </summary>
    Public Shared Function GetReturnByte_Success(ByVal cmd As Dfn.CommandType) As Byte()
        Dim rData(12) As Byte
        rData(0) = &H5	        '定義 1 byte，不等看是否可以，直接先寫起來
        rData(1) = &H7	        '檢查身份認證，命令碼 1 byte

        Func.SetUInt32IntoBytes(rData, 2, CType(rData.Length, UInt32))
        Func.SetCommand(rData, cmd)
        Func.SetFlag(rData)
        Func.SetCheckSum(rData)

        'ETX
        rData(rData.Length - 1) = &H2
        Return rData
    End Function

#Region "Terminal to Server"

    ''' <summary>
    ''' 0x01 Connection with Server, 0x02 Connection with Terminal
    ''' </summary>
    ''' <remarks></remarks>
    Private Shared Function Get_0x01(ByVal En As Entity.ServerSetting, ByVal result As Integer) As Byte()
        ' Any nonzero result short-circuits to the error frame, so the keepalive body is built
        ' only when result is 0.
        If result <> 0 Then
            Return GetReturnByte_Error(Dfn.CommandType.Login, result)
        End If

        Dim Doc As XmlDocument = Func.GetDefaultXMLDocument

        ' GetDefaultXMLDocument must already contain a top-level "lists" element. Otherwise
        ' SelectSingleNode returns Nothing and the first AppendChild throws
        ' NullReferenceException. Every builder in this class relies on the same root.
        Dim xeRoot As XmlElement = CType(Doc.SelectSingleNode("lists"), XmlElement)

        '<lists>
        ' <keepalive_interval>60</keepalive_interval>
        '<lists>
        Dim xe As XmlElement = Doc.CreateElement("keepalive_interval")
        xe.InnerText = CStr(En.KeepAliveInterval)
        xeRoot.AppendChild(xe)

        ' GenerateBytesByXML produces the complete frame array. The setters below write header
        ' fields into it in place, and SetCheckSum comes last so the checksum reflects the command
        ' and result already written.
        Dim rData As Byte() = Func.GenerateBytesByXML(Doc)

        '定義資料長度, 2 Byte
        '定義命令碼（Command）conti_ubyte (1 Byte)
        Func.SetCommand(rData, Dfn.CommandType.Login)

        '結果，單筆
        '定義結果碼（Result）conti_ubyte (1 Byte)
        Func.SetResult(rData, result)

        '補齊其他欄位
        Func.SetCheckSum(rData)

        Return rData
    End Function

#Region "log"

    ''' <summary>
    ''' 0x20 Realtime Log Transaction
    ''' </summary>
    ''' <remarks></remarks>
    Private Shared Function Get_0x20(ByVal En As Entity.TerminalLog) As Byte()
        Dim Doc As XmlDocument = Func.GetDefaultXMLDocument
        Dim xeRoot As XmlElement = CType(Doc.SelectSingleNode("lists"), XmlElement)

        Dim xe As XmlElement
        ' The order of this array, not the order of the Select Case branches, sets the order of
        ' the child elements. A name added here without a matching Case would produce an empty
        ' element.
        Dim FieldList() As String = {"logid", "userid", "employeeid", "cardno", "username", "department", "datetime", _
                                     "terminalid", "doorname", "doorid", "inoutindication", "eventdescription",
                                     "verification", "functionkey", "eventid"}
        For Each col As String In FieldList
            xe = Doc.CreateElement(col)
            Select Case col
                Case "logid" : xe.InnerText = CStr(En.LogID)
                Case "userid" : xe.InnerText = CStr(En.UserID)
                Case "employeeid" : xe.InnerText = CStr(En.EmployeeID)
                Case "cardno" : xe.InnerText = CStr(En.CardNo)
                Case "username" : xe.InnerText = CStr(En.UserName)
                Case "department" : xe.InnerText = CStr(En.Department)
                ' HH gives a 24-hour clock. In .NET custom formats, "/" and ":" become the current
                ' culture's date and time separators. So 16 July 2019 09:38:07 renders as
                ' 2019/07/16 09:38:07 only where those separators are "/" and ":".
                Case "datetime" : xe.InnerText = En.DateTime.ToString("yyyy/MM/dd HH:mm:ss")
                Case "terminalid" : xe.InnerText = CStr(En.TerminalID)
                Case "doorname" : xe.InnerText = CStr(En.DoorName)
                Case "doorid" : xe.InnerText = CStr(En.DoorID)
                Case "inoutindication" : xe.InnerText = CStr(En.InOutIndication)
                Case "eventdescription" : xe.InnerText = CStr(En.EventDescription)
                Case "verification" : xe.InnerText = CStr(En.Verification)
                Case "functionkey" : xe.InnerText = CStr(En.FunctionKey)
                Case "eventid" : xe.InnerText = En.EventID.ToString
            End Select

            xeRoot.AppendChild(xe)
        Next

        Dim rData As Byte() = Func.GenerateBytesByXML(Doc)

        Func.SetCommand(rData, Dfn.CommandType.RealtimeLogTransaction)
        ' Realtime log frames are always stamped with result 0; the log entity carries no result
        ' of its own.
        Func.SetResult(rData, 0)
        Func.SetCheckSum(rData)

        Return rData
    End Function

#End Region

#Region "Terminal Status"

    ''' <summary>
    ''' 0x22 Terminal Connected
    ''' </summary>
    ''' <remarks></remarks>
    Private Shared Function Get_0x22(ByVal En As Entity.Terminal) As Byte()
        ' Produces the same elements in the same order as Get_0x23. The two frames differ only in
        ' the command code written after serialization, so a receiver can tell them apart only by
        ' that code.
        Dim Doc As XmlDocument = Func.GetDefaultXMLDocument
        Dim xeRoot As XmlElement = CType(Doc.SelectSingleNode("lists"), XmlElement)

        Dim xe As XmlElement
        Dim FieldList() As String = {"terminalid", "terminalname", "modelname", "ipaddress", "fwversion", "note"}
        For Each col As String In FieldList
            xe = Doc.CreateElement(col)
            Select Case col
                Case "terminalid" : xe.InnerText = CStr(En.TerminalID)
                Case "terminalname" : xe.InnerText = CStr(En.TerminalName)
                Case "modelname" : xe.InnerText = CStr(En.ModelName)
                Case "ipaddress" : xe.InnerText = CStr(En.IPAddress)
                Case "fwversion" : xe.InnerText = CStr(En.FWVersion)
                Case "note" : xe.InnerText = CStr(En.Note)
            End Select

            xeRoot.AppendChild(xe)
        Next

        Dim rData As Byte() = Func.GenerateBytesByXML(Doc)

        Func.SetCommand(rData, Dfn.CommandType.TerminalConnected)
        Func.SetResult(rData, 0)
        Func.SetCheckSum(rData)

        Return rData
    End Function

    ''' <summary>
    ''' 0x23 Terminal Disconnected
    ''' </summary>
    ''' <remarks></remarks>
    Private Shared Function Get_0x23(ByVal En As Entity.Terminal) As Byte()
        Dim Doc As XmlDocument = Func.GetDefaultXMLDocument
        Dim xeRoot As XmlElement = CType(Doc.SelectSingleNode("lists"), XmlElement)

        Dim xe As XmlElement
        Dim FieldList() As String = {"terminalid", "terminalname", "modelname", "ipaddress", "fwversion", "note"}
        For Each col As String In FieldList
            xe = Doc.CreateElement(col)
            Select Case col
                Case "terminalid" : xe.InnerText = CStr(En.TerminalID)
                Case "terminalname" : xe.InnerText = CStr(En.TerminalName)
                Case "modelname" : xe.InnerText = CStr(En.ModelName)
                Case "ipaddress" : xe.InnerText = CStr(En.IPAddress)
                Case "fwversion" : xe.InnerText = CStr(En.FWVersion)
                Case "note" : xe.InnerText = CStr(En.Note)
            End Select

            xeRoot.AppendChild(xe)
        Next

        Dim rData As Byte() = Func.GenerateBytesByXML(Doc)

        ' This command code is the only byte-level difference from the frame Get_0x22 builds for
        ' the same terminal.
        Func.SetCommand(rData, Dfn.CommandType.TerminalDisconnected)
        Func.SetResult(rData, 0)
        Func.SetCheckSum(rData)

        Return rData
    End Function

    ''' <summary>
    ''' 0x24 Door Status Changed
    ''' </summary>
    ''' <remarks></remarks>
    Private Shared Function Get_0x24(ByVal En As Entity.Door) As Byte()
        Dim Doc As XmlDocument = Func.GetDefaultXMLDocument
        Dim xeRoot As XmlElement = CType(Doc.SelectSingleNode("lists"), XmlElement)

        Dim xe As XmlElement
        Dim FieldList() As String = {"doorid", "onlinestatus", "door_sensor_status", "door_security_status", "terminalid"}
        For Each col As String In FieldList
            xe = Doc.CreateElement(col)
            Select Case col
                Case "doorid" : xe.InnerText = CStr(En.DoorID)
                ' IIf returns Object, hence the CStr: IsOnline True becomes "1" and False becomes
                ' "0". IIf evaluates both branches, which has no effect here because both are
                ' literals.
                Case "onlinestatus" : xe.InnerText = CStr(IIf(En.IsOnline, "1", "0"))
                Case "door_sensor_status" : xe.InnerText = CStr(En.DoorSensorStatus)
                Case "door_security_status" : xe.InnerText = CStr(En.DoorSecurityStatus)
                Case "terminalid" : xe.InnerText = En.TerminalID.ToString
            End Select

            xeRoot.AppendChild(xe)
        Next

        Dim rData As Byte() = Func.GenerateBytesByXML(Doc)

        Func.SetCommand(rData, Dfn.CommandType.DoorStatusChanged)
        Func.SetResult(rData, 0)
        Func.SetCheckSum(rData)

        Return rData
    End Function

    ''' <summary>
    ''' Wraps each terminal in its own "terminal" element under lists, in list order. For example,
    ''' two terminals give two terminal elements, each with seven children. Unlike the connect and
    ''' disconnect events, it adds onlinestatus as the third child.
    ''' </summary>
    Private Shared Function Get_0x40(ByVal Lst As List(Of iEntity)) As Byte()
        Dim Doc As XmlDocument = Func.GetDefaultXMLDocument
        Dim xeRoot As XmlElement = CType(Doc.SelectSingleNode("lists"), XmlElement)
        Dim xeData As XmlElement

        Dim xe As XmlElement
        Dim FieldList() As String = {"terminalid", "terminalname", "onlinestatus", "modelname", "ipaddress", "fwversion", "note"}
        Dim En As Entity.Terminal

        For Each obj As iEntity In Lst
            ' Casts each item separately, so a single non-Terminal entry throws
            ' InvalidCastException and no frame is returned for the whole list.
            En = CType(obj, Entity.Terminal)
            xeData = Doc.CreateElement("terminal")

            For Each col As String In FieldList
                xe = Doc.CreateElement(col)

                Select Case col
                    Case "terminalid" : xe.InnerText = CStr(En.TerminalID)
                    Case "terminalname" : xe.InnerText = CStr(En.TerminalName)
                    Case "onlinestatus" : xe.InnerText = CStr(IIf(En.IsOnline, "1", "0"))
                    Case "modelname" : xe.InnerText = CStr(En.ModelName)
                    Case "ipaddress" : xe.InnerText = CStr(En.IPAddress)
                    Case "fwversion" : xe.InnerText = CStr(En.FWVersion)
                    Case "note" : xe.InnerText = CStr(En.Note)
                End Select

                xeData.AppendChild(xe)
            Next

            xeRoot.AppendChild(xeData)
        Next

        Dim rData As Byte() = Func.GenerateBytesByXML(Doc)

        Func.SetCommand(rData, Dfn.CommandType.GetTerminalList)
        Func.SetResult(rData, 0)
        Func.SetCheckSum(rData)

        Return rData
    End Function

    ''' <summary>
    ''' Follows the same per-item pattern as Get_0x40, with one "door" element per entry. Children
    ''' follow FieldList order, with doorid first, even though the Select Case names terminalid
    ''' first.
    ''' </summary>
    Private Shared Function Get_0x41(ByVal Lst As List(Of iEntity)) As Byte()
        Dim Doc As XmlDocument = Func.GetDefaultXMLDocument
        Dim xeRoot As XmlElement = CType(Doc.SelectSingleNode("lists"), XmlElement)
        Dim xeData As XmlElement

        Dim xe As XmlElement
        Dim FieldList() As String = {"doorid", "doorname", "terminalid", "onlinestatus", "door_sensor_status", "door_security_status", "note"}
        Dim En As Entity.Door

        For Each obj As iEntity In Lst
            En = CType(obj, Entity.Door)
            xeData = Doc.CreateElement("door")

            For Each col As String In FieldList
                xe = Doc.CreateElement(col)

                Select Case col
                    Case "terminalid" : xe.InnerText = CStr(En.TerminalID)
                    Case "doorname" : xe.InnerText = CStr(En.DoorName)
                    Case "onlinestatus" : xe.InnerText = CStr(IIf(En.IsOnline, "1", "0"))
                    Case "doorid" : xe.InnerText = CStr(En.DoorID)
                    Case "door_sensor_status" : xe.InnerText = CStr(En.DoorSensorStatus)
                    Case "door_security_status" : xe.InnerText = CStr(En.DoorSecurityStatus)
                    Case "note" : xe.InnerText = CStr(En.Note)
                End Select

                xeData.AppendChild(xe)
            Next

            xeRoot.AppendChild(xeData)
        Next

        Dim rData As Byte() = Func.GenerateBytesByXML(Doc)

        '定義資料長度, 2 Byte
        '定義命令碼（Command）conti_ubyte (1 Byte)
        Func.SetCommand(rData, Dfn.CommandType.GetDoorList)

        '結果，單筆
        '定義結果碼（Result）conti_ubyte (1 Byte)
        Func.SetResult(rData, 0)

        '補齊其他欄位
        Func.SetCheckSum(rData)

        Return rData
    End Function

#End Region

#Region "Query"

    ''' <summary>
    '''  0x60 Query Entry Log
    ''' </summary>
    ''' <remarks></remarks>
    Private Shared Function Get_0x60(ByVal LogEn As Entity.QueryTerminalLog) As Byte()
        ' The four paging elements go directly under lists, ahead of every log element. The values
        ' are copied from the entity as given; this method does not compare currentpage_log_amount
        ' with the number of items in LogList.
        Dim Doc As XmlDocument = Func.GetDefaultXMLDocument
        Dim xeRoot As XmlElement = CType(Doc.SelectSingleNode("lists"), XmlElement)

        '	<totalpages>100</totalpages>
        '	<currentpage>1</currentpage>
        '	<total_log_amount>1000</total_log_amount>
        '	<currentpage_log_amount>10</currentpage_log_amount>
        Dim xe As XmlElement
        Dim FieldList() As String = {"totalpages", "currentpage", "total_log_amount", "currentpage_log_amount"}
        For Each col As String In FieldList
            xe = Doc.CreateElement(col)

            Select Case col
                Case "totalpages" : xe.InnerText = LogEn.TotalPages.ToString
                Case "currentpage" : xe.InnerText = LogEn.CurrentPage.ToString
                Case "total_log_amount" : xe.InnerText = LogEn.TotalLogAmount.ToString
                Case "currentpage_log_amount" : xe.InnerText = LogEn.CurrentPageLogAmount.ToString
            End Select

            xeRoot.AppendChild(xe)
        Next

        Dim xeData As XmlElement
        ' These tag names differ from those in Get_0x20: inout_indication, verification_source and
        ' event_description. The same TerminalLog properties are therefore sent under different
        ' tags in query results than in realtime pushes.
        Dim FieldList2() As String = {"logid", "datetime", "userid", "username", "employeeid", "cardno", "department", _
                                      "doorname", "terminalid", "inout_indication", "verification_source", _
                                      "event_description", "eventid", "functionkey" _
                                     }

        ' A For Each with a typed loop variable casts every LogList item to TerminalLog. LogList
        ' must hold only TerminalLog objects for this command, or the loop throws
        ' InvalidCastException.
        For Each En As Entity.TerminalLog In LogEn.LogList
            xeData = Doc.CreateElement("log")
            For Each col As String In FieldList2
                '<log0>
                '	<logid>0</logid>
                '<datetime>2019/7/16 09:38:07</datetime>
                '	<userid>1</userid>
                '	<employeeid>123</employeeid>
                '	<cardno>1234</cardno>
                '	<username>name</username>
                '	<department>HR</department>
                '	<doorname>123</doorname>
                '	<terminalid>456</terminalid>
                '	<inout_indication>Schedule entry</inout_indication>
                '	<verification_source>Face Recognition</verification_source>
                '	<event_description>description</event_description>
                '	<functionkey>functionkey</functionkey>
                '</log0>

                xe = Doc.CreateElement(col)
                Select Case col
                    Case "logid" : xe.InnerText = CStr(En.LogID)
                    Case "datetime" : xe.InnerText = En.DateTime.ToString("yyyy/MM/dd HH:mm:ss")
                    Case "userid" : xe.InnerText = CStr(En.UserID)
                    Case "username" : xe.InnerText = CStr(En.UserName)
                    Case "employeeid" : xe.InnerText = CStr(En.EmployeeID)
                    Case "cardno" : xe.InnerText = CStr(En.CardNo)
                    Case "department" : xe.InnerText = CStr(En.Department)
                    Case "doorname" : xe.InnerText = CStr(En.DoorName)
                    Case "terminalid" : xe.InnerText = CStr(En.TerminalID)
                    Case "inout_indication" : xe.InnerText = CStr(En.InOutIndication)
                    ' The verification_source tag takes its value from the Verification property.
                    Case "verification_source" : xe.InnerText = CStr(En.Verification)
                    Case "event_description" : xe.InnerText = CStr(En.EventDescription)
                    Case "eventid" : xe.InnerText = En.EventID.ToString
                    Case "functionkey" : xe.InnerText = CStr(En.FunctionKey)
                End Select
                xeData.AppendChild(xe)
            Next
            xeRoot.AppendChild(xeData)
        Next

        Dim rData As Byte() = Func.GenerateBytesByXML(Doc)

        Func.SetCommand(rData, Dfn.CommandType.QueryEntryLog)
        Func.SetResult(rData, 0)
        Func.SetCheckSum(rData)

        Return rData
    End Function

    ''' <summary>
    ''' 0x61 Query User first in last out Log
    ''' </summary>
    ''' <remarks></remarks>
    Private Shared Function Get_0x61(ByVal LogEn As Entity.QueryTerminalLog) As Byte()
        ' Writes the same paging header as Get_0x60, then one "log" element per entry. The typed
        ' loop below casts each LogList item to UserFirstInLastOutLog, so the list must hold only
        ' that type.
        Dim Doc As XmlDocument = Func.GetDefaultXMLDocument
        Dim xeRoot As XmlElement = CType(Doc.SelectSingleNode("lists"), XmlElement)

        Dim xe As XmlElement
        Dim FieldList() As String = {"totalpages", "currentpage", "total_log_amount", "currentpage_log_amount"}
        For Each col As String In FieldList
            xe = Doc.CreateElement(col)

            Select Case col
                Case "totalpages" : xe.InnerText = LogEn.TotalPages.ToString
                Case "currentpage" : xe.InnerText = LogEn.CurrentPage.ToString
                Case "total_log_amount" : xe.InnerText = LogEn.TotalLogAmount.ToString
                Case "currentpage_log_amount" : xe.InnerText = LogEn.CurrentPageLogAmount.ToString
            End Select

            xeRoot.AppendChild(xe)
        Next

        Dim xeData As XmlElement
        Dim FieldList2() As String = {"date", "userid", "username", "employeeid", "cardno", "department", _
                                        "firstin_time", "firstin_door", "lastout_time", "lastout_door"
                                     }

        For Each En As Entity.UserFirstInLastOutLog In LogEn.LogList
            xeData = Doc.CreateElement("log")
            For Each col As String In FieldList2
                'date	Date	y	
                'userid	Integer	y	
                'username	String	y	
                'employeeid	String	y	
                'cardno	String	y	
                'department	String	y	
                'firstin_time	HH: mm:ss	y	N/A 代表此天沒有此人的 log
                'firstin_door	String	y	 "firstin" 這欄位為 N/A 時，代表這天沒有此人的 log 無 first in，會是NA;  "firstin_time" 這欄，不會是 N/A
                'lastout_time	HH: mm:ss	y	N/A 代表此天沒有此人的 log
                'lastout_door String Y  "lastout_time"這欄位為N/A時，代表這天沒有此人的log無lastout,會是 NA; "lastout_time" 這欄不會是 N/A

                xe = Doc.CreateElement(col)
                Select Case col
                    ' Only the date part is written, through Func.ToDateString. The first-in and
                    ' last-out branches format their times with Func.ToTimeString instead.
                    Case "date" : xe.InnerText = Func.ToDateString(En.Datetime)
                    Case "userid" : xe.InnerText = CStr(En.UserID)
                    Case "username" : xe.InnerText = CStr(En.UserName)
                    Case "employeeid" : xe.InnerText = CStr(En.EmployeeID)
                    Case "cardno" : xe.InnerText = CStr(En.CardNo)
                    Case "department" : xe.InnerText = CStr(En.Department)
                    Case "firstin_time"
                        ' Date.MinValue is the default value of an unset Date. A user with no
                        ' first-in record therefore gets an empty element instead of a formatted
                        ' minimum date, and any later value is formatted normally.
                        If En.FirstInTime > Date.MinValue Then
                            xe.InnerText = Func.ToTimeString(En.FirstInTime)
                        Else
                            xe.InnerText = String.Empty
                        End If
                    Case "firstin_door" : xe.InnerText = CStr(En.FirstInDoor)
                    Case "lastout_time"
                        ' Applies the same rule to last-out: only a value after Date.MinValue is
                        ' formatted, and otherwise the element stays empty.
                        If En.LastOutTime > Date.MinValue Then
                            xe.InnerText = Func.ToTimeString(En.LastOutTime)
                        Else
                            xe.InnerText = String.Empty
                        End If
                    Case "lastout_door" : xe.InnerText = CStr(En.LastOutDoor)
                End Select
                xeData.AppendChild(xe)
            Next
            xeRoot.AppendChild(xeData)
        Next

        ' As in every other builder, the checksum is stamped after the command and result so it
        ' covers both.
        Dim rData As Byte() = Func.GenerateBytesByXML(Doc)
        Func.SetCommand(rData, Dfn.CommandType.QueryUserFirstInLastOutLog)
        Func.SetResult(rData, 0)
        Func.SetCheckSum(rData)

        Return rData
    End Function


#End Region
#End Region

End Class
