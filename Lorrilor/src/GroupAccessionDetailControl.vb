''' <summary>
''' A user control that lists the doors an employee's groups may open and the time zone for each, in
''' the dgv_Detail grid. The public SetValue reads up to four group IDs from a grid row and removes
''' repeats. It passes them to the private SetValue, which first calls CheckZoneString so that
''' time-zone names are cached, then binds one of two tables. If group 1 is present, the table lists
''' every door as accessible in time zone 1. Otherwise it holds the groups' door rights, keeping one
''' row per door. Any exception is shown in a message box, and SetLang localises the label and
''' column headers.
''' </summary>
Public Class GroupAccessionDetailControl

#Region "初始化部分"
    ''' <summary>
    ''' Stays Nothing until the first SetValue call, when CheckZoneString fills it along with
    ''' DoorIDNameList; after that it is never reloaded.
    ''' </summary>
    Dim TimeZoneIDNameList As Dictionary(Of Integer, String) = Nothing
    Dim DoorIDNameList As Dictionary(Of Integer, String) = Nothing
    ''' <summary>
    ''' Built on the first group-1 lookup and reused afterwards, with its rows cleared each time.
    ''' </summary>
    Dim FullTbl As DataTable = Nothing

    Public Sub New()

        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        SetLang()
        ' Only the columns defined in the designer are shown, not one per column of the bound
        ' table.
        dgv_Detail.AutoGenerateColumns = False
    End Sub

#End Region

#Region "更新值"
    Public Sub SetValue(ByVal Row As DataGridViewRow)
        Dim GroupIDList As New List(Of Integer)
        Dim gid1, gid2, gid3, gid4 As Integer
        gid1 = Row.Cells("Group01").Value
        gid2 = Row.Cells("Group02").Value
        gid3 = Row.Cells("Group03").Value
        gid4 = Row.Cells("Group04").Value
        ' The first ID is always added and later ones only if new, so groups 3, 3, 0, 5 give the
        ' list 3, 0, 5; zero is dropped later.
        GroupIDList.Add(gid1)
        If Not GroupIDList.Contains(gid2) Then
            GroupIDList.Add(gid2)
        End If
        If Not GroupIDList.Contains(gid3) Then
            GroupIDList.Add(gid3)
        End If
        If Not GroupIDList.Contains(gid4) Then
            GroupIDList.Add(gid4)
        End If
        Call SetValue(GroupIDList, Row.Cells("EmployeeID").Value)
    End Sub

    Private Sub SetValue(ByVal GroupIDList As List(Of Integer), ByVal Emp As String)
        Try
            CheckZoneString()
            Dim i As Integer
            ' Walks backwards so RemoveAt does not shift entries not yet visited. Finding group 1
            ' anywhere ends the method with the full door list, whatever the other groups are.
            For i = GroupIDList.Count - 1 To 0 Step -1
                If GroupIDList(i) = 0 Then
                    '去掉组0
                    GroupIDList.RemoveAt(i)
                ElseIf GroupIDList(i) = 1 Then
                    '组1即列出所有能出的门
                    If FullTbl Is Nothing Then
                        FullTbl = New DataTable
                        For Each s As String In {"Name", "DoorID", "Accessible", "TimeZoneID", "TimeZoneIDName"}
                            Dim col = New DataColumn()
                            col.ColumnName = s
                            col.DataType = GetType(String)
                            FullTbl.Columns.Add(col)
                        Next
                    Else
                        FullTbl.Rows.Clear()
                    End If
                    Dim DoorTbl = DBStore.LoadDoor("")
                    For Each rowT As DataRow In DoorTbl.Rows
                        Dim newR As DataRow = FullTbl.NewRow()
                        Dim key As Integer
                        With newR
                            .Item("DoorID") = rowT.Item("DoorID")
                            .Item("Name") = rowT.Item("Name")
                            ' Group 1 grants every door, always in time zone 1.
                            .Item("Accessible") = True
                            .Item("TimeZoneID") = 1
                            key = 1
                            If TimeZoneIDNameList.ContainsKey(key) Then
                                .Item("TimeZoneIDName") = "[" & key & "]:" & TimeZoneIDNameList(key)
                            Else
                                .Item("TimeZoneIDName") = "[" & key & "]"
                            End If
                        End With
                        FullTbl.Rows.Add(newR)
                    Next
                    '将数据源设置为全部显示的Table
                    dgv_Detail.DataSource = Nothing
                    ' Clearing DataSource first makes the grid rebind even though FullTbl is the
                    ' same object as on the previous call.
                    dgv_Detail.DataSource = FullTbl

                    Exit Sub

                Else
                    '其余ID作为组处理
                End If
            Next

            Dim Tbl As DataTable = DBStore.LoadGroupAccessionDetail(GroupIDList)

            Dim aList As New List(Of Integer)
            Dim DoorID As Integer
            ' Walks backwards so removed rows do not disturb the index. For each door, the row
            ' with the highest index survives: if door 7 appears at rows 2 and 5, row 5 is kept
            ' and row 2 is removed.
            For i = Tbl.Rows.Count - 1 To 0 Step -1
                Dim row As DataRow = Tbl.Rows(i)
                DoorID = row.Item("DoorID")
                If Not aList.Contains(DoorID) Then
                    aList.Add(DoorID)
                Else
                    Tbl.Rows.RemoveAt(i)
                    Continue For
                End If
                ' The label reads "[3]:name" when time zone 3 is cached, or just "[3]" when it is
                ' not.
                Dim TimeZoneID As Integer = row.Item("TimeZoneID")
                If TimeZoneIDNameList.ContainsKey(TimeZoneID) Then
                    row.Item("TimeZoneIDName") = "[" & TimeZoneID & "]:" & TimeZoneIDNameList(TimeZoneID)
                Else
                    row.Item("TimeZoneIDName") = "[" & TimeZoneID & "]"
                End If
            Next
            dgv_Detail.DataSource = Nothing
            dgv_Detail.DataSource = Tbl
        Catch ex As Exception
            ' The message box is captioned with the control's Text, and the grid keeps whatever it
            ' was bound to before.
            Call MyBox.Show(ex.Message, Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub CheckZoneString()
        ' Both dictionaries are loaded together on first use only. Dictionary.Add throws on a
        ' repeated TimeZoneID or DoorID, and SetValue reports that as an error.
        If TimeZoneIDNameList Is Nothing Then
            TimeZoneIDNameList = New Dictionary(Of Integer, String)
            '从数据库加载时区表
            Dim Tbl As DataTable
            Tbl = DBStore.LoadTimeZone("")
            For Each row As DataRow In Tbl.Rows
                TimeZoneIDNameList.Add(row.Item("TimeZoneID"), row.Item("Name"))
            Next
            Tbl = Nothing

            DoorIDNameList = New Dictionary(Of Integer, String)
            ' The door table is disposed once its IDs and names have been copied.
            Using cdt = DBStore.LoadDoor("")
                For Each row As DataRow In cdt.Rows
                    DoorIDNameList.Add(row.Item("DoorID"), row.Item("Name"))
                Next
            End Using

        End If
    End Sub
#End Region

#Region "标题显示"
    Public Property Title() As String
        Get
            Return lbl_GroupDetail.Text
        End Get
        Set(ByVal Value As String)
            lbl_GroupDetail.Text = Value
        End Set
    End Property

    ''' <summary>
    ''' Shows or hides the title label without changing its text.
    ''' </summary>
    Public Property TitleVisible() As Boolean
        Get
            Return lbl_GroupDetail.Visible
        End Get
        Set(ByVal Value As Boolean)
            lbl_GroupDetail.Visible = Value
        End Set
    End Property

    ''' <summary>
    ''' Runs from the constructor and can be called again to relocalise. It overwrites any text set
    ''' through Title.
    ''' </summary>
    Public Sub SetLang()
        lbl_GroupDetail.Text = Pub.Lang.GetString("Form_Group_Label_GroupDetail")

        DoorIDDetail.HeaderText = Pub.Lang.GetString("Form_Door_DoorID")
        NameDetail.HeaderText = Pub.Lang.GetString("Form_Door_DoorName")
        AccessibleDetail.HeaderText = Pub.Lang.GetString("Form_Group_Accessible")
        TimeZoneIDDetail.HeaderText = Pub.Lang.GetString("Form_Group_AccessTimeZone")
    End Sub
#End Region

End Class
