Imports TaldaLia.Service

Public Class Executor
    ''' <summary>
    ''' One-by-one mode uses names and the header text. The batch window takes only the command
    ''' list.
    ''' </summary>
    Shared Function CreateForm(ByVal ExecuteArgzList As List(Of ExecuteArgz), Optional ByVal NameList As List(Of String) = Nothing, Optional ByVal NameColumnHeaderText As String = "") As Form
        If frm_ChooseTerminal.IsExecuteOneByOne Then
            Dim F As New frm_ExecuteCommandSync(ExecuteArgzList, NameList)
            If Not String.IsNullOrEmpty(NameColumnHeaderText) Then
                F.NameColumnHeaderText = NameColumnHeaderText
            End If
            Return F
        Else
            Dim F As New frm_AsyncExecuteCommand(ExecuteArgzList)
            Return F
        End If
    End Function

End Class
