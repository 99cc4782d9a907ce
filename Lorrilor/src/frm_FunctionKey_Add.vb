' Dialog for adding or modifying a function key definition, where the key is one of F1–F4 plus an
' optional number from 1 to 99. The constructor fills the pickers. The caller then sets IsAdd and,
' for modify, calls SetFKey before showing the form. On OK the key is turned into a single number,
' the trimmed text is saved through DBStore, and the shared OnRefresh event is raised.
Imports Pub

Public Class frm_FunctionKey_Add
    ''' <summary>
    ''' Read in Load, so it must be set before the form is shown; False locks both key pickers.
    ''' </summary>
    Public IsAdd As Boolean = True

    Public Sub New()
        MyBase.New()
        Me.InitializeComponent()
        Formator.FormatForm(Me)
        Me.SetLang()
        Me.ini()
    End Sub

    Private Sub ini()
        Me.cmbN1.Items.Clear()
        ' The blank first entry means no numeric suffix: index 0 adds nothing to the base number.
        Me.cmbN1.Items.Add(" ")
        Dim i As Integer
        For i = 1 To 99
            Me.cmbN1.Items.Add(i)
        Next

        For i = 1 To 4
            Me.cmbF.Items.Add("F" & i.ToString)
        Next
        Me.cmbF.SelectedIndex = 0
        Me.cmbN1.SelectedIndex = 0
    End Sub

    Private Sub frm_FunctionKey_Add_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If IsAdd Then
            Me.Text = Lang.GetString("Form_Button_Add")
        Else
            Me.Text = Lang.GetString("Form_Button_Modify")
            Me.cmbN1.Enabled = False
            Me.cmbF.Enabled = False
        End If
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If Not Verify.IsNotEmptyInTextBox(Me.txtDefine) Then
            Return
        End If
        Try
            Dim DefineData As Byte() = Tools.GetBytesFromString(Me.txtDefine.Text)
            ' The limit counts bytes from Tools.GetBytesFromString, not characters.
            If DefineData.Length > 15 Then
                Pub.Message.Show(Lang.GetString("Message_Number_OutOfRange"))
                Me.txtDefine.Focus()
                Me.txtDefine.SelectAll()
                Return
            End If
            Dim Number As Integer = 0
            Dim Define As String = Me.txtDefine.Text.Trim
            ' Base per F key: F1=1, F2=101, F3=201, F4=301. For example, F2 with 5 selected gives
            ' 101+5=106, and F2 with blank gives 101.
            Select Case Me.cmbF.SelectedIndex
                Case 0
                    Number = 1
                Case 1
                    Number = 101
                Case 2
                    Number = 201
                Case 3
                    Number = 301
            End Select
            Select Case Me.cmbN1.SelectedIndex
                Case -1, 0
                Case Else
                    Number += CInt(Me.cmbN1.Text)
            End Select

            If Me.IsAdd Then
                ' Duplicates are rejected only when adding; in modify mode the same AddFunctionKey
                ' call saves under the locked key's number.
                If DBStore.IsExistFunctionKeyDefinition(Number) Then
                    MyBox.Show(Lang.GetString("Message_Item_Existed"), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Me.cmbN1.Focus()
                    Return
                End If
            End If
            DBStore.AddFunctionKey(Number, Define)

            RaiseEvent OnRefresh()

            If Me.IsAdd Then
                Me.txtDefine.Text = String.Empty
                ' Advances to the next number so consecutive keys can be entered quickly; at 99
                ' focus returns to the combo instead.
                If Me.cmbN1.SelectedIndex < Me.cmbN1.Items.Count - 1 Then
                    Me.cmbN1.SelectedIndex += 1
                    Me.txtDefine.Focus()
                Else
                    Me.cmbN1.Focus()
                End If
            Else
                Me.Close()
            End If
        Catch ex As Exception
            Pub.Message.Show(ex.Message)
        End Try
    End Sub


    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub cmbN1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbN1.SelectedIndexChanged
        ' Each number change puts the cursor in the definition, ready to overwrite it.
        Me.txtDefine.Focus()
        Me.txtDefine.SelectAll()
    End Sub

    ''' <summary>
    ''' Shared, so listeners subscribe on the class rather than an instance; raised after every
    ''' successful save.
    ''' </summary>
    Public Shared Event OnRefresh()

    ''' <summary>
    ''' Accepts "F2" or "F2+5": the first two characters pick the F key, and the text after "+"
    ''' picks the number.
    ''' </summary>
    Public Sub SetFKey(ByVal FKey As String)
        Dim i As Integer = FKey.IndexOf("+")
        If i < 0 Then
            Me.cmbF.Text = FKey
            Me.cmbN1.SelectedIndex = 0
        Else
            Me.cmbF.Text = FKey.Substring(0, 2)
            Me.cmbN1.Text = FKey.Substring(i + 1)
        End If
    End Sub

    Public Sub SetLang()
        Me.btnOK.Text = Lang.GetString("Form_Button_OK")
        Me.btnCancel.Text = Lang.GetString("Form_Button_Cancel")
        Me.lblDefine.Text = Lang.GetString("Form_FunctionKey_FKeyDefinition")
        Me.lblFunctionKey.Text = Lang.GetString("Form_FunctionKey_FKey")
    End Sub

End Class
