Imports TaldaLia.Service

Public Class Executor
    ''' <summary>
    ''' One-by-one mode uses names and the header text. The batch window takes only the command
    ''' list; it alone runs commands for face terminals.
    ''' </summary>
    Shared Function CreateForm(ByVal ExecuteArgzList As List(Of ExecuteArgz), Optional ByVal NameList As List(Of String) = Nothing, Optional ByVal NameColumnHeaderText As String = "") As Form
        If frm_ChooseTerminal.IsExecuteOneByOne AndAlso Not ExecuteArgzList.Exists(Function(E) Terminal.GetDeviceTypeByTerminalID(E.TerminalID) = TaldaLia.Define.TypeOfDevice.Hanvon) Then
            Dim F As New frm_ExecuteCommandSync(ExecuteArgzList, NameList)
            If Not String.IsNullOrEmpty(NameColumnHeaderText) Then
                F.NameColumnHeaderText = NameColumnHeaderText
            End If
            Return F
        Else
            Return New frm_AsyncExecuteCommand(ExecuteArgzList)
        End If
    End Function

End Class
