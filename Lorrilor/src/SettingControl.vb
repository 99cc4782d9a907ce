' A user control for editing an ordered list of strings. Typing a value and pressing add appends
' it, and the selected entry can be moved up, moved down or deleted. Changing the selection runs
' the selection handler, which enables only the buttons that fit the selected position. The Items
' property copies strings into and out of the list box, and the button captions come from Lang
' when the control is built outside the designer.
Imports Pub

Public Class SettingControl

    Private Sub SettingControl_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Called directly without a sender so the buttons start out matching the initial
        ' selection, normally none, which disables all three.
        lst_List_SelectedIndexChanged(Nothing, Nothing)
    End Sub

    Private Sub btn_Add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Add.Click
        ' Blank or whitespace-only input is refused, and focus goes back to the text box.
        If txt_Value.Text.Trim = "" Then
            txt_Value.Focus()
            Return
        End If

        Dim index As Integer
        ' If an equal entry already exists, it is selected and the input is highlighted instead of
        ' being added, so this button never adds a duplicate.
        For index = 0 To lst_List.Items.Count - 1
            If lst_List.Items(index) = txt_Value.Text.Trim Then
                txt_Value.Focus()
                txt_Value.SelectAll()
                lst_List.SelectedIndex = index
                Return
            End If
        Next

        lst_List.Items.Add(txt_Value.Text.Trim)
        txt_Value.Text = ""
        txt_Value.Focus()
    End Sub

    Private Sub btn_Up_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Up.Click
        ' Index 0, or -1 with nothing selected, cannot move up. For example, index 2 swaps with 1,
        ' and the selection follows the item to 1.
        If lst_List.SelectedIndex < 1 Then Return

        Dim index As Integer = lst_List.SelectedIndex
        Dim tmp As String = lst_List.Items(index - 1).ToString
        lst_List.Items(index - 1) = lst_List.Items(index).ToString
        lst_List.Items(index) = tmp
        lst_List.SelectedIndex = index - 1
    End Sub

    Private Sub btn_Down_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Down.Click
        ' The last item cannot move down. For example, with 4 items, index 3 is greater than 2, so
        ' it returns.
        If lst_List.SelectedIndex > lst_List.Items.Count - 2 Then Return

        Dim index As Integer = lst_List.SelectedIndex
        Dim tmp As String = lst_List.Items(index + 1).ToString
        lst_List.Items(index + 1) = lst_List.Items(index).ToString
        lst_List.Items(index) = tmp
        lst_List.SelectedIndex = index + 1
    End Sub

    Private Sub btn_Delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Delete.Click
        If lst_List.SelectedIndex <> -1 Then
            Dim index As Integer = lst_List.SelectedIndex
            lst_List.Items.RemoveAt(index)
            ' The following item shifts into the removed index and is selected if one exists.
            ' Deleting index 4 of 5 leaves no selection.
            If index <= lst_List.Items.Count - 1 Then
                lst_List.SelectedIndex = index
            End If
        End If
    End Sub

    Private Sub lst_List_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst_List.SelectedIndexChanged
        If lst_List.SelectedIndex = -1 Then
            btn_Up.Enabled = False
            btn_Down.Enabled = False
            btn_Delete.Enabled = False
        Else
            ' A sole item can only be deleted.
            If lst_List.Items.Count = 1 Then
                btn_Up.Enabled = False
                btn_Down.Enabled = False
                btn_Delete.Enabled = True
            Else
                If lst_List.SelectedIndex = 0 Then
                    btn_Up.Enabled = False
                    btn_Down.Enabled = True
                    btn_Delete.Enabled = True
                ElseIf lst_List.SelectedIndex = lst_List.Items.Count - 1 Then
                    btn_Up.Enabled = True
                    btn_Down.Enabled = False
                    btn_Delete.Enabled = True
                Else
                    btn_Up.Enabled = True
                    btn_Down.Enabled = True
                    btn_Delete.Enabled = True
                End If
            End If
        End If
    End Sub

    Public Property Items() As List(Of String)
        Get
            ' Builds a new list on each call, so changing the returned list does not change the
            ' control. Assign it back through the setter.
            Dim ret As New List(Of String)
            Dim index As Integer
            For index = 0 To lst_List.Items.Count - 1
                ret.Add(lst_List.Items(index).ToString)
            Next
            Return ret
        End Get
        Set(ByVal value As List(Of String))
            ' Replaces all entries with trimmed copies, and no duplicate check is made here.
            lst_List.Items.Clear()
            Dim index As Integer
            For index = 0 To value.Count - 1
                lst_List.Items.Add(value(index).Trim)
            Next
        End Set
    End Property

    Public Property Caption() As String
        Get
            Return lbl_Caption.Text
        End Get
        Set(ByVal value As String)
            lbl_Caption.Text = value
        End Set
    End Property

    Public Sub New()
        ' 此為設計工具所需的呼叫。
        InitializeComponent()
        ' 在 InitializeComponent() 呼叫之後加入任何初始設定。
        If Not Me.DesignMode Then
            ' Skipped in the designer, so Lang is only used at run time.
            SetLang()
        End If
    End Sub

    Public Sub SetLang()
        ' Public so captions can be refreshed later by calling it again.
        btn_Add.Text = Lang.GetString("Form_Button_Add")
        btn_Up.Text = Lang.GetString("Form_Button_MoveUp")
        btn_Down.Text = Lang.GetString("Form_Button_MoveDown")
        btn_Delete.Text = Lang.GetString("Form_Button_Delete")
    End Sub

End Class
