' Stands in for a Hanvon face terminal (a device that can't be had here); see FaceTerminal.vb.
' Start: mono Hanvon.exe PORT SERIAL [CLIENTIP [CLIENTPORT]]
' Each line on the standard input is handed to FaceTerminal.TypeLine (the syntax: help).
Imports System.Threading

Public Module Program
    Sub Main(ByVal Args() As String)
        If Args.Length < 2 OrElse Args(0) = "--help" OrElse Args(0) = "-h" Then
            Console.WriteLine(FaceTerminal.Usage)
            Exit Sub
        End If
        Dim T As New FaceTerminal(CInt(Args(0)), Args(1), If(Args.Length > 2, Args(2), ""), If(Args.Length > 3, CInt(Args(3)), 9920))
        T.Start()
        Console.WriteLine("Hanvon face terminal " & T.Serial & " listening on 127.0.0.1:" & T.Port)
        Do
            Dim Line As String = Console.ReadLine()
            If Line Is Nothing Then Exit Do
            Console.WriteLine(T.TypeLine(Line))
        Loop
        ' Without an input the terminal goes on as a device does, until it is stopped.
        Thread.Sleep(Timeout.Infinite)
    End Sub
End Module
