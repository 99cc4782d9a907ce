''' <summary>
''' Each overload opens a frmExport set to a FileType and hands it the grid; they differ only in
''' file type, back-colour export, a preset file name, or calling ExportBackground instead of
''' Export.
''' </summary>
Public Class Export
    Public Enum FileType
        Text
        Excel
        TextOrExcel
        Access
    End Enum

    Public Shared Sub ExportDGV(ByRef dgv As DataGridView)
        ' Defaults to TextOrExcel with an empty file name.
        Dim frm As New frmExport(FileType.TextOrExcel)
        frm.Export(dgv, "")
    End Sub
    Public Shared Sub ExportDGV(ByRef dgv As DataGridView, ByVal T As FileType)
        Dim frm As New frmExport(T)
        frm.Export(dgv, "")
    End Sub
    Public Shared Sub ExportDGVWithBackcolor(ByRef dgv As DataGridView, ByVal T As FileType)
        Dim frm As New frmExport(T)
        frm.ExportBackColor = True
        frm.Export(dgv, "")
    End Sub
    Public Shared Sub ExportDGV(ByRef dgv As DataGridView, ByVal FileName As String)
        ' Supplying a file name fixes the type to Excel.
        Dim frm As New frmExport(FileType.Excel)
        frm.Export(dgv, FileName)
    End Sub

    ''' <summary>
    ''' 增加界面不弹出，后台直接输出，而且可以用指定文件名
    ''' </summary>
    Public Shared Sub ExportDGV(ByRef dgv As DataGridView, ByVal T As FileType, ByVal Filename As String, ByVal IsBackground As Boolean)
        Dim frm As New frmExport(T)
        frm.ExportBackground(dgv, Filename)
    End Sub
End Class
