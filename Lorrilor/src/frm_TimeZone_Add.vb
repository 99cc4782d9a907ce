' Edits one time zone record, whose schedule is a 128-byte table of 8 rows (seven weekdays, then
' holiday) by 16 slots, each byte holding a time set ID. Load fills the 16 slot combo boxes with
' the stored time sets and keeps the IDs in TIDList in the same order. Switching the day combo
' first writes the shown day's selections into ZoneData, then displays the new day's row. OK
' checks the ID, saves the visible day, stores the record through DBStore and raises the shared
' refresh event.
Imports System.Windows.Forms

Public Class frm_TimeZone_Add
    ''' <summary>
    ''' Read only in Load, so it must be set before the form is shown; when False, ZoneData must
    ''' already hold the 128-byte table.
    ''' </summary>
    Public IsAdd As Boolean = True
    Public ZoneData As Byte()

    ''' <summary>
    ''' Runs parallel to the items of every cbo_T combo, so item index i in any slot stands for
    ''' TIDList(i).
    ''' </summary>
    Private TIDList As New List(Of Integer)
    Public Sub New()
        InitializeComponent()
        Globals.Formator.FormatForm(Me)
        SetLang()
    End Sub

    Private Sub frm_TimeZone_Add_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If IsAdd Then
            Me.Text = Pub.Lang.GetString("Form_Button_Add")
            ' 8 day rows times 16 slots gives 128 bytes, all starting at 0.
            ZoneData = New Byte(127) {}
        Else
            txt_TimeZoneID.Enabled = False
            txt_TimeZoneID.TabStop = False
            Me.Text = Pub.Lang.GetString("Form_Button_Modify")
        End If
        Application.DoEvents()


        Try
            Dim dt As DataTable = DBStore.LoadTimeSet(String.Empty)
            If Not IsNothing(dt) Then
                Dim row As DataRow
                Dim stime, etime As DateTime
                Dim str As String
                Dim i As Integer
                Dim cbo As ComboBox
                For j = 0 To dt.Rows.Count - 1
                    row = dt.Rows(j)
                    stime = row("StartTime")
                    etime = row("EndTime")
                    str = String.Empty
                    ' Builds labels such as "[3]Morning(08:00-12:00)", where the time format
                    ' depends on the current culture.
                    str = "[" & row("TimeSetID") & "]" & row("Name") & "(" & stime.ToString("t") & "-" & etime.ToString("t") & ")"
                    ' The same label is added to all 16 combos so that their indices line up with
                    ' TIDList.
                    For i = 1 To 16
                        cbo = CType(grp_Detail.Controls("cbo_T" & i), ComboBox)
                        cbo.Items.Add(str)
                    Next
                    ' Appended in the same order as the combo items to keep that index alignment.
                    TIDList.Add(row("TimeSetID"))
                Next
            End If
        Catch ex As Exception
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        cbo_WeekDay.Items.Add(Pub.Lang.GetString("Week_Monday"))
        cbo_WeekDay.Items.Add(Pub.Lang.GetString("Week_Tuesday"))
        cbo_WeekDay.Items.Add(Pub.Lang.GetString("Week_Wednesday"))
        cbo_WeekDay.Items.Add(Pub.Lang.GetString("Week_Thursday"))
        cbo_WeekDay.Items.Add(Pub.Lang.GetString("Week_Friday"))
        cbo_WeekDay.Items.Add(Pub.Lang.GetString("Week_Saturday"))
        cbo_WeekDay.Items.Add(Pub.Lang.GetString("Week_Sunday"))
        ' The eighth entry, index 7, maps to bytes 112 to 127.
        cbo_WeekDay.Items.Add(Pub.Lang.GetString("Form_Holiday_Name"))


        ' This raises SelectedIndexChanged, which shows Monday's row; nothing is saved first
        ' because LastSelectedIndex still holds its sentinel.
        cbo_WeekDay.SelectedIndex = 0

    End Sub
    Private Sub cbo_WeekDay_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbo_WeekDay.SelectedIndexChanged
        ' Must run before LastSelectedIndex changes, or the old day's selections would be written
        ' into the new day's row.
        Me.SaveCurrentDay()
        LastSelectedIndex = cbo_WeekDay.SelectedIndex
        Dim k As Integer = cbo_WeekDay.SelectedIndex
        Dim cbo As ComboBox
        For i = 0 To 15
            cbo = CType(grp_Detail.Controls("cbo_T" & CStr(i + 1)), ComboBox)
            ' For Wednesday (k=2) and slot 6 (i=5), the byte is at 16*2+5 = 37.
            Dim ZID As Integer = ZoneData(16 * k + i)

            ' An ID not in TIDList, such as 0 in a fresh table, gives -1 and leaves the combo
            ' blank.
            cbo.SelectedIndex = GetComboxIndexByTimeZoneID(ZID)
        Next

    End Sub

    ''' <summary>
    ''' Integer.MinValue means no day row is on screen yet, so there is nothing to save.
    ''' </summary>
    Private LastSelectedIndex As Integer = Integer.MinValue
    Sub SaveCurrentDay()
        If LastSelectedIndex = Integer.MinValue Then Exit Sub
        Dim cbo As ComboBox
        For i = 0 To 15
            cbo = CType(grp_Detail.Controls("cbo_T" & CStr(i + 1)), ComboBox)
            ' A slot with no selection keeps its existing byte.
            If cbo.SelectedIndex >= 0 Then ZoneData(16 * LastSelectedIndex + i) = TIDList(cbo.SelectedIndex)
        Next
    End Sub
    Function GetComboxIndexByTimeZoneID(ByVal ZID As Integer) As Integer
        For i = 0 To TIDList.Count - 1
            If TIDList(i) = ZID Then
                Return i
            End If
        Next
        Return -1
    End Function
    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        If Not Pub.Verify.IsPureNumberInRangeInTextBoxAndNotEmpty(txt_TimeZoneID, 1, 119) Then
            Exit Sub
        End If
        ' The day-change handler saves only on a switch, so the currently visible day would
        ' otherwise be lost.
        SaveCurrentDay()
        Dim ET As New DBData.TimeZoneEntity
        ET.TimeZoneID = txt_TimeZoneID.Text.Trim
        ET.Name = txt_Name.Text.Trim
        ET.Note = txt_Note.Text.Trim
        ET.ZoneData = Me.ZoneData
        Try
            If IsAdd Then
                If DBStore.IsExistTimeZoneID(ET) Then
                    MyBox.Show(Pub.Lang.GetString("Message_Item_Existed"), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return
                Else
                    DBStore.AddTimeZone(ET)
                    RaiseEvent OnRefreshEvent()
                End If
                ' In add mode the form stays open and is reset for the next entry.
                Me.ClearAll()
            Else
                DBStore.UpdateTimeZone(ET)
                RaiseEvent OnRefreshEvent()
                Me.Close()
            End If
        Catch ex As Exception
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Sub ClearAll()
        txt_TimeZoneID.Text = String.Empty
        txt_Name.Text = String.Empty
        txt_Note.Text = String.Empty
        For i = 0 To ZoneData.Length - 1
            ZoneData(i) = 0
        Next
        ' The sentinel is reset first so that the previous selections are not written back over
        ' the zeroed table.
        LastSelectedIndex = Integer.MinValue
        If cbo_WeekDay.SelectedIndex <> 0 Then
            cbo_WeekDay.SelectedIndex = 0
        Else
            ' Setting index 0 when it is already 0 raises no event, so the handler is called
            ' directly to blank the combos.
            Call cbo_WeekDay_SelectedIndexChanged(Nothing, Nothing)
        End If
        txt_TimeZoneID.Focus()
    End Sub

    Sub SetLang()
        grp_Basic.Text = Pub.Lang.GetString("Form_TimeZone_Label_Basic")
        lbl_TimeZoneID.Text = Pub.Lang.GetString("Form_TimeZone_TimeZoneID")
        lbl_TimeZoneName.Text = Pub.Lang.GetString("Form_TimeZone_TimeZoneName")
        lbl_Note.Text = Pub.Lang.GetString("Form_TimeZone_Note")

        grp_Detail.Text = Pub.Lang.GetString("Form_TimeZone_Label_Detail")
        lblWeek.Text = Pub.Lang.GetString("Week_Name")

        Dim TimeSection As String = Pub.Lang.GetString("Form_TimeSet_Name")
        Dim pos As Integer
        For Each ctl As Control In grp_Detail.Controls
            If TypeOf (ctl) Is Label Then
                ' Labels without an underscore, such as lblWeek, give -1 and keep their text.
                pos = ctl.Name.IndexOf("_")
                If pos > 0 Then
                    ' A label named "lbl_3" becomes the time-set caption followed by "3".
                    ctl.Text = TimeSection & ctl.Name.Substring(pos + 1)
                End If
            End If
        Next
        btn_OK.Text = Pub.Lang.GetString("Form_Button_OK")
        btn_Cancel.Text = Pub.Lang.GetString("Form_Button_Cancel")

    End Sub

    ''' <summary>
    ''' Shared, so handlers attached through the class are notified from any instance of the form.
    ''' </summary>
    Public Shared Event OnRefreshEvent()

End Class
