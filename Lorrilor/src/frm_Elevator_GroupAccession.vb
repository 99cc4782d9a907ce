''' <summary>
''' Edits which of 128 floors a group may reach. The constructor builds a grid of 128 check boxes.
''' On load, the boxes are relabelled from the start floor number and ticked from the group's stored
''' byte array. The two spin boxes pick a floor range, which SetStdEtd turns into a box index and
''' count for the select and unselect buttons. OK writes one byte per box (1 if ticked, 0 if not)
''' back through DBStore. GroupID must be set before the form loads, because Load reads it to fetch
''' the data and OK saves under it.
''' </summary>
Public Class frm_Elevator_GroupAccession
    Public GroupID As Integer = 0
    ''' <summary>
    ''' Index 0 is never filled; boxes 1 to 128 stand for byte positions 0 to 127 of the stored
    ''' floor data.
    ''' </summary>
    Private lstBox(128) As CheckBox

    Public Sub New()

        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()
        Formator.FormatForm(Me)
        ' 在 InitializeComponent() 调用之后添加任何初始化。
        SetLang()
        ini()

    End Sub

    Private Sub frm_Group_Elevator_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            For i As Integer = 1 To lstBox.Length - 1
                If lstBox(i).Checked = True Then lstBox(i).Checked = False
            Next
        Catch ex As Exception
        End Try
    End Sub

    Private Sub frm_Group_Elevator_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Relabelling reads lstBox(1), so it relies on ini having created the boxes in the
        ' constructor; it runs before the boxes are ticked.
        UpdateStartFloor()
        Me.txt_GroupID.Text = Me.GroupID.ToString
        LoadFloorAccession()
    End Sub

    Public Sub ini()
        Dim top As Integer
        Dim left As Integer

        Try
            top = 10
            left = 20

            For i As Integer = 1 To lstBox.Length - 1
                Me.lstBox(i) = New System.Windows.Forms.CheckBox

                Me.lstBox(i).AutoSize = True
                ' The first Point coordinate is horizontal. It starts at 10 and moves 45 per box,
                ' then resets after every eighth box while the vertical coordinate grows by 20,
                ' giving 16 rows of 8.
                Me.lstBox(i).Location = New System.Drawing.Point(top, left)
                Me.lstBox(i).Text = i.ToString
                Me.lstBox(i).Name = "chk" & i.ToString
                Me.grp_Floor.Controls.Add(Me.lstBox(i))

                If i = 1 Then
                    top += 45
                Else
                    If i Mod 8 = 0 Then
                        top = 10
                        left += 20
                    Else
                        top += 45
                    End If
                End If
            Next
        Catch ex As Exception

            MyBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub LoadFloorAccession()


        Try
            Dim arrayAccession() As Byte

            arrayAccession = DBStore.GetFloorAccession(Me.GroupID)
            ' ReDim Preserve pads a short array with zeros so missing floors load unticked;
            ' entries past index 127 are ignored.
            If arrayAccession.Length <= 128 Then ReDim Preserve arrayAccession(127)

            For iIndex As Integer = 0 To 127
                ' Only a byte of exactly 1 ticks a box; any other value clears it.
                If arrayAccession(iIndex) = 1 Then
                    Me.lstBox(iIndex + 1).Checked = True
                Else
                    Me.lstBox(iIndex + 1).Checked = False
                End If

            Next
        Catch ex As Exception
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub UpdateStartFloor()
        Dim iStartFoolNumer As Integer


        Try
            iStartFoolNumer = Para.StartFloorNumber
            ' Labels skip floor 0. With start -2 the boxes read -2, -1, 1, 2 … 126, and a start of
            ' 0 begins at 1.
            If iStartFoolNumer.ToString <> lstBox(1).Text Then

                For i As Integer = 1 To lstBox.Length - 1
                    If iStartFoolNumer = 0 Then iStartFoolNumer += 1
                    lstBox(i).Text = iStartFoolNumer.ToString
                    iStartFoolNumer += 1
                Next
            End If
            iStartFoolNumer = Para.StartFloorNumber

            num_Small.Minimum = iStartFoolNumer
            num_Small.Maximum = iStartFoolNumer + 127
            ' Skipping 0 lets a negative start reach one floor higher; start -2 gives a top of -2
            ' + 127 + 1 = 126.
            If iStartFoolNumer < 0 Then num_Small.Maximum += 1
            num_Small.Value = iStartFoolNumer

            num_Big.Minimum = num_Small.Minimum
            num_Big.Maximum = num_Small.Maximum
            ' Defaults the upper spin box to the eighth box's label. For start -2 that is 5, plus
            ' 1 for the skipped 0, giving 6.
            num_Big.Value = iStartFoolNumer + 7
            If iStartFoolNumer <= 0 Then num_Big.Value += 1
        Catch ex As Exception
            MyBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub btn_Select_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Select.Click
        Dim iStd As Integer
        Dim iEtd As Integer

        iStd = 0
        iEtd = 0
        SetStdEtd(iStd, iEtd)
        ' If the upper value is below the lower one, etd is zero or less and nothing is ticked.
        For iIndex As Integer = 0 To iEtd - 1
            lstBox(iStd + iIndex).Checked = True
        Next
    End Sub

    ''' <summary>
    ''' Maps the spin values to a first box index (std) and a box count (etd). With start 1, small 3
    ''' and big 5, std is 3 and etd is 3. With start -2 and small 3, std is 5, since the labels run
    ''' -2, -1, 1, 2, 3. With start -2, small -1 and big 2, std is 2 and etd is 3 (boxes -1, 1, 2),
    ''' one less because 0 has no box. If no branch matches, both outputs keep the caller's zeros.
    ''' </summary>
    Private Sub SetStdEtd(ByRef std As Integer, ByRef etd As Integer)
        Dim iSmall As Integer = CInt(num_Small.Value)
        Dim iBig As Integer = CInt(num_Big.Value)

        Dim iStartFloor As Integer = Para.StartFloorNumber

        ' Floor 0 has no box, so a zero is treated as floor 1.
        If iSmall = 0 Then iSmall = 1
        If iBig = 0 Then iBig = 1
        If iStartFloor = 0 Then iStartFloor = 1


        If iSmall > 0 AndAlso iStartFloor > 0 Then 'Start > 0
            std = iSmall - iStartFloor + 1
            etd = iBig - iSmall + 1
        ElseIf iSmall > 0 AndAlso iStartFloor < 0 Then
            std = iSmall - iStartFloor
            etd = iBig - iSmall + 1
        ElseIf iSmall < 0 AndAlso iStartFloor < 0 Then
            std = iSmall - iStartFloor + 1
            If iBig < 0 Then
                etd = iBig - iSmall + 1
            Else
                etd = iBig - iSmall
            End If
        End If
    End Sub

    Private Sub btn_UnSelect_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_UnSelect.Click
        Dim iStd As Integer
        Dim iEtd As Integer

        iStd = 0
        iEtd = 0
        SetStdEtd(iStd, iEtd)
        For iIndex As Integer = 0 To iEtd - 1
            lstBox(iStd + iIndex).Checked = False
        Next
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim group As DBData.GroupEntity
        Dim arrayAccession() As Byte


        Try
            group = New DBData.GroupEntity
            group.GroupID = GroupID

            ReDim arrayAccession(127)
            For iIndex As Integer = 1 To 128
                If lstBox(iIndex).Checked = True Then
                    arrayAccession(iIndex - 1) = 1
                Else
                    arrayAccession(iIndex - 1) = 0
                End If
            Next
            group.FloorData = arrayAccession

            DBStore.UpdateFloorAccession(group)

            ' The form closes only after the save succeeds; on an exception it stays open and
            ' shows the message.
            Me.Close()
        Catch ex As Exception
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#Region " Lang "
    ''' <summary>
    ''' Captions come from Pub.Lang and are set once from the constructor.
    ''' </summary>
    Public Sub SetLang()
        Me.Text = Pub.Lang.GetString("Form_Button_Modify")
        Me.lbl_GroupID.Text = Pub.Lang.GetString("Form_Group_GroupID")
        Me.lbl_From.Text = Pub.Lang.GetString("Form_Label_From")
        Me.lbl_To.Text = Pub.Lang.GetString("Form_Label_To")
        Me.grp_Floor.Text = Pub.Lang.GetString("Form_Elevator_Label_Floor")
        Me.btn_Select.Text = Pub.Lang.GetString("Form_Button_Select")
        Me.btn_UnSelect.Text = Pub.Lang.GetString("Form_Button_UnSelect")
        Me.btnOK.Text = Pub.Lang.GetString("Form_Button_OK")
        Me.btnCancel.Text = Pub.Lang.GetString("Form_Button_Cancel")
    End Sub
#End Region
End Class
