''' <summary>
''' The entry details frm_Monitor_Map pops beside a door marker. An auto-closing tip closes itself
''' after tmr_AutoClose's interval; a manual one stays until its close button is clicked, or until
''' the map closes it to keep its count. Every close raises the shared OnClosedEvent, so the map
''' that lists the box can drop it.
''' </summary>
Public Class TipBox

    Public Shared Event OnClosedEvent(ByVal ctr As TipBox)

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        ' Hidden until Pop has sized and placed it.
        Me.Visible = False
    End Sub

    ''' <summary>
    ''' Shows Text under Title beside the marker, inside the map's client area.
    ''' </summary>
    Public Sub Pop(ByVal Text As String, ByVal Title As String, ByVal ctr As LightControl, Optional ByVal AutoClose As Boolean = True)
        Me.lbl_Title.Text = Title
        Me.lbl_Text.Text = Text

        Dim TextSize As Size = TextRenderer.MeasureText(Text, Me.lbl_Text.Font)
        Dim TitleSize As Size = TextRenderer.MeasureText(Title, Me.lbl_Title.Font)
        Me.Size = New Size(Math.Max(TextSize.Width + Me.lbl_Text.Padding.Horizontal, TitleSize.Width + Me.btn_Close.Width) + 8, _
                           TextSize.Height + Me.lbl_Text.Padding.Vertical + Me.pnl_Title.Height + 8)

        ' Right of the marker; left of it when the right side has no room.
        Dim x As Integer = ctr.Right
        Dim y As Integer = ctr.Top
        If Not IsNothing(Me.Parent) Then
            If x + Me.Width > Me.Parent.ClientSize.Width Then x = ctr.Left - Me.Width
            If y + Me.Height > Me.Parent.ClientSize.Height Then y = Me.Parent.ClientSize.Height - Me.Height
        End If
        If x < 0 Then x = 0
        If y < 0 Then y = 0
        Me.Location = New Point(x, y)

        Me.Visible = True
        Me.BringToFront()

        If AutoClose Then
            Me.tmr_AutoClose.Start()
        End If
    End Sub

    Public Sub Close()
        Me.tmr_AutoClose.Stop()
        If Not IsNothing(Me.Parent) Then Me.Parent.Controls.Remove(Me)
        RaiseEvent OnClosedEvent(Me)
        Me.Dispose()
    End Sub

    Private Sub tmr_AutoClose_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmr_AutoClose.Tick
        Me.Close()
    End Sub

    Private Sub btn_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Close.Click
        Me.Close()
    End Sub
End Class
