''' <summary>
''' The floors a person may reach by lift: one check box a floor, MifareCenter.MaxFloorNo floors
''' (what a card holds), labelled from the lift's start floor on the way frm_Elevator_GroupAccession
''' labels them (floor 0 skipped). The data is one byte a floor, 1 = may go. Read-only shows the
''' floors of the selected person (frm_PersonLift); otherwise they are edited
''' (frm_PersonLift_BatchModify).
''' </summary>
Public Class FloorListControl
    Private lstBox(MifareCenter.MaxFloorNo - 1) As CheckBox

    Public Sub New(ByVal IsReadOnly As Boolean)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Dim Floor As Integer = Para.StartFloorNumber
        For i As Integer = 0 To lstBox.Length - 1
            If Floor = 0 Then Floor += 1
            lstBox(i) = New CheckBox
            lstBox(i).AutoSize = False
            lstBox(i).Width = 45
            lstBox(i).Text = Floor.ToString
            lstBox(i).Name = "chk" & (i + 1).ToString
            ' A read-only list still shows the floors clearly, but a click does not change them.
            lstBox(i).AutoCheck = Not IsReadOnly
            pnl_Floor.Controls.Add(lstBox(i))
            Floor += 1
        Next
    End Sub

    Public Sub Clear()
        For Each chk As CheckBox In lstBox
            chk.Checked = False
        Next
    End Sub

    Public Sub SetValueForRead(ByVal FloorData As Byte())
        SetValue(FloorData)
    End Sub

    Public Sub SetValueForWrite(ByVal FloorData As Byte())
        SetValue(FloorData)
    End Sub

    ''' <summary>
    ''' Nothing (no floors stored) or a short array leaves the missing floors unchecked.
    ''' </summary>
    Private Sub SetValue(ByVal FloorData As Byte())
        For i As Integer = 0 To lstBox.Length - 1
            lstBox(i).Checked = Not IsNothing(FloorData) AndAlso i < FloorData.Length AndAlso FloorData(i) = 1
        Next
    End Sub

    Public Function GetFloorData() As Byte()
        Dim FloorData(lstBox.Length - 1) As Byte
        For i As Integer = 0 To lstBox.Length - 1
            FloorData(i) = IIf(lstBox(i).Checked, 1, 0)
        Next
        Return FloorData
    End Function
End Class
