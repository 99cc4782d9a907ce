' Stand-in for the forms of the maker's ezClock time-attendance module that the client opens
' (frmMain's KQ menu): each opens titled with its string from cls_Lang; no attendance logic is
' rebuilt.

Public Class frm_kq_ruleDefine
    Inherits Form

    Public Sub New()
        Me.Text = cls_Lang.GetString("KQ_Rule_Define")
    End Sub

End Class

Public Class frm_kq_banbie
    Inherits Form

    Public Sub New()
        Me.Text = cls_Lang.GetString("KQ_SHIFT_Configure")
    End Sub

End Class

Public Class frm_kq_HolidaySetting
    Inherits Form

    Public Sub New()
        Me.Text = cls_Lang.GetString("KQ_Holiday_Setting")
    End Sub

End Class

Public Class frm_kq_paiban
    Inherits Form

    Public Sub New()
        Me.Text = cls_Lang.GetString("KQ_SHIFT_Batch")
    End Sub

End Class

Public Class frm_kq_unPaibanQuery
    Inherits Form

    Public Sub New()
        Me.Text = cls_Lang.GetString("KQ_QueryUnSHIFT")
    End Sub

End Class

Public Class frm_kq_paibanQuery
    Inherits Form

    Public Sub New()
        Me.Text = cls_Lang.GetString("KQ_QuerySHIFT")
    End Sub

End Class

Public Class frm_kq_signCard
    Inherits Form

    Public Sub New()
        Me.Text = cls_Lang.GetString("KQ_SignCard_Request")
    End Sub

End Class

Public Class frm_kq_Leave
    Inherits Form

    Public Sub New()
        Me.Text = cls_Lang.GetString("KQ_Leave_Request")
    End Sub

End Class

Public Class frm_kq_WorkOut
    Inherits Form

    Public Sub New()
        Me.Text = cls_Lang.GetString("KQ_Workout_Request")
    End Sub

End Class

Public Class frm_kq_Overwork
    Inherits Form

    Public Sub New()
        Me.Text = cls_Lang.GetString("KQ_Overtime_Request")
    End Sub

End Class

Public Class frm_report_KQ_analyze
    Inherits Form

    Public Sub New()
        Me.Text = cls_Lang.GetString("Report_Statistic")
    End Sub

End Class

Public Class frm_report_KQ_detail
    Inherits Form

    Public Sub New()
        Me.Text = cls_Lang.GetString("Report_Detail_Report")
    End Sub

End Class

Public Class frm_report_KQ_month
    Inherits Form

    Public Sub New()
        Me.Text = cls_Lang.GetString("Report_Month_Report")
    End Sub

End Class

Public Class frm_tool_ClearData
    Inherits Form

    Public Sub New()
        Me.Text = cls_Lang.GetString("Tool_Clear_Data")
    End Sub

End Class
