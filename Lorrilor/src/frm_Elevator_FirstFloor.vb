' Lets the user set an elevator start floor, saves it to the database and Para, then sends it for
' each entry of the constructor's dictionary. Loading shows the current Para value; OK validates,
' stores, then runs one request per entry through an executor dialog.
Option Explicit On

Imports TaldaLia
Imports TaldaLia.Request
Imports TaldaLia.Service

Public Class frm_Elevator_FirstFloor
    Private TerDic As Dictionary(Of Integer, String)
    Public Sub New(ByVal Dic As Dictionary(Of Integer, String))

        ' 此调用是设计器所必需的  
        InitializeComponent()
        ' Without a dictionary, OK stays disabled, so the send loop never meets Nothing.
        TerDic = Dic
        ' 在 InitializeComponent() 调用之后添加任何初始化  
        If Dic Is Nothing Then
            Me.btnOK.Enabled = False
        End If
        SetLang()
        Globals.Formator.FormatForm(Me)
    End Sub

    Private Sub frm_Lift_FirstFloor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            txt_Value.Text = Para.StartFloorNumber
        Catch ex As Exception
            Globals.MyBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If Not Pub.Verify.IsPureNumberInRangeAndNotEmpty(Me.txt_Value, -127, 127) Then
            Exit Sub
        End If
        Try
            Dim value As Integer
            value = CInt(txt_Value.Text.Trim)
            ' The range check accepts zero, but zero is saved and sent as 1.
            If value = 0 Then
                value = 1
            End If
            ' Storing happens before sending, so a later failure keeps the new value.
            Globals.DBStore.UpdateElevatorStartFloor(value)
            Para.StartFloorNumber = value

            Dim elements As New List(Of ExecuteArgz)
            ' Each key builds a request, paired with its string value.
            For Each kvp As KeyValuePair(Of Integer, String) In TerDic
                Dim request As New SetStartFloorRequest(kvp.Key, value)
                Dim element As New ExecuteArgz(kvp.Value, request)
                elements.Add(element)
            Next

            Dim posForm As Form = Executor.CreateForm(elements, Nothing, "")
            ' Modal, so this form closes only after the dialog returns.
            posForm.ShowDialog()

            Me.Close()
        Catch ex As Exception
            Globals.MyBox.Show(ex.Message)
        End Try
    End Sub

    Public Sub SetLang()
        Me.Text = Pub.Lang.GetString("Form_Elevator_Button_SetStartFloor")
        Me.lbl_Des.Text = Pub.Lang.GetString("Form_Elevator_Label_SetStartFloorAs")
        btnCancel.Text = Pub.Lang.GetString("Form_Button_Cancel")
        btnOK.Text = Pub.Lang.GetString("Form_Button_OK")
    End Sub
End Class
