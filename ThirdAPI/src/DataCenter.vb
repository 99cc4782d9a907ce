' Gives callers one static entry point to terminal devices by switching on the requested device
' type and forwarding the call to a single shared Hanvon.HanvonCenter. Every operation except
' StartListen and CheckOnline takes an ExecutePara, reports problems through a ByRef message
' string, and turns any exception into that message plus a Nothing or False result. StartListen
' must run before live data arrives, because it also initializes TerminalCenter. The device layer
' pushes realtime door logs and user changes back out through the two shared events.
' ExitApplication releases the shared instance, and only StartListen recreates it.
Imports ThirdAPI.Entity
Imports ThirdAPI.Entity.UserData

Public Class DataCenter

   ''' <summary>
   ''' Every public operation goes through this one shared instance. It is built when the class is
   ''' first used, set to Nothing by ExitApplication, and rebuilt only inside StartListen.
   ''' </summary>
   Private Shared Han As New Hanvon.HanvonCenter


   ''' <summary>
   ''' TerminalCenter.ini runs on every call before the device type is checked, so it runs even when
   ''' an unknown type is passed. Unlike the other methods, this one reports errors with ex.Message
   ''' rather than the full ex.ToString text.
   ''' </summary>
   Public Shared Function StartListen(P As ListenPara, T As Dfn.TypeOfTerminalDevice, ByRef Msg As String) As Boolean

      Try
         Call TerminalCenter.ini()
         Select Case T
            Case Dfn.TypeOfTerminalDevice.Hanvon
               ' Restores the instance after ExitApplication has cleared it, so listening can
               ' start again in the same process.
               If IsNothing(Han) Then
                  Han = New Hanvon.HanvonCenter
               End If
               Return Han.StartListen(P, Msg)
            Case Else
               Msg = "Unknown Device Type"
               Return False
         End Select
      Catch ex As Exception
         Msg = ex.Message
         Return False
      End Try

   End Function

   ''' <summary>
   ''' Returns Nothing both for an unknown device type and on an exception, so callers must read Msg
   ''' to tell an empty result from a failure.
   ''' </summary>
   Public Shared Function GetAllEmployees(P As ExecutePara, ByRef Msg As String) As List(Of UserData)

      Try
         ' Stays Nothing when the Case Else branch is taken, which becomes the returned value.
         Dim mylist As List(Of Entity.UserData) = Nothing
         Select Case P.DeviceType
            Case Dfn.TypeOfTerminalDevice.Hanvon
               mylist = Han.GetAllEmployees(P, Msg)
            Case Else
               Msg = "Unknown DeviceType"
         End Select
         Return mylist
      Catch ex As Exception
         Msg = ex.ToString
         Return Nothing
      End Try

   End Function

   ''' <summary>
   ''' The single-result methods return from inside the matching Case. The unknown-type and
   ''' exception paths fall through to the Nothing or False after End Try.
   ''' </summary>
   Public Shared Function GetOneEmployeeData(P As ExecutePara, ByRef Msg As String) As Entity.UserData

      Try
         Select Case P.DeviceType
            Case Dfn.TypeOfTerminalDevice.Hanvon
               Return Han.GetOneEmployee(P, Msg)
            Case Else
               Msg = "Unknown DeviceType"
         End Select
      Catch ex As Exception
         Msg = ex.ToString
      End Try
      Return Nothing
   End Function

   Public Shared Function RegisterOneEmployee(P As ExecutePara, ByRef Msg As String) As Boolean

      Try
         Select Case P.DeviceType
            Case Dfn.TypeOfTerminalDevice.Hanvon
               Return Han.RegisterOneEmployee(P, Msg)
            Case Else
               Msg = "Unknown DeviceType"
         End Select
      Catch ex As Exception
         Msg = ex.ToString
      End Try
      Return False
   End Function

   Public Shared Function DeleteOneEmployee(P As ExecutePara, ByRef Msg As String) As Boolean
      Try
         Select Case P.DeviceType
            Case Dfn.TypeOfTerminalDevice.Hanvon
               Return Han.DeleteOneEmployee(P, Msg)
            Case Else
               Msg = "Unknown DeviceType"
         End Select
      Catch ex As Exception
         Msg = ex.ToString
      End Try
      Return False
   End Function

   Public Shared Function ClearAllEmployees(P As ExecutePara, ByRef Msg As String) As Boolean

      Try
         Select Case P.DeviceType
            Case Dfn.TypeOfTerminalDevice.Hanvon
               Return Han.ClearAllEmployees(P, Msg)
            Case Else
               Msg = "Unknown DeviceType"
         End Select
      Catch ex As Exception
         Msg = ex.ToString
      End Try
      Return False
   End Function


   ''' <summary>
   ''' Only the device layer writes ReturnDateTime, so on an unknown type or an exception the
   ''' caller's variable keeps whatever value it had.
   ''' </summary>
   Public Shared Function GetTerminalDateTime(P As ExecutePara, ByRef ReturnDateTime As DateTime, ByRef Msg As String) As Boolean

      Try
         Select Case P.DeviceType
            Case Dfn.TypeOfTerminalDevice.Hanvon
               Return Han.GetTerminalDateTime(P, ReturnDateTime, Msg)
            Case Else
               Msg = "Unknown DeviceType"
         End Select
      Catch ex As Exception
         Msg = ex.ToString
      End Try
      Return False
   End Function

   Public Shared Function SetTerminalDateTime(P As ExecutePara, ByRef Msg As String) As Boolean

      Try
         Select Case P.DeviceType
            Case Dfn.TypeOfTerminalDevice.Hanvon
               Return Han.SetTerminalDateTime(P, Msg)
            Case Else
               Msg = "Unknown DeviceType"
         End Select
      Catch ex As Exception
         Msg = ex.ToString
      End Try
      Return False

   End Function

   Public Shared Function GetTerminalInfo(P As ExecutePara, ByRef Msg As String) As TerminalInfo

      Try
         Select Case P.DeviceType
            Case Dfn.TypeOfTerminalDevice.Hanvon
               Return Han.GetTerminalInfo(P, Msg)
            Case Else
               Msg = "Unknown DeviceType"
         End Select
      Catch ex As Exception
         Msg = ex.ToString
      End Try
      Return Nothing

   End Function

   Public Shared Function ClearAdmin(P As ExecutePara, ByRef Msg As String) As Boolean

      Try
         Select Case P.DeviceType
            Case Dfn.TypeOfTerminalDevice.Hanvon
               Return Han.ClearAdmin(P, Msg)
            Case Else
               Msg = "Unknown DeviceType"
         End Select
      Catch ex As Exception
         Msg = ex.ToString
      End Try
      Return False

   End Function

   Public Shared Function GetDoorLogs(P As ExecutePara, ByRef Msg As String) As List(Of RecordLog)

      Dim myresult As List(Of RecordLog) = Nothing
      Try
         Select Case P.DeviceType
            Case Dfn.TypeOfTerminalDevice.Hanvon
               myresult = Han.GetDoorLogs(P, Msg)
            Case Else
               Msg = "Unknown DeviceType"
         End Select
         Return myresult
      Catch ex As Exception
         Msg = ex.ToString
         Return Nothing
      End Try

   End Function

   Public Shared Function ClearAllDoorLogs(P As ExecutePara, ByRef Msg As String) As Boolean

      Try
         Select Case P.DeviceType
            Case Dfn.TypeOfTerminalDevice.Hanvon
               Return Han.ClearAllDoorLogs(P, Msg)
            Case Else
               Msg = "Unknown DeviceType"
         End Select
      Catch ex As Exception
         Msg = ex.ToString
      End Try
      Return False

   End Function


   ''' <summary>
   ''' Result carries either the OEM code or the error text, so only the Boolean return value shows
   ''' which one it holds.
   ''' </summary>
   Public Shared Function GetOEMCode(P As ExecutePara, ByRef Result As String) As Boolean

      Try
         Select Case P.DeviceType
            Case Dfn.TypeOfTerminalDevice.Hanvon
               Return Han.GetOEMCode(P, Result)
            Case Else
               Result = "Unknown DeviceType"
         End Select
      Catch ex As Exception
         Result = ex.ToString
      End Try
      Return False

   End Function

   ''' <summary>
   ''' Visible only inside the assembly and gives no reason for failure: an unknown type or any
   ''' exception both give False.
   ''' </summary>
   Friend Shared Function CheckOnline(IP As String, Port As Integer, T As Dfn.TypeOfTerminalDevice) As Boolean

      Dim MyResult As Boolean
      Try
         Select Case T
            Case Dfn.TypeOfTerminalDevice.Hanvon
               MyResult = Han.CheckOnline(IP, Port)
            Case Else
               Return False
         End Select
      Catch ex As Exception
         Return False
      End Try
      Return MyResult

   End Function
   ''' <summary>
   ''' Stops listening and drops the shared instance, and swallows any error. After this, calls
   ''' other than StartListen reach a Nothing instance and report the exception through Msg.
   ''' </summary>
   Public Shared Sub ExitApplication()

      Try
         If Not IsNothing(Han) Then
            Han.StopListen()
            Han = Nothing
         End If
      Catch ex As Exception

      End Try

   End Sub

   ''' <summary>
   ''' Called by the device layer for each live door event. Handlers run synchronously, so if one
   ''' throws, the exception is swallowed here and any later handlers are skipped.
   ''' </summary>
   Friend Shared Sub RaiseRealtimeDoorlog(En As RecordLog)
      Try
         RaiseEvent OnRealtimeDoorLog(En)
      Catch ex As Exception

      End Try
   End Sub

   ''' <summary>
   ''' Same swallowing rule as RaiseRealtimeDoorlog, applied to user data changes.
   ''' </summary>
   Friend Shared Sub RaiseUserData(En As UserData)
      Try
         RaiseEvent OnUserDataChanged(En)
      Catch ex As Exception

      End Try
   End Sub

   ''' <summary>
   ''' These events are shared, so subscribers attach to the class itself, and they fire only
   ''' through the two Friend raise methods.
   ''' </summary>
   Public Shared Event OnRealtimeDoorLog(Log As RecordLog)
   Public Shared Event OnUserDataChanged(En As UserData)
End Class
