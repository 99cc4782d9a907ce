Public Class LorrilorBackupTypeControl

    ''' <summary>
    ''' Defaults to selected data, so IsWholeDatabase starts False.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.rad_SelectedData.Checked = True
        Me.SetLang()
    End Sub

    ''' <summary>
    ''' Both radios share one container, so setting True unchecks rad_SelectedData; setting False
    ''' checks rad_SelectedData.
    ''' </summary>
    Public Property IsWholeDatabase() As Boolean
        Get
            Return Me.rad_WholeDatabase.Checked
        End Get
        Set(ByVal value As Boolean)
            Me.rad_WholeDatabase.Checked = value
            Me.rad_SelectedData.Checked = Not value
        End Set
    End Property

    Public ReadOnly Property Description() As String
        Get
            Return Pub.Lang.GetString("Form_LorrilorBackup_Step_SelectType")
        End Get
    End Property

    Public Sub SetLang()
        Me.rad_SelectedData.Text = Pub.Lang.GetString("Form_LorrilorBackup_DataType_SelectedData")
        Me.rad_WholeDatabase.Text = Pub.Lang.GetString("Form_LorrilorBackup_DataType_Database")
    End Sub
End Class
