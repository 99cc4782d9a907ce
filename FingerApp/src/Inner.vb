''' <summary>
''' The panels' events, shared by every panel: Number is the finger (1 to 10) the panel stands for,
''' so each form picks out its own fingers.
''' </summary>
Friend Module Inner

    Public Event BeginCaptureFP(ByVal Number As Integer)
    Public Event EndCaptureFP(ByVal Result As Boolean, ByVal Number As Integer)
    Public Event FPClear(ByVal Number As Integer)

    Public Sub Raise_BeginCaptureFP(ByVal Number As Integer)
        RaiseEvent BeginCaptureFP(Number)
    End Sub

    Public Sub Raise_EndCaptureFP(ByVal Result As Boolean, ByVal Number As Integer)
        RaiseEvent EndCaptureFP(Result, Number)
    End Sub

    Public Sub Raise_FPClear(ByVal Number As Integer)
        RaiseEvent FPClear(Number)
    End Sub

End Module
