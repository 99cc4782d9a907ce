' Lets the user pick event and alarm codes by moving nodes between two flat tree views: one for
' available codes and one for selected codes. The constructor fills the available tree from
' EventAlarmCodeList. Each node's name is the item's index, and its text is the item itself. Those
' names are what Value and ValueCollection report. The four button handlers move one node or all
' nodes across. The Value setter moves preselected codes over in code. SetLang fills the two list
' captions.
Imports Pub
Imports Pub.DortavoDefine

Public Class DortavoEventSelectorControl

    Public Sub New(Optional ByVal Description As String = "")
        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        If Me.DesignMode Then Exit Sub
        ' This step is skipped at design time, so the designer shows the bare layout with no
        ' formatting or entries.
        With Formator
            .SetCommonBackColor(Me)
            .FormatButton(btn_toLeft)
            .FormatButton(btn_toLeftAll)
            .FormatButton(btn_toRight)
            .FormatButton(btn_toRightAll)
        End With

        ' An empty description hides the label; any other text is shown above the lists.
        If Description = "" Then
            lbl_Description.Visible = False
        Else
            lbl_Description.Text = Description
            lbl_Description.Dock = DockStyle.Top
        End If

        TableLayoutPanel1.Dock = DockStyle.Fill
        Tree_Available.Dock = DockStyle.Fill
        Tree_Selected.Dock = DockStyle.Fill

        ' The name is the index as a string, so the third code gets name "2".
        For key As Integer = 0 To EventAlarmCodeList.Count - 1
            Tree_Available.Nodes.Add(CStr(key), EventAlarmCodeList.Item(key))
        Next

        Call SetLang()
    End Sub

    Public Property Value() As List(Of String)
        Get
            Value = New List(Of String)
            Dim key As Integer
            For key = 0 To Tree_Selected.Nodes.Count - 1
                Value.Add(Tree_Selected.Nodes(key).Name)
            Next
        End Get
        Set(ByVal value As List(Of String))
            ' Walks backward so RemoveAt(i) does not shift nodes still to be visited. Values with
            ' no matching available node are ignored, and nodes already selected stay selected.
            For i As Integer = Tree_Available.Nodes.Count - 1 To 0 Step -1
                If value.Contains(Tree_Available.Nodes(i).Name) Then
                    Tree_Selected.Nodes.Add(Tree_Available.Nodes(i).Name, Tree_Available.Nodes(i).Text)
                    Tree_Available.Nodes.RemoveAt(i)
                End If
            Next
            ' Sorts the selected nodes alphabetically by their text.
            Tree_Selected.Sort()
        End Set
    End Property

    Public ReadOnly Property ValueCollection() As Dictionary(Of String, String)
        Get
            ValueCollection = New Dictionary(Of String, String)
            Dim tn As TreeNode
            Dim Key As String
            For Each tn In Tree_Selected.Nodes
                ' A node named "3" yields key "C3" with value "3". Later nodes with the same name
                ' are skipped.
                Key = "C" & tn.Name
                If ValueCollection.ContainsKey(Key) Then Continue For
                ValueCollection.Add(Key, tn.Name)
            Next

        End Get
    End Property

    Public WriteOnly Property Description() As String
        Set(ByVal value As String)
            If Not String.IsNullOrEmpty(value) Then
                lbl_Description.Text = value
                lbl_Description.Visible = True
                lbl_Description.Dock = DockStyle.Top
            Else
                lbl_Description.Visible = False
            End If
        End Set
    End Property

    Private Sub btn_toRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_toRight.Click
        If IsNothing(Tree_Available.SelectedNode) Then Exit Sub
        ' Copies the name and text into a new node, then removes the original from the source
        ' tree.
        Tree_Selected.Nodes.Add(Tree_Available.SelectedNode.Name, Tree_Available.SelectedNode.Text)
        Tree_Available.Nodes.Remove(Tree_Available.SelectedNode)
        Tree_Available.Focus()
    End Sub

    Private Sub btn_toRightAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_toRightAll.Click
        Dim tn As TreeNode
        ' Copies every node first and clears afterwards, because removing nodes inside For Each
        ' would change the collection being walked.
        For Each tn In Tree_Available.Nodes
            Tree_Selected.Nodes.Add(tn.Name, tn.Text)
        Next
        Tree_Available.Nodes.Clear()
        Tree_Selected.Focus()
    End Sub

    Private Sub btn_toLeft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_toLeft.Click
        If Tree_Selected.SelectedNode Is Nothing Then Exit Sub
        Tree_Available.Nodes.Add(Tree_Selected.SelectedNode.Name, Tree_Selected.SelectedNode.Text)
        Tree_Selected.Nodes.Remove(Tree_Selected.SelectedNode)
        Tree_Selected.Focus()
    End Sub

    Private Sub btn_toLeftAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_toLeftAll.Click
        Dim tn As TreeNode
        For Each tn In Tree_Selected.Nodes
            Tree_Available.Nodes.Add(tn.Name, tn.Text)
        Next
        Tree_Selected.Nodes.Clear()
        Tree_Available.Focus()
    End Sub

    Public Sub SetLang()
        ' Captions come from resource keys, so calling this again re-reads them.
        lbl_AvailableEvent.Text = Lang.GetString("Console_DortavoEventSelector_Label_AvailableEvent")
        lbl_SelectedEvent.Text = Lang.GetString("Console_DortavoEventSelector_Label_SelectedEvent")

    End Sub

End Class
