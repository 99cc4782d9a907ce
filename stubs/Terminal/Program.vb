' Stands in for a door controller (a device that can't be had here); see DoorController.vb.
' Start: mono Terminal.exe ServerAddress TerminalPort TerminalID [ModelID [MAC [Passcode]]]
' Each line on the standard input is handed to DoorController.TypeLine (the syntax: --help).
Imports System.Threading

Public Module Program
    Sub Main(ByVal Args() As String)
        If Args.Length < 3 OrElse Args(0) = "--help" OrElse Args(0) = "-h" Then
            Console.WriteLine(DoorController.Usage)
            Exit Sub
        End If
        Dim T As New DoorController(Args(0), CInt(Args(1)), CInt(Args(2)), If(Args.Length > 3, CInt(Args(3)), 0), If(Args.Length > 4, Args(4), ""), If(Args.Length > 5, Args(5), ""))
        T.Start()
        Do
            Dim Line As String = Console.ReadLine()
            If Line Is Nothing Then Exit Do
            Console.WriteLine(T.TypeLine(Line))
        Loop
        ' Without an input the controller goes on as a device does, until it is stopped.
        Thread.Sleep(Timeout.Infinite)
    End Sub
End Module
