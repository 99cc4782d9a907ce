Imports TaldaLia.Entity
Imports System.IO
''' <summary>
''' One camera snapshot in the captured-image column of frm_Monitor_Map: the picture with the
''' time, door, person and event under it.
''' </summary>
Public Class RealtimeMapImageControl
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Formator.SetCommonBackColor(Me)
    End Sub

    Public Sub SetValue(ByVal En As IPCameraCapturedInJPEGEntity)
        Try
            ' The bitmap is copied so the stream can be closed.
            If Not IsNothing(En.CapturedImageBytes) Then
                Using ms As New MemoryStream(En.CapturedImageBytes)
                    Using img As Image = Image.FromStream(ms)
                        Me.pic_Captured.Image = New Bitmap(img)
                    End Using
                End Using
            ElseIf Not IsNothing(En.CapturedImage) Then
                Me.pic_Captured.Image = CType(En.CapturedImage.Clone, Image)
            Else
                Me.pic_Captured.Image = Nothing
            End If

            Me.lbl_Caption.Text = En.EntryDate.ToString & vbNewLine & En.DoorName & "  " & En.UserName & vbNewLine & En.EventAlarmCode
        Catch ex As Exception
            WriteLog("RealtimeMapImage.SetValue", ex.Message)
        End Try
    End Sub
End Class
