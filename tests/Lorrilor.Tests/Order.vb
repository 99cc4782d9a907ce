Imports Xunit
Imports Xunit.Abstractions
Imports Xunit.Sdk

' The logon dialogs run before the main window exists: the main window answers a link closed by a
' logon with its reconnect dialog. Tests run by name, last name first.
<Assembly: TestCaseOrderer("Lorrilor.Tests.ByNameDescending", "Lorrilor.Tests")>
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class ByNameDescending
    Implements ITestCaseOrderer

    Public Function OrderTestCases(Of TTestCase As ITestCase)(ByVal TestCases As IEnumerable(Of TTestCase)) As IEnumerable(Of TTestCase) Implements ITestCaseOrderer.OrderTestCases
        Return TestCases.OrderByDescending(Function(T) T.TestMethod.Method.Name, StringComparer.Ordinal)
    End Function
End Class
