''' <summary>
''' Shows one clickable label per entry in Pub.DortavoDefine.EventAlarmCodeList and lets the user
''' pick each label's background colour. EventColor's setter rebuilds the labels from a map of list
''' index to ARGB value, and its getter reads the map back from the labels' names and colours.
''' Hovering paints a label Coral after saving its real colour in one shared field. Leaving restores
''' it, and clicking opens a colour dialog that updates both the label and that saved colour.
''' </summary>
Public Class DortavoEventColorControl

    Sub New()

        ' 此為設計工具所需的呼叫。
        InitializeComponent()
        Panel1.Dock = DockStyle.Fill
        Formator.SetCommonBackColor(Me)

    End Sub

    Public Property EventColor() As Dictionary(Of Integer, Integer)
        Get
            Dim colors As New Dictionary(Of Integer, Integer)

            For Each l As Label In Panel1.Controls
                ' The index comes from the name after the "lbl" prefix, so "lbl5" gives key 5.
                colors.Add(CInt(l.Name.Substring(3)), l.BackColor.ToArgb)

            Next

            Return colors
        End Get
        Set(ByVal value As Dictionary(Of Integer, Integer))
            If value Is Nothing Then
                Throw New ArgumentNullException
            End If

            Dim index As Integer
            Dim lbl As Label
            ' Disposing a control removes it from Panel1.Controls, so index 0 always holds the
            ' next one left.
            While Panel1.Controls.Count > 0
                Panel1.Controls(0).Dispose()
            End While
            ' Labels are added in reverse because the last Top-docked control added ends up
            ' topmost, so index 0 appears first.
            For index = Pub.DortavoDefine.EventAlarmCodeList.Count - 1 To 0 Step -1
                lbl = New Label
                lbl.Name = "lbl" & index.ToString
                lbl.Text = Pub.DortavoDefine.EventAlarmCodeList(index)
                lbl.Dock = DockStyle.Top
                lbl.Cursor = Cursors.Hand
                lbl.TextAlign = ContentAlignment.MiddleLeft
                ' Indexes missing from the map default to white, and extra keys are ignored.
                If value.ContainsKey(index) Then
                    lbl.BackColor = Color.FromArgb(value(index))
                Else
                    lbl.BackColor = Color.White
                End If
                AddHandler lbl.MouseEnter, AddressOf Label_MouseEnter
                AddHandler lbl.MouseLeave, AddressOf Label_MouseLeave
                AddHandler lbl.MouseClick, AddressOf Label_MouseClick
                Panel1.Controls.Add(lbl)
            Next
        End Set
    End Property

    Private tmpOriginalEventColor As Color
    Private Sub Label_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim s As Label = CType(sender, Label)
        ' This holds the real colour while the label shows Coral during the hover.
        tmpOriginalEventColor = s.BackColor
        s.BackColor = Color.Coral
    End Sub

    Private Sub Label_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim s As Label = CType(sender, Label)
        s.BackColor = tmpOriginalEventColor
    End Sub

    Private Sub Label_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim s As Label = CType(sender, Label)
        Using d As New ColorDialog
            d.Color = tmpOriginalEventColor
            d.FullOpen = True

            If d.ShowDialog = Windows.Forms.DialogResult.OK Then
                s.BackColor = d.Color
                ' Saving the chosen colour here keeps MouseLeave from restoring the old one.
                tmpOriginalEventColor = d.Color
            End If
        End Using
    End Sub
End Class
