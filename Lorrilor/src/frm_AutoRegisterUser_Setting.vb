' Builds a settings dialog for automatically registering users. It edits two things: the general
' options of the feature, and which group each department and each work title is assigned to. When
' the form loads, LoadData adds the general-options control and fills it through LoadConfig. It
' then reads groups, departments and titles from DBStore into two in-memory tables bound to the
' grids. Each grid's DataBindingComplete handler puts the stored group into every combo cell. On
' OK, the config values are written and the chosen group IDs are parsed back out of the cell text
' and saved through DBStore, after which the shared OnRefreshEvent is raised.
Imports Pub

Public Class frm_AutoRegisterUser_Setting

    Public Enum FeildType
        Department = 0
        Title = 1
    End Enum

    ''' <summary>
    ''' Hold the Name/ID/GroupID rows bound to the two grids; the binding handlers and LoadData both
    ''' read them.
    ''' </summary>
    Private DepGroupTable As DataTable
    Private TitleGroupTable As DataTable
    Private FirstItem As String = String.Empty
    ''' <summary>
    ''' Maps a GroupID to its display text "[GroupID]:Name", which is also the text of the combo
    ''' items, so a cell value can be set directly from a row's GroupID.
    ''' </summary>
    Private GroupCollection As New Dictionary(Of Integer, String)
    ''' <summary>
    ''' Created in LoadData; LoadConfig and btn_OK_Click dereference it, so LoadConfig must not run
    ''' before LoadData has assigned it.
    ''' </summary>
    Private ctr As AutoRunSettingControl = Nothing

    Public Sub New()

        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        For i As Integer = 1 To 4
            ' The four entries are numbered 1 to 4, and the stored config value is SelectedIndex +
            ' 1, so entry 1 is saved as "1".
            Me.cbo_Group_Dep.Items.Add(Pub.Lang.GetString("Form_Group_Name") & CStr(i))
            Me.cbo_Group_Title.Items.Add(Pub.Lang.GetString("Form_Group_Name") & CStr(i))
        Next

        dgv_Title.AutoGenerateColumns = False
        dgv_Department.AutoGenerateColumns = False
        ' Gives the name columns the header colour, setting them apart from the editable group
        ' column.
        Dep_Column_Name.DefaultCellStyle.BackColor = dgv_Department.ColumnHeadersDefaultCellStyle.BackColor
        Title_Column_Name.DefaultCellStyle.BackColor = dgv_Department.ColumnHeadersDefaultCellStyle.BackColor

        '格式化控件
        Formator.FormatForm(Me)
        For Each page As TabPage In Me.TabControl1.TabPages
            Formator.SetCommonBackColor(page)
        Next

        Formator.FormatDatagridview(dgv_Department)
        Formator.FormatDatagridview(dgv_Title)

        Me.SetLang()
    End Sub

    Private Sub frm_AutoRegisterUser_Setting_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.LoadData()
    End Sub

    Public Sub LoadData()
        ' Lets pending window messages run before the database loads start.
        Application.DoEvents()

        Try

            ctr = New AutoRunSettingControl
            ctr.Dock = DockStyle.Fill
            Tab_General.Controls.Add(ctr)


            ' Runs after ctr is created and added, because LoadConfig writes straight into ctr's
            ' properties.
            LoadConfig()

            Dim ColumnDepGroup As DataGridViewComboBoxColumn = dgv_Department.Columns("Dep_Column_Group")
            Dim ColumnTitleGroup As DataGridViewComboBoxColumn = dgv_Title.Columns("Title_Column_Group")

            ' Each group becomes "[ID]:Name" in both combo columns; btn_OK_Click later recovers
            ' the ID from the text between "[" and "]". A GroupID that appears twice gets only its
            ' first text in GroupCollection.
            Using Groups As DataTable = DBStore.LoadGroup("")
                If Not IsNothing(Groups) Then
                    For Each row As DataRow In Groups.Rows
                        Dim strGroup As String = "[" & row("GroupID") & "]:" & row("Name")
                        ColumnDepGroup.Items.Add(strGroup)
                        ColumnTitleGroup.Items.Add(strGroup)

                        If (String.IsNullOrEmpty(FirstItem)) Then
                            FirstItem = strGroup
                        End If

                        If Not GroupCollection.ContainsKey(row("GroupID")) Then
                            GroupCollection.Add(row("GroupID"), strGroup)
                        End If
                    Next
                End If

            End Using

            DepGroupTable = New DataTable
            Dim column As DataColumn
            column = New DataColumn
            column.ColumnName = "Name"
            column.DataType = GetType(String)
            DepGroupTable.Columns.Add(column)

            column = New DataColumn
            column.ColumnName = "ID"
            column.DataType = GetType(Integer)
            DepGroupTable.Columns.Add(column)

            column = New DataColumn
            column.ColumnName = "GroupID"
            column.DataType = GetType(Integer)
            DepGroupTable.Columns.Add(column)

            ' Copies only the three-column schema, since no rows have been added yet, so the title
            ' table has the same layout.
            TitleGroupTable = DepGroupTable.Copy()
            Using Departments As DataTable = DBStore.LoadDepartment("")
                If Not IsNothing(Departments) Then

                    ' First pass keeps only departments with an empty DepChild, which are the
                    ' top-level rows.
                    For Each dr As DataRow In Departments.Rows
                        If Not String.IsNullOrEmpty(dr("DepChild").ToString()) Then
                            Continue For
                        End If

                        Dim drNew As DataRow = DepGroupTable.NewRow()
                        drNew("Name") = dr("Department")
                        drNew("ID") = dr("DepartmentID")
                        drNew("GroupID") = dr("GroupID")
                        DepGroupTable.Rows.Add(drNew)

                    Next

                    ' Second pass inserts each child right below the first row named like its
                    ' department, shown as "Department\DepChild". It walks backwards so that each
                    ' insert at j + 1 pushes earlier inserts down. For example, children x at
                    ' index 2 and y at index 3 of parent A become A, A\x, A\y. A child whose
                    ' parent name has no row is left out.
                    For i As Integer = Departments.Rows.Count - 1 To 0 Step -1
                        Dim dr As DataRow
                        dr = Departments.Rows(i)
                        If Not String.IsNullOrEmpty(dr("DepChild").ToString()) Then
                            For j As Integer = 0 To DepGroupTable.Rows.Count - 1
                                If dr("Department") = DepGroupTable.Rows(j)("Name").ToString() Then

                                    Dim drNew As DataRow = DepGroupTable.NewRow()
                                    drNew("ID") = dr("DepartmentID")
                                    drNew("Name") = dr("Department") & "\" & dr("DepChild")
                                    drNew("GroupID") = dr("GroupID")
                                    DepGroupTable.Rows.InsertAt(drNew, j + 1)
                                    Exit For
                                End If
                            Next
                        End If
                    Next

                End If
            End Using

            Using dt As DataTable = DBStore.LoadTitle("")
                If Not IsNothing(dt) Then
                    For Each dr As DataRow In dt.Rows
                        ' Titles that are DBNull or empty are left out of the grid.
                        If dr("Title") Is DBNull.Value Then
                            Continue For
                        End If

                        If String.IsNullOrEmpty(CStr(dr("Title"))) Then
                            Continue For
                        End If

                        Dim drNew As DataRow = TitleGroupTable.NewRow()
                        drNew("ID") = dr("TitleID")
                        drNew("Name") = dr("Title")
                        drNew("GroupID") = dr("GroupID")
                        TitleGroupTable.Rows.Add(drNew)
                    Next
                End If
            End Using

            ' Binding raises DataBindingComplete, whose handlers fill the group cells from the
            ' tables.
            dgv_Department.DataSource = DepGroupTable
            dgv_Title.DataSource = TitleGroupTable

        Catch ex As Exception
            MyBox.Show(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' 加载配置文件
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub LoadConfig()
        Dim strDepGroup As String
        Dim strTitleGroup As String


        ' Only the exact value "1" enables the feature; anything else, including an empty value,
        ' disables it.
        Dim strValue As String = Pub.Func.GetNodeValue("AutoRegisterUser/IsEnabled")
        If strValue = "1" Then
            Me.ctr.IsEnabled = True
        Else
            Me.ctr.IsEnabled = False
        End If
        ctr.IsEnabledText = Pub.Lang.GetString("Form_AutoRegUser_Label_EnableFunction")


        ' Stored as text; an empty value falls back to "35".
        ctr.Interval = Pub.Func.GetNodeValue("AutoRegisterUser/Interval")
        If String.IsNullOrEmpty(ctr.Interval) Then
            ctr.Interval = "35"
        End If
        ctr.IntervalText = Pub.Lang.GetString("Form_AutoRegUser_Label_ExecuteInterval")

        strValue = Pub.Func.GetNodeValue("AutoRegisterUser/IsFromSelectedTerminal")
        If strValue = "1" Then
            Me.ctr.IsFromSelectedTerminal = True
        Else
            Me.ctr.IsFromSelectedTerminal = False
        End If
        ctr.TerminalIDList = Pub.Func.GetNodeChildrenValues("AutoRegisterUser/TerminalList")
        strDepGroup = Pub.Func.GetNodeValue("AutoRegisterUser/DepartmentGroup")

        ' Valid values "1" to "4" select index 0 to 3. Any other value selects index 1, which is
        ' the second entry.
        Select Case (strDepGroup)
            Case "1", "2", "3", "4"
                Me.cbo_Group_Dep.SelectedIndex = CInt(strDepGroup) - 1
            Case Else
                Me.cbo_Group_Dep.SelectedIndex = 1
        End Select

        strTitleGroup = Pub.Func.GetNodeValue("AutoRegisterUser/TitleGroup")

        ' Same mapping as for departments, but the fallback is index 2, the third entry. This
        ' keeps the two defaults apart, so the duplicate check in btn_OK_Click does not reject
        ' them.
        Select Case strTitleGroup
            Case "1", "2", "3", "4"
                Me.cbo_Group_Title.SelectedIndex = CInt(strTitleGroup) - 1
            Case Else
                Me.cbo_Group_Title.SelectedIndex = 2
        End Select

    End Sub

    Private Sub dgv_Department_DataBindingComplete(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles dgv_Department.DataBindingComplete
        ' For each grid row, the first table row with the same ID whose GroupID is known sets the
        ' combo text. If no table row matches, the cell stays empty, and btn_OK_Click then skips
        ' that row.
        For Each row As DataGridViewRow In dgv_Department.Rows
            Dim curCell As DataGridViewComboBoxCell = row.Cells("Dep_Column_Group")
            For i As Integer = 0 To DepGroupTable.Rows.Count - 1
                If DepGroupTable.Rows(i)("ID") = row.Cells("DepartmentID").Value Then
                    If Me.GroupCollection.ContainsKey(DepGroupTable.Rows(i)("GroupID")) Then
                        curCell.Value = Me.GroupCollection(DepGroupTable.Rows(i)("GroupID"))
                        Exit For
                    End If
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Mirrors the department handler, matching on the TitleID cell.
    ''' </summary>
    Private Sub dgv_Title_DataBindingComplete(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewBindingCompleteEventArgs) Handles dgv_Title.DataBindingComplete
        For Each row As DataGridViewRow In dgv_Title.Rows
            Dim curCell As DataGridViewComboBoxCell = row.Cells("Title_Column_Group")
            For i As Integer = 0 To TitleGroupTable.Rows.Count - 1
                If TitleGroupTable.Rows(i)("ID") = row.Cells("TitleID").Value Then
                    If GroupCollection.ContainsKey(TitleGroupTable.Rows(i)("GroupID")) Then
                        curCell.Value = GroupCollection(TitleGroupTable.Rows(i)("GroupID"))
                        Exit For
                    End If
                End If
            Next
        Next
    End Sub

    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click

        ' Both group choices are required, and they must differ; otherwise a message is shown and
        ' nothing is saved.
        If cbo_Group_Dep.SelectedIndex = -1 OrElse cbo_Group_Title.SelectedIndex = -1 Then
            MyBox.Show(Pub.Lang.GetString("Form_AutoRegUser_Message_SelectGroupFirst"), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        ElseIf cbo_Group_Title.SelectedIndex = cbo_Group_Dep.SelectedIndex Then
            MyBox.Show(Pub.Lang.GetString("Form_AutoRegUser_Message_SelectedGroupDuplicated"), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        Try

            ' The config values are written before the grid values are parsed. If parsing or the
            ' database update fails below, the config changes stay written while the error is
            ' shown.
            Pub.Func.WriteConfig("AutoRegisterUser/IsEnabled", IIf(Me.ctr.IsEnabled, "1", "0"))
            Pub.Func.WriteConfig("AutoRegisterUser/Interval", Me.ctr.Interval)

            Pub.Func.WriteConfig("AutoRegisterUser/IsFromSelectedTerminal", IIf(Me.ctr.IsFromSelectedTerminal, "1", "0"))
            Pub.Func.WriteConfig("AutoRegisterUser/DepartmentGroup", CStr(cbo_Group_Dep.SelectedIndex + 1))
            Pub.Func.WriteConfig("AutoRegisterUser/TitleGroup", CStr(cbo_Group_Title.SelectedIndex + 1))
            Pub.Func.WriteConfigChildrenValue(Me.ctr.ValueCollection, "AutoRegisterUser/TerminalList")

            Dim ht_Dep As New Dictionary(Of Integer, Integer)
            Dim str As String

            For Each dgvr As DataGridViewRow In dgv_Department.Rows
                str = dgvr.Cells("Dep_Column_Group").Value
                If String.IsNullOrEmpty(str) Then
                    Continue For
                End If
                ' Takes the text between the first character and "]". For example, "[12]:Sales"
                ' gives "12", which CInt turns into 12.
                str = str.Substring(1, str.IndexOf("]") - 1)

                ' A DepartmentID that appears in two grid rows makes Add throw, which jumps to the
                ' Catch and leaves the form open.
                ht_Dep.Add(dgvr.Cells("DepartmentID").Value, CInt(str))
            Next

            Dim ht_Title As New Dictionary(Of Integer, Integer)
            Dim titleStr As String
            For Each dgvr As DataGridViewRow In dgv_Title.Rows
                titleStr = dgvr.Cells("Title_Column_Group").Value
                If String.IsNullOrEmpty(titleStr) Then
                    Continue For
                End If
                titleStr = titleStr.Substring(1, titleStr.IndexOf("]") - 1)

                ht_Title.Add(dgvr.Cells("TitleID").Value, CInt(titleStr))
            Next

            ' Titles are updated before departments. The event is raised and the form closed only
            ' if both updates return without an exception.
            DBStore.UpdateTitle(ht_Title)
            DBStore.UpdateDepartment(ht_Dep)

            RaiseEvent OnRefreshEvent()
            Me.Close()

        Catch ex As Exception
            MyBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try


    End Sub

    ''' <summary>
    ''' Shared, so handlers attached to the class are notified after any instance saves.
    ''' </summary>
    Public Shared Event OnRefreshEvent()

    ''' <summary>
    ''' Fills all visible captions and column headers from the language resources; the constructor
    ''' calls it once.
    ''' </summary>
    Public Sub SetLang()
        Me.Text = Pub.Lang.GetString("Form_Button_Configure")
        Me.btn_OK.Text = Pub.Lang.GetString("Form_Button_OK")
        Me.btn_Cancel.Text = Pub.Lang.GetString("Form_Button_Cancel")
        Me.Tab_General.Text = Pub.Lang.GetString("Message_AutoRegUser_Item_General")
        Tab_Department.Text = Pub.Lang.GetString("Message_AutoRegUser_Item_DepartmentToGroup")
        Tab_Title.Text = Pub.Lang.GetString("Message_AutoRegUser_Item_WorkTitleToGroup")
        lbl_ToGroup_Department.Text = Pub.Lang.GetString("Message_AutoRegUser_Label_ToGroup")
        lbl_ToGroup_Title.Text = Pub.Lang.GetString("Message_AutoRegUser_Label_ToGroup")
        Me.Title_Column_Name.HeaderText = Pub.Lang.GetString("Form_WorkTitle_Name")
        Me.Title_Column_Group.HeaderText = Pub.Lang.GetString("Form_Group_Name")

        Me.Dep_Column_Name.HeaderText = Pub.Lang.GetString("Form_Department_Name")
        Me.Dep_Column_Group.HeaderText = Pub.Lang.GetString("Form_Group_Name")

    End Sub
End Class
