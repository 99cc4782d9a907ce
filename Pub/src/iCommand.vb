' Declares a command that executes one IRequest or a list of them, with overloads that also take a
' TidFilter list and a NameList.
Imports TaldaLia

Public Interface iCommand
    Sub Execute(ByVal re As IRequest)
    Sub Execute(ByVal re As IRequest, ByVal TidFilter As List(Of Int32))
    Sub Execute(ByVal lst As List(Of IRequest))
    Sub Execute(ByVal lst As List(Of IRequest), ByVal TidFilter As List(Of Int32))
    Sub Execute(ByVal lst As List(Of IRequest), ByVal NameList As List(Of String), ByVal TidFilter As List(Of Int32))
End Interface
