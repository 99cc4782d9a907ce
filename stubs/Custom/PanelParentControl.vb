' Stand-in for Custom.PanelParentControl of the maker's Custom library: the left bar's icon panel
' (MainInitialize.iniLeftBar). It holds groups of icon items (PanelChildControl), stacked from the
' top with the group added last uppermost; each group's header collapses and expands its icons.
Public Class PanelParentControl
    Inherits Panel

    Private ReadOnly _Items As New List(Of PanelChildControl)
    Private ReadOnly _IconSize As Define.IconSizeType

    Public Sub New(ByVal BackImage As Image, ByVal IconSize As Define.IconSizeType)
        _IconSize = IconSize
        Me.BackgroundImage = BackImage
        Me.BackgroundImageLayout = ImageLayout.Stretch
        Me.Dock = DockStyle.Fill
        Me.AutoScroll = True
    End Sub

    ''' <summary>The groups in the order they were added.</summary>
    Public ReadOnly Property Items(ByVal Index As Integer) As PanelChildControl
        Get
            Return _Items(Index)
        End Get
    End Property

    Public ReadOnly Property Count() As Integer
        Get
            Return _Items.Count
        End Get
    End Property

    ''' <summary>Adds a group titled Title; its icons are added with PanelChildControl.AddIcon.</summary>
    Public Function AddItem(ByVal Title As String) As PanelChildControl
        Dim item As New PanelChildControl(Title, _IconSize)
        _Items.Add(item)
        Me.Controls.Add(item)
        Return item
    End Function

End Class

''' <summary>One group of the icon panel: a header button and the icons below it.</summary>
Public Class PanelChildControl
    Inherits Panel

    Private ReadOnly btn_Header As New Button
    Private ReadOnly pnl_Icons As New FlowLayoutPanel
    Private ReadOnly _IconSize As Integer
    Private _Collapsed As Boolean = False

    Friend Sub New(ByVal Title As String, ByVal IconSize As Define.IconSizeType)
        _IconSize = CInt(IconSize)
        Me.Dock = DockStyle.Top
        Me.BackColor = Color.Transparent

        btn_Header.Text = Title
        btn_Header.Dock = DockStyle.Top
        btn_Header.Height = 26
        btn_Header.FlatStyle = FlatStyle.Flat
        AddHandler btn_Header.Click, AddressOf btn_Header_Click

        pnl_Icons.FlowDirection = FlowDirection.TopDown
        pnl_Icons.WrapContents = False
        pnl_Icons.Dock = DockStyle.Fill
        pnl_Icons.BackColor = Color.Transparent

        Me.Controls.Add(pnl_Icons)
        Me.Controls.Add(btn_Header)
        Relayout()
    End Sub

    ''' <summary>True hides the group's icons and leaves its header.</summary>
    Public Property Collapsed() As Boolean
        Get
            Return _Collapsed
        End Get
        Set(ByVal value As Boolean)
            _Collapsed = value
            Relayout()
        End Set
    End Property

    ''' <summary>Adds an icon with its caption; a click on it runs Click.</summary>
    Public Sub AddIcon(ByVal Text As String, ByVal Icon As Image, ByVal Click As EventHandler)
        Dim btn As New Button
        btn.Text = Text
        If Icon IsNot Nothing Then btn.Image = New Bitmap(Icon, _IconSize, _IconSize)
        btn.TextImageRelation = TextImageRelation.ImageAboveText
        btn.FlatStyle = FlatStyle.Flat
        btn.FlatAppearance.BorderSize = 0
        btn.BackColor = Color.Transparent
        btn.Size = New Size(120, _IconSize + 24)
        AddHandler btn.Click, Click
        pnl_Icons.Controls.Add(btn)
        Relayout()
    End Sub

    Private Sub btn_Header_Click(ByVal sender As Object, ByVal e As EventArgs)
        Me.Collapsed = Not _Collapsed
    End Sub

    Private Sub Relayout()
        pnl_Icons.Visible = Not _Collapsed
        Dim h As Integer = btn_Header.Height
        If Not _Collapsed Then
            For Each c As Control In pnl_Icons.Controls
                h += c.Height + c.Margin.Vertical
            Next
        End If
        Me.Height = h
    End Sub

End Class
