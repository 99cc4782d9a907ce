' A form for creating or editing a monitoring map: the user loads an image, clicks on it to place
' door markers (LightControl) picked through frm_Monitor_Map_Add_ChooseDoor, and saves the map
' with each marker's position to the database. The markers and the chooser share
' frm_Monitor_Map_Add_ChooseDoor.AvailableDoorList. A door leaves that pool when a marker takes it
' and returns when a marker is deleted, reassigned or cleared. Load refreshes the pool and
' subscribes to LightControl's shared action event, and FormClosing unsubscribes. OK turns the
' markers into MapPointEntity rows and calls AddMap or UpdateMap, then raises OnRefreshEvent.
Imports Lorrilor.DBData
Imports System.IO

Public Class frm_Monitor_Map_Add

#Region "field/property define"

    ''' <summary>
    ''' Load reads this, so it must be set before the form is shown. True enables image browsing and
    ''' saves through AddMap with the image bytes; False disables browsing and saves through
    ''' UpdateMap.
    ''' </summary>
    Public IsAdd As Boolean = True
    ''' <summary>
    ''' Read only by btn_OK in modify mode, to tell UpdateMap which map to overwrite.
    ''' </summary>
    Public MapID As Integer = 0

    ''' <summary>
    ''' Path of the last image that loaded without error; in add mode btn_OK reads the whole file
    ''' from here. ClearAll resets it.
    ''' </summary>
    Private strPhotoPath As String = String.Empty

#End Region

#Region "event define"
    ''' <summary>
    ''' Shared, so a listener can subscribe without holding this form. It is raised after every
    ''' successful save in either mode.
    ''' </summary>
    Public Shared Event OnRefreshEvent()
#End Region

#Region "Screen"

    ''' <summary>
    ''' Stays Size.Empty until ApplyConfig runs in Load. It sizes only markers placed by clicking,
    ''' not those passed to the constructor.
    ''' </summary>
    Private DoorIconSize As Size
#End Region

#Region "function define"
    ''' <summary>
    ''' Markers passed in are moved onto pic_Image, so btn_OK saves them together with markers added
    ''' later.
    ''' </summary>
    Public Sub New(Optional ByVal controlList As List(Of LightControl) = Nothing)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        SetLang()

        '将所有控件拖入panel
        If Not IsNothing(controlList) Then
            For Each ctr As LightControl In controlList
                pic_Image.Controls.Add(ctr)
            Next
        End If

        Formator.FormatForm(Me)
        Formator.FormatButton(btn_BrowseImage)
        Formator.FormatButton(btn_Cancel)
        Formator.FormatButton(btn_OK)
        Formator.FormatButton(btn_ClearAllDoor)

        pnl_Middle.Dock = DockStyle.Fill

    End Sub

    ''' <summary>
    ''' New markers take the door icon size frm_Monitor_Map_Setting saves (MonitorMap/DoorIconSizeMode:
    ''' the index 0 to 3 of 16, 24, 36 and 48 pixels, 24 when unset).
    ''' </summary>
    Public Sub ApplyConfig()
        ' Only "0", "2" and "3" have their own case; "1" and any other value fall through to 24 by
        ' 24.
        Select Case Pub.Func.GetNodeValue("MonitorMap/DoorIconSizeMode")
            Case "0"
                DoorIconSize = New Size(16, 16)
            Case "2"
                DoorIconSize = New Size(36, 36)
            Case "3"
                DoorIconSize = New Size(48, 48)
            Case Else
                DoorIconSize = New Size(24, 24)
        End Select
    End Sub

#End Region

#Region "event handle"
    ''' <summary>
    ''' The event is Shared, so a handler left attached would keep this closed form alive and keep
    ''' it reacting to marker actions.
    ''' </summary>
    Private Sub frm_Monitor_Map_Add_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        RemoveHandler LightControl.OnActionEvent, AddressOf handleLightAction
    End Sub

    Private Sub frm_Monitor_Map_Add_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' This runs inside the Try, so a failure only shows a message; ApplyConfig and the
            ' handler still run afterwards.
            frm_Monitor_Map_Add_ChooseDoor.RefreshDoorList()

            If IsAdd Then
                btn_BrowseImage.Enabled = True
                Me.Text = Pub.Lang.GetString("Form_Button_Add")
            Else
                btn_BrowseImage.Enabled = False
                Me.Text = Pub.Lang.GetString("Form_Button_Modify")
            End If
        Catch ex As Exception
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        ApplyConfig()

        ' Removing first means a repeated Load never attaches the handler twice; RemoveHandler of
        ' a handler that is not attached does nothing.
        RemoveHandler LightControl.OnActionEvent, AddressOf handleLightAction
        AddHandler LightControl.OnActionEvent, AddressOf handleLightAction
    End Sub

    Private Sub btn_BrowseImage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_BrowseImage.Click
        Dim fileDialog As OpenFileDialog = New OpenFileDialog
        fileDialog.Filter = "Image File(*.bmp;*.ico;*.jpg;*.jgeg;*.tif;*.tiff;*.png;*.gif)|*.bmp;*.ico;*.jpg;*.jgeg;*.tif;*.tiff;*.png;*.gif|All File|*.*"
        ' If the dialog is cancelled, the current image and path are left as they are.
        If fileDialog.ShowDialog <> Windows.Forms.DialogResult.OK Then Return

        Try
            pic_Image.Image = System.Drawing.Image.FromFile(fileDialog.FileName)

            Me.pic_Image.BorderStyle = Windows.Forms.BorderStyle.FixedSingle
            Me.strPhotoPath = fileDialog.FileName
        Catch ex As Exception
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            pic_Image.Image = Nothing
            Me.pic_Image.BorderStyle = Windows.Forms.BorderStyle.None
        End Try


    End Sub

    ''' <summary>
    ''' The event is shared, so this runs for any LightControl that raises it. Modify puts the old
    ''' door back into the pool before taking the new one out. Choosing door 7 for a marker on door
    ''' 5 returns 5 and removes 7. Choosing 5 again adds 5 and then removes it, leaving the pool as
    ''' it was.
    ''' </summary>
    Public Sub handleLightAction(ByVal ctr As LightControl, ByVal Action As LightControl.ActionType)
        Select Case Action
            Case LightControl.ActionType.Delete
                If Not frm_Monitor_Map_Add_ChooseDoor.AvailableDoorList.Contains(ctr.DoorID) Then
                    frm_Monitor_Map_Add_ChooseDoor.AvailableDoorList.Add(ctr.DoorID)
                End If

                pic_Image.Controls.Remove(ctr)
            Case LightControl.ActionType.Modify
                ' The chooser opens at the marker's bottom-right corner in screen terms, shifted
                ' by the form's position and a fixed vertical offset.
                Dim location As Point = New Point(ctr.Left + Me.Left + ctr.Width, ctr.Top + Me.Top + ctr.Height + 75)

                Dim doorSelectForm As New frm_Monitor_Map_Add_ChooseDoor(location)
                doorSelectForm.DoorID = ctr.DoorID
                If doorSelectForm.ShowDialog = Windows.Forms.DialogResult.OK Then
                    If Not frm_Monitor_Map_Add_ChooseDoor.AvailableDoorList.Contains(ctr.DoorID) Then
                        frm_Monitor_Map_Add_ChooseDoor.AvailableDoorList.Add(ctr.DoorID)
                    End If

                    ctr.DoorID = doorSelectForm.DoorID

                    If frm_Monitor_Map_Add_ChooseDoor.AvailableDoorList.Contains(ctr.DoorID) Then
                        frm_Monitor_Map_Add_ChooseDoor.AvailableDoorList.Remove(ctr.DoorID)
                    End If
                End If
                doorSelectForm.Dispose()
        End Select
    End Sub
    
    ''' <summary>
    ''' Only a left click on a loaded image adds a marker. The chooser's position is moved to the
    ''' middle of the working area when it falls too near the right or bottom edge. With a width of
    ''' 1920, X = 1700 is above 1640, so X becomes 960.
    ''' </summary>
    Private Sub pic_Image_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pic_Image.MouseClick
        If pic_Image.Image Is Nothing Then Return

        If e.Button = Windows.Forms.MouseButtons.Left Then
            Dim crt_Position As Point = New Point
            crt_Position.X = e.X + Me.Left
            crt_Position.Y = e.Y + 110

            Dim area As Rectangle = System.Windows.Forms.Screen.GetWorkingArea(Me)

            If crt_Position.X > area.Width - 280 Then crt_Position.X = area.Width / 2
            If crt_Position.Y > area.Height - 160 Then crt_Position.Y = area.Height / 2

            Dim doorSelectForm As New frm_Monitor_Map_Add_ChooseDoor(crt_Position)
            Try
                If doorSelectForm.ShowDialog = Windows.Forms.DialogResult.OK Then
                    ' The marker sits at the click point in pic_Image coordinates; X and Y record
                    ' the same point.
                    Dim crtControl As New LightControl(LightControl.EditMode.Edit)
                    crtControl.Location = New Point(e.X, e.Y)
                    crtControl.Cursor = Cursors.Default
                    crtControl.DoorID = doorSelectForm.DoorID
                    crtControl.X = e.X
                    crtControl.Y = e.Y
                    ' The door name comes from the chooser's default property, indexed by the
                    ' chosen door ID.
                    crtControl.DoorName = doorSelectForm(crtControl.DoorID)
                    crtControl.pic_Image.Size = DoorIconSize

                    pic_Image.Controls.Add(crtControl)
                    ' Taking the door out of the pool stops it from being placed twice;
                    ' List.Remove does nothing when the ID is absent.
                    frm_Monitor_Map_Add_ChooseDoor.AvailableDoorList.Remove(crtControl.DoorID)
                End If

            Catch ex As Exception
            Finally
                doorSelectForm.Dispose()
            End Try

        End If
    End Sub


    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        If pic_Image.Image Is Nothing Then
            MyBox.Show(Pub.Lang.GetString("Message_NoImage"), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            btn_BrowseImage.Focus()
            Return
        End If
        ' If the name box is empty, IsNotEmptyInTextBox returns False and nothing is saved.
        If Not Pub.Verify.IsNotEmptyInTextBox(txt_Name) Then Return

        Me.btn_OK.Enabled = False
        ' DoEvents lets the disabled button repaint before the database work; Finally enables it
        ' again even after an error.
        Windows.Forms.Application.DoEvents()
        Try
            '添加设备到Map
            Dim devicelist As List(Of Lorrilor.DBData.MapPointEntity) = New List(Of Lorrilor.DBData.MapPointEntity)
            ' Each child is cast to LightControl, so the panel is expected to hold only markers.
            For Each ctrLight As LightControl In pic_Image.Controls
                Dim addDevice As DBData.MapPointEntity = New DBData.MapPointEntity
                addDevice.DoorID = ctrLight.DoorID
                ' Location is saved rather than X and Y, so the saved point is where the marker
                ' sits now, after any move.
                addDevice.X = ctrLight.Location.X
                addDevice.Y = ctrLight.Location.Y

                devicelist.Add(addDevice)
            Next

            Dim map As MapEntity = New MapEntity
            map.Name = txt_Name.Text.Trim
            map.Note = txt_Note.Text.Trim

            ' Add mode reads the whole image file into memory: for a 1000-byte file the array's
            ' upper bound is 999, giving 1000 bytes. After AddMap the form is cleared for the next
            ' map. Modify mode leaves Photo unset, closes the form and then raises the event.
            If IsAdd Then
                '保存地图，设置地图路径
                Dim file As FileStream = New FileStream(strPhotoPath, FileMode.Open, FileAccess.Read)
                Dim bytPhoto(file.Length - 1) As Byte
                file.Read(bytPhoto, 0, file.Length)
                file.Close()
                file = Nothing

                map.Photo = bytPhoto

                '提交监控地图到数据库
                DBStore.AddMap(map, devicelist)
                Me.ClearAll()

                RaiseEvent OnRefreshEvent()
            Else
                map.MapID = MapID
                DBStore.UpdateMap(map, devicelist)
                Me.Close()

                RaiseEvent OnRefreshEvent()
            End If
        Catch ex As Exception
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Me.btn_OK.Enabled = True
        End Try

    End Sub

    ''' <summary>
    ''' Markers removed here do not give their doors back to AvailableDoorList, unlike the clear-all
    ''' button.
    ''' </summary>
    Public Sub ClearAll()
        txt_Name.Text = ""
        txt_Note.Text = ""
        pic_Image.Image = Nothing
        strPhotoPath = String.Empty
        pic_Image.BorderStyle = Windows.Forms.BorderStyle.None
        pic_Image.Controls.Clear()
        txt_Name.Focus()
    End Sub

    Private Sub pnl_Bottom_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pnl_Bottom.Resize
        ' Centres OK and Cancel as a pair with a 10-pixel gap. For a width of 400 and buttons 75
        ' wide: (400 - 150 - 10) \ 2 = 120, so Cancel starts at 205.
        btn_OK.Left = (pnl_Bottom.Width - btn_OK.Width * 2 - 10) \ 2
        btn_Cancel.Left = btn_OK.Left + btn_OK.Width + 10
    End Sub

    Private Sub pnl_Top_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pnl_Top.Resize
        ' The note box fills the width left beside its label, minus a 20-pixel margin, but is
        ' never narrower than the name box.
        txt_Note.Width = pnl_Top.Width - lbl_Description.Width - 20
        If txt_Note.Width < txt_Name.Width Then txt_Note.Width = txt_Name.Width
    End Sub

    ''' <summary>
    ''' The crosshair cursor and a two-second tooltip appear only once an image is loaded.
    ''' </summary>
    Private Sub pic_Image_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pic_Image.MouseHover
        Try
            If pic_Image.Image Is Nothing Then
                Return
            End If

            pic_Image.Cursor = Cursors.Cross
            ToolTip1.Show(Pub.Lang.GetString("Form_MonitorMap_Label_ClickToAddDoor"), pic_Image, 2000)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Walking backwards keeps RemoveAt from shifting the children not yet visited. Each removed
    ''' marker's door goes back to the pool once, and children that are not markers are kept.
    ''' </summary>
    Private Sub btn_ClearAllDoor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ClearAllDoor.Click
        Dim index As Integer = pic_Image.Controls.Count - 1

        While index >= 0
            If TypeOf pic_Image.Controls.Item(index) Is LightControl Then
                Dim tempLightControl As LightControl = pic_Image.Controls.Item(index)

                If Not frm_Monitor_Map_Add_ChooseDoor.AvailableDoorList.Contains(tempLightControl.DoorID) Then
                    frm_Monitor_Map_Add_ChooseDoor.AvailableDoorList.Add(tempLightControl.DoorID)
                End If

                pic_Image.Controls.RemoveAt(index)
            End If
            index -= 1
        End While
    End Sub

    ''' <summary>
    ''' Called from the constructor before formatting, so the controls hold their translated text
    ''' before Formator runs.
    ''' </summary>
    Public Sub SetLang()
        Me.lbl_Name.Text = Pub.Lang.GetString("Form_MonitorMap_MapName")
        Me.lbl_Description.Text = Pub.Lang.GetString("Form_MonitorMap_MapDescription")
        Me.lbl_Tip.Text = Pub.Lang.GetString("Form_MonitorMap_Label_ClickToAdd_MoveToChangeLocation")

        Me.btn_BrowseImage.Text = Pub.Lang.GetString("Form_MonitorMap_Button_BrowseMapFile")
        Me.btn_OK.Text = Pub.Lang.GetString("Form_Button_OK")
        Me.btn_Cancel.Text = Pub.Lang.GetString("Form_Button_Cancel")
        Me.btn_ClearAllDoor.Text = Pub.Lang.GetString("Form_MonitorMap_Button_ClearAllDoor")
    End Sub

    ''' <summary>
    ''' Closes without saving; FormClosing then detaches the shared marker handler.
    ''' </summary>
    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        Me.Close()
    End Sub

#End Region
End Class
