Public Class SetReportTemplateTitleControl


    Public Sub New()

        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

        ' Overrides the label texts set in InitializeComponent, so it must stay after that call.
        lbl_Name.Text = "报表标题"
        lbl_Note.Text = "说明"
        ' 在 InitializeComponent() 调用之后添加任何初始化。

    End Sub

End Class
