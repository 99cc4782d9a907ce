''' <summary>
''' Page of frm_Import_Lorrilor1_2 where the user picks the kinds of data to import: the backup
''' page's choices, and Map and CardHistory below them.
''' </summary>
Public Class SelectLorrilorItemToImportControl
    Inherits SelectLorrilorItemToBackupControl

    Private ReadOnly chk_Map As New CheckBox With {.AutoSize = True, .Name = "chk_Map", .TabIndex = 13, .UseVisualStyleBackColor = True}
    Private ReadOnly chk_CardHistory As New CheckBox With {.AutoSize = True, .Name = "chk_CardHistory", .TabIndex = 14, .UseVisualStyleBackColor = True}

    Public Sub New()
        MyBase.New()
        chk_Map.Text = Pub.Lang.GetString("Form_MonitorMap_Title")
        chk_CardHistory.Text = Pub.Lang.GetString("Form_ReportCardHistory_Title")
        ' One row each below Holiday, at the spacing the base page's rows have after scaling.
        Dim RowStep As Integer = chk_Holiday.Top - chk_TimeSet_TimeZone_Group_Door.Top
        chk_Map.Location = New Point(chk_Holiday.Left, chk_Holiday.Top + RowStep)
        chk_CardHistory.Location = New Point(chk_Holiday.Left, chk_Map.Top + RowStep)
        Me.Controls.Add(chk_CardHistory)
        Me.Controls.Add(chk_Map)
        btn_SelectAll.Top += 2 * RowStep
        btn_SelectNone.Top += 2 * RowStep
        Me.Name = "SelectLorrilorItemToImportControl"
        Me.Height += 2 * RowStep
    End Sub

    Public Property IsMap() As Boolean
        Get
            Return chk_Map.Checked
        End Get
        Set(ByVal value As Boolean)
            chk_Map.Checked = value
        End Set
    End Property

    Public Property IsCardHistory() As Boolean
        Get
            Return chk_CardHistory.Checked
        End Get
        Set(ByVal value As Boolean)
            chk_CardHistory.Checked = value
        End Set
    End Property

    Public Shadows ReadOnly Property Description() As String
        Get
            Return Pub.Lang.GetString("Form_ImportLorrilor1_2_Step_SelectData")
        End Get
    End Property
End Class
