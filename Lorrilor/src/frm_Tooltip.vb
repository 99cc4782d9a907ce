''' <summary>
''' Form given the shared back color when it is constructed; its ShowTip method switches Timer1 off.
''' </summary>
Public Class frm_Tooltip

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        Formator.SetCommonBackColor(Me)

    End Sub

    Private Sub frm_Tooltip_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub


    Public Sub ShowTip(ByVal ctr As Control, ByVal Message As String)
        Timer1.Enabled = False
    End Sub
End Class
