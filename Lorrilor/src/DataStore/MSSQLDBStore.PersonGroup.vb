' MSSQLDBStore: person groups (PersonGroup; its terminals in PersonGroupTerminal; its members by
' Person.PersonGroupID, 0 for none) and lift floors: a group's floors ([Group].FloorData) and a
' person's (PersonFloorAccession).

Partial Public Class MSSQLDBStore

    Public Sub AddPersonGroup(ByVal En As DBData.PersonGroup) Implements iDBStore.AddPersonGroup
        En.GroupID = CInt(ExecuteScalar("INSERT INTO PersonGroup (GroupName, Note) VALUES (@GroupName, @Note); SELECT SCOPE_IDENTITY()",
                                        P("@GroupName", If(En.GroupName, "")), P("@Note", If(En.Note, ""))))
        SavePersonGroupTerminals(En)
        ExecuteForEachIDChunk("UPDATE Person SET PersonGroupID=@GroupID WHERE EmployeeID IN ({0})", En.EmpList, "@GroupID", En.GroupID)
    End Sub

    ''' <summary>Renames the group and makes its terminals and members those of En.</summary>
    Public Sub ModifyPersonGroup(ByVal En As DBData.PersonGroup) Implements iDBStore.ModifyPersonGroup
        ExecuteNonQuery("UPDATE PersonGroup SET GroupName=@GroupName, Note=@Note WHERE GroupID=@GroupID",
                        P("@GroupName", If(En.GroupName, "")), P("@Note", If(En.Note, "")), P("@GroupID", En.GroupID))
        SavePersonGroupTerminals(En)
        ExecuteNonQuery("UPDATE Person SET PersonGroupID=0 WHERE PersonGroupID=@GroupID", P("@GroupID", En.GroupID))
        ExecuteForEachIDChunk("UPDATE Person SET PersonGroupID=@GroupID WHERE EmployeeID IN ({0})", En.EmpList, "@GroupID", En.GroupID)
    End Sub

    Private Sub SavePersonGroupTerminals(ByVal En As DBData.PersonGroup)
        ExecuteNonQuery("DELETE FROM PersonGroupTerminal WHERE GroupID=@GroupID", P("@GroupID", En.GroupID))
        For Each tid As Integer In En.TidList
            ExecuteNonQuery("INSERT INTO PersonGroupTerminal (GroupID, TerminalID) VALUES (@GroupID, @TerminalID)", P("@GroupID", En.GroupID), P("@TerminalID", tid))
        Next
    End Sub

    ''' <summary>Deletes the group; its members are left in no group.</summary>
    Public Sub DeletePersonGroup(ByVal En As DBData.PersonGroup) Implements iDBStore.DeletePersonGroup
        ExecuteNonQuery("DELETE FROM PersonGroupTerminal WHERE GroupID=@GroupID", P("@GroupID", En.GroupID))
        ExecuteNonQuery("UPDATE Person SET PersonGroupID=0 WHERE PersonGroupID=@GroupID", P("@GroupID", En.GroupID))
        ExecuteNonQuery("DELETE FROM PersonGroup WHERE GroupID=@GroupID", P("@GroupID", En.GroupID))
    End Sub

    Public Function LoadPersonGroup(ByVal Findstr As String) As DataTable Implements iDBStore.LoadPersonGroup
        Return GetDataTable("SELECT GroupID, GroupName, Note FROM PersonGroup WHERE 1=1" & Findstr & " ORDER BY GroupID")
    End Function

    Public Function LoadPersonGroupTerminalByGroupID(ByVal GroupID As Integer) As DataTable Implements iDBStore.LoadPersonGroupTerminalByGroupID
        Return GetDataTable("SELECT PersonGroupTerminal.TerminalID, Terminal.Name FROM PersonGroupTerminal" &
                            " LEFT JOIN Terminal ON Terminal.TerminalID=PersonGroupTerminal.TerminalID" &
                            " WHERE PersonGroupTerminal.GroupID=@GroupID ORDER BY PersonGroupTerminal.TerminalID", P("@GroupID", GroupID))
    End Function

    ''' <summary>Puts the persons of EmpList into the group (IsImport) or takes them out of it.</summary>
    Public Sub ImportExportPersonGroupPersons(ByVal En As DBData.PersonGroup, ByVal EmpList As List(Of String), ByVal IsImport As Boolean) Implements iDBStore.ImportExportPersonGroupPersons
        If IsImport Then
            ExecuteForEachIDChunk("UPDATE Person SET PersonGroupID=@GroupID WHERE EmployeeID IN ({0})", EmpList, "@GroupID", En.GroupID)
        Else
            ExecuteForEachIDChunk("UPDATE Person SET PersonGroupID=0 WHERE PersonGroupID=@GroupID AND EmployeeID IN ({0})", EmpList, "@GroupID", En.GroupID)
        End If
    End Sub

    Public Function GetPersonGroupTerminalListByGroupID(ByVal PersonGroupID As Integer) As List(Of Integer) Implements iDBStore.GetPersonGroupTerminalListByGroupID
        Return TerminalIDList(GetDataTable("SELECT TerminalID FROM PersonGroupTerminal WHERE GroupID=@GroupID ORDER BY TerminalID", P("@GroupID", PersonGroupID)))
    End Function

    ''' <summary>The terminals of the person's group; empty when the person is in none.</summary>
    Public Function GetPersonGroupTerminalListByEmployeeID(ByVal EmployeeID As String) As List(Of Integer) Implements iDBStore.GetPersonGroupTerminalListByEmployeeID
        Return TerminalIDList(GetDataTable("SELECT PersonGroupTerminal.TerminalID FROM PersonGroupTerminal" &
                                           " INNER JOIN Person ON Person.PersonGroupID=PersonGroupTerminal.GroupID" &
                                           " WHERE Person.EmployeeID=@EmployeeID ORDER BY PersonGroupTerminal.TerminalID", P("@EmployeeID", If(EmployeeID, ""))))
    End Function

    Private Shared Function TerminalIDList(ByVal dt As DataTable) As List(Of Integer)
        Dim lst As New List(Of Integer)
        Using dt
            For Each dr As DataRow In dt.Rows
                lst.Add(CInt(dr(0)))
            Next
        End Using
        Return lst
    End Function

    Public Function UpdateFloorAccession(ByVal En As DBData.GroupEntity) As Integer Implements iDBStore.UpdateFloorAccession
        Return ExecuteNonQuery("UPDATE [Group] SET FloorData=@FloorData WHERE GroupID=@GroupID", PBytes("@FloorData", En.FloorData), P("@GroupID", En.GroupID))
    End Function

    ''' <summary>The group's floors, one byte a floor (1 = may go); empty when none are stored.</summary>
    Public Function GetFloorAccession(ByVal GroupID As Integer) As Byte() Implements iDBStore.GetFloorAccession
        Dim o As Object = ExecuteScalar("SELECT FloorData FROM [Group] WHERE GroupID=@GroupID", P("@GroupID", GroupID))
        If o Is Nothing OrElse o Is DBNull.Value Then Return New Byte() {}
        Return CType(o, Byte())
    End Function

    Public Function UpdatePersonFloorDataBatch(ByVal empidList As List(Of String), ByVal FloorData As Byte()) As Integer Implements iDBStore.UpdatePersonFloorDataBatch
        Dim n As Integer = 0
        For Each emp As String In empidList
            Dim c As Integer = ExecuteNonQuery("UPDATE PersonFloorAccession SET FloorData=@FloorData WHERE EmployeeID=@EmployeeID", PBytes("@FloorData", FloorData), P("@EmployeeID", emp))
            If c = 0 Then c = ExecuteNonQuery("INSERT INTO PersonFloorAccession (EmployeeID, FloorData) VALUES (@EmployeeID, @FloorData)", P("@EmployeeID", emp), PBytes("@FloorData", FloorData))
            n += c
        Next
        Return n
    End Function

    ''' <summary>The person's floors, or Nothing when none are stored.</summary>
    Public Function GetPersonFloorData(ByVal EmployeeID As String) As Byte() Implements iDBStore.GetPersonFloorData
        Dim o As Object = ExecuteScalar("SELECT FloorData FROM PersonFloorAccession WHERE EmployeeID=@EmployeeID", P("@EmployeeID", If(EmployeeID, "")))
        If o Is Nothing OrElse o Is DBNull.Value Then Return Nothing
        Return CType(o, Byte())
    End Function

    Public Function DeletePersonFloorData(ByVal EmpList As List(Of String)) As Integer Implements iDBStore.DeletePersonFloorData
        Return ExecuteForEachIDChunk("DELETE FROM PersonFloorAccession WHERE EmployeeID IN ({0})", EmpList)
    End Function

End Class
