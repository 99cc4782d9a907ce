Imports Pub
Imports Pub.Format
Imports ZoneApp.DBEntity

''' <summary>
''' Adds a zone (Zone left Nothing) or modifies Zone: its name, note and the doors that lead in and
''' out of it. Raises OnRefresh after each save.
''' </summary>
Public Class frm_ZoneDefine_Add
    Inherits Form

    ''' <summary>Shared, so every zone screen and zone list reloads after a save.</summary>
    Public Shared Event OnRefresh()

    Public Zone As ZoneEntity = Nothing

    Private ReadOnly lbl_ZoneName As New Label
    Private ReadOnly txt_ZoneName As New TextBox
    Private ReadOnly lbl_Note As New Label
    Private ReadOnly txt_Note As New TextBox
    Private ReadOnly lbl_Door As New Label
    Private ReadOnly lst_Door As New CheckedListBox
    Private WithEvents btn_OK As New Button
    Private WithEvents btn_Cancel As New Button

    Public Sub New()
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ClientSize = New Size(360, 330)
        Place(lbl_ZoneName, 12, 15, 90)
        Place(txt_ZoneName, 110, 12, 236)
        Place(lbl_Note, 12, 45, 90)
        Place(txt_Note, 110, 42, 236)
        Place(lbl_Door, 12, 75, 90)
        Place(lst_Door, 110, 72, 236)
        lst_Door.Height = 210
        lst_Door.CheckOnClick = True
        txt_ZoneName.MaxLength = 200
        txt_Note.MaxLength = 500
        Place(btn_OK, 190, 292, 75)
        Place(btn_Cancel, 271, 292, 75)
        Me.AcceptButton = btn_OK
        Me.CancelButton = btn_Cancel
        LorrilorFormator.Formator.FormatForm(Me)
        SetLang()
    End Sub

    Private Sub Place(ByVal ctr As Control, ByVal X As Integer, ByVal Y As Integer, ByVal Width As Integer)
        ctr.Location = New Point(X, Y)
        ctr.Width = Width
        Me.Controls.Add(ctr)
    End Sub

    Private Sub frm_ZoneDefine_Add_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Try
            If IsNothing(Zone) Then
                Me.Text = Lang.GetString("Form_Button_Add")
            Else
                Me.Text = Lang.GetString("Form_Button_Modify")
                txt_ZoneName.Text = Zone.ZoneName
                txt_Note.Text = Zone.Note
            End If
            For Each row As DataRow In DBStore.LoadDoor().Rows
                Dim index As Integer = lst_Door.Items.Add("[" & row("DoorID") & "]" & row("Name").ToString)
                If Not IsNothing(Zone) AndAlso Zone.DoorIDList.Contains(CInt(row("DoorID"))) Then lst_Door.SetItemChecked(index, True)
            Next
        Catch ex As Exception
            Message.Show(ex.Message)
        End Try
    End Sub

    Private Sub btn_OK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_OK.Click
        If Not Pub.Verify.IsNotEmptyInTextBox(txt_ZoneName) Then Return
        Try
            Dim En As New ZoneEntity
            If Not IsNothing(Zone) Then En.ZoneID = Zone.ZoneID
            En.ZoneName = txt_ZoneName.Text.Trim
            En.Note = txt_Note.Text.Trim
            ' Reads the ID back out of the "[ID]Name" text, up to the first "]".
            For Each item As String In lst_Door.CheckedItems
                En.DoorIDList.Add(CInt(item.Substring(1, item.IndexOf("]") - 1)))
            Next
            DBStore.SaveZone(En)
            RaiseEvent OnRefresh()
            Me.DialogResult = DialogResult.OK
            Me.Close()
        Catch ex As Exception
            Message.Show(ex.Message)
        End Try
    End Sub

    Private Sub btn_Cancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Cancel.Click
        Me.Close()
    End Sub

    Private Sub SetLang()
        lbl_ZoneName.Text = Lang.GetString("Form_Zone_ZoneName")
        lbl_Note.Text = Lang.GetString("Form_Label_Note")
        lbl_Door.Text = Lang.GetString("Form_Door_Title")
        btn_OK.Text = Lang.GetString("Form_Button_OK")
        btn_Cancel.Text = Lang.GetString("Form_Button_Cancel")
    End Sub

End Class
