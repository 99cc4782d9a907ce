' Sets one floor-access byte pattern for a group of people given as a DataTable, and can copy that
' pattern to or from a Mifare card. The constructor keeps the table and docks a FloorListControl
' in Panel1. Load binds the table to ListBox1 and disables both card buttons when no Mifare device
' type is configured. OK applies the control's bytes to every row's EmployeeID in the database,
' while the card buttons move the same bytes between the control and a card.
Imports Pub
Imports Lorrilor.DBData
Imports Lorrilor.MifareCenter

Public Class frm_PersonLift_BatchModify
    ''' <summary>
    ''' Rows to modify; each needs EmployeeID and UserName columns, for the database key and the
    ''' list display.
    ''' </summary>
    Private myTable As DataTable = Nothing
    Private Ctr As FloorListControl = Nothing

    Public Sub New(ByVal dt As DataTable)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Formator.FormatForm(Me)
        myTable = dt
        Ctr = New FloorListControl(False)
        Ctr.Dock = DockStyle.Fill
        Panel1.Controls.Add(Ctr)
        SetLang()
    End Sub

    Private Sub frm_MifareLift_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Para.GetMifareDeviceType() = Para.MifareType.None Then
            btn_ReadCard.Enabled = False
            btn_WriteCard.Enabled = False
        Else

        End If
        ListBox1.ValueMember = "EmployeeID"
        ListBox1.DisplayMember = "UserName"
        ListBox1.DataSource = myTable
    End Sub

    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        Try
            Dim l As New List(Of String)
            For Each dr As DataRow In myTable.Rows
                ' Every row in the table is affected, not only the one highlighted in the list
                ' box.
                l.Add(CStr(dr("EmployeeID")))
            Next
            Dim F As Byte() = Ctr.GetFloorData
            Dim AllZero As Boolean = True

            ' Stops at the first nonzero byte: for {0,0,4} it stops at index 2 and the update path
            ' runs. An empty array leaves AllZero True.
            For i As Integer = 0 To F.Length - 1
                If F(i) > 0 Then
                    AllZero = False
                    Exit For
                End If
            Next

            If AllZero Then
                ' When no byte is set, the people's floor records are deleted instead of being
                ' stored as zeros.
                DBStore.DeletePersonFloorData(l)
            Else
                DBStore.UpdatePersonFloorDataBatch(l, F)
            End If

            ' Reached only if the database call did not throw, so a caller sees OK only after a
            ' successful change; on an error the form stays open.
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            Message.Show(ex.Message)
        End Try
    End Sub

    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
    End Sub

    Public Sub SetLang()
        Me.Text = Lang.GetString("Form_Button_Modify")
        btn_OK.Text = Lang.GetString("Form_Button_OK")
        btn_Cancel.Text = Lang.GetString("Form_Button_Cancel")
        btn_ReadCard.Text = Lang.GetString("Form_Mifare_ReadUserDataFromMifareCard")
        btn_WriteCard.Text = Lang.GetString("Form_Mifare_WriteUserDataIntoMifareCard")
        lbl_SelectedPerson.Text = Lang.GetString("Form_Person_Label_SelectedUser")
        lbl_FloorAccession.Text = Lang.GetString("Form_Elevator_Label_AvailableFloor")
    End Sub

    Public Sub SetValue(ByVal B As Byte())
        ' Fills the control with floor bytes in the same way a card read does.
        Ctr.SetValueForWrite(B)
    End Sub

    Private Sub btn_WriteCard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_WriteCard.Click
        Try
            Dim OneEntity As New PersonFloorAccessionEntity
            ' Only FloorData is set on the entity, so the card receives just the bytes the control
            ' currently holds.
            OneEntity.FloorData = Ctr.GetFloorData
            Write_Floor(OneEntity)
            Message.Show(Lang.GetString("Message_OperationSuccess"), btn_WriteCard.Text)
        Catch ex As Exception
            Message.Show(ex.Message)
        End Try
    End Sub

    Private Sub btn_ReadCard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ReadCard.Click
        Try
            Dim OneEntity As PersonFloorAccessionEntity = Read_Floor()
            Ctr.SetValueForWrite(OneEntity.FloorData)
        Catch ex As Exception
            Message.Show(ex.Message)
        End Try
    End Sub
End Class
