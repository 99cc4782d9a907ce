Imports System.Drawing.Printing

''' <summary>
''' Prints a grid: the pages are shown in a print preview, whose print button sends them to the
''' printer.
''' </summary>
Public Class Print

    Public Shared Sub PrintDGV(ByVal dgv As DataGridView, ByVal Title As String)
        Try
            Dim doc As New DataGridViewPrintDocument(dgv, Title)
            ' The page layout comes from the printer's paper; with no printer installed the
            ' preview could not lay out a page.
            If Not doc.PrinterSettings.IsValid Then Throw New InvalidPrinterException(doc.PrinterSettings)
            Using dlg As New PrintPreviewDialog
                dlg.Document = doc
                dlg.Text = Title
                dlg.ShowIcon = False
                dlg.WindowState = FormWindowState.Maximized
                dlg.ShowDialog()
            End Using
        Catch ex As Exception
            Message.Show(ex.Message, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

End Class

''' <summary>
''' The pages of a grid: the title on the first page, then on every page the column headers and as
''' many rows as fit, with the columns scaled to the page width. Only visible rows and columns are
''' printed, in display order.
''' </summary>
Public Class DataGridViewPrintDocument
    Inherits PrintDocument

    Private ReadOnly _Grid As DataGridView
    Private ReadOnly _Title As String
    Private _Columns As List(Of DataGridViewColumn)
    Private _Rows As List(Of DataGridViewRow)
    Private _RowIndex As Integer
    Private _PageNo As Integer

    Public Sub New(ByVal dgv As DataGridView, ByVal Title As String)
        _Grid = dgv
        _Title = Title
        DocumentName = Title
        Dim width As Integer = 0
        For Each col As DataGridViewColumn In dgv.Columns
            If col.Visible Then width += col.Width
        Next
        ' Wide grids read better across the page.
        DefaultPageSettings.Landscape = width > 700
    End Sub

    Protected Overrides Sub OnBeginPrint(ByVal e As PrintEventArgs)
        _Columns = New List(Of DataGridViewColumn)
        For Each col As DataGridViewColumn In _Grid.Columns
            If col.Visible Then _Columns.Add(col)
        Next
        _Columns.Sort(Function(a, b) a.DisplayIndex.CompareTo(b.DisplayIndex))
        _Rows = New List(Of DataGridViewRow)
        For Each row As DataGridViewRow In _Grid.Rows
            If row.Visible AndAlso Not row.IsNewRow Then _Rows.Add(row)
        Next
        _RowIndex = 0
        _PageNo = 0
        MyBase.OnBeginPrint(e)
    End Sub

    Protected Overrides Sub OnPrintPage(ByVal e As PrintPageEventArgs)
        MyBase.OnPrintPage(e)
        _PageNo += 1
        Dim g As Graphics = e.Graphics
        Dim bounds As Rectangle = e.MarginBounds
        Dim y As Single = bounds.Top

        Using titleFont As New Font(_Grid.Font.FontFamily, 14, FontStyle.Bold),
              headerFont As New Font(_Grid.Font, FontStyle.Bold),
              centre As New StringFormat,
              near As New StringFormat
            centre.Alignment = StringAlignment.Center
            centre.LineAlignment = StringAlignment.Center
            centre.Trimming = StringTrimming.EllipsisCharacter
            centre.FormatFlags = StringFormatFlags.NoWrap
            near.LineAlignment = StringAlignment.Center
            near.Trimming = StringTrimming.EllipsisCharacter
            near.FormatFlags = StringFormatFlags.NoWrap

            If _PageNo = 1 AndAlso Not String.IsNullOrEmpty(_Title) Then
                Dim titleHeight As Single = titleFont.GetHeight(g) + 10
                g.DrawString(_Title, titleFont, Brushes.Black, New RectangleF(bounds.Left, y, bounds.Width, titleHeight), centre)
                y += titleHeight
            End If

            Dim totalWidth As Integer = 0
            For Each col As DataGridViewColumn In _Columns
                totalWidth += col.Width
            Next
            Dim scale As Single = If(totalWidth > 0, CSng(bounds.Width / totalWidth), 1)
            Dim lineHeight As Single = _Grid.Font.GetHeight(g) + 6

            ' Column headers on every page.
            Dim x As Single = bounds.Left
            For Each col As DataGridViewColumn In _Columns
                Dim rect As New RectangleF(x, y, col.Width * scale, lineHeight)
                g.FillRectangle(Brushes.Gainsboro, rect)
                g.DrawRectangle(Pens.Black, rect.X, rect.Y, rect.Width, rect.Height)
                g.DrawString(col.HeaderText, headerFont, Brushes.Black, rect, centre)
                x += rect.Width
            Next
            y += lineHeight

            Dim printed As Integer = 0
            While _RowIndex < _Rows.Count
                Dim row As DataGridViewRow = _Rows(_RowIndex)
                Dim height As Single = lineHeight
                For Each col As DataGridViewColumn In _Columns
                    If TypeOf row.Cells(col.Index).FormattedValue Is Image Then height = Math.Max(height, row.Height)
                Next
                ' A row always goes on an empty page, even when it is taller than the page.
                If y + height > bounds.Bottom AndAlso printed > 0 Then Exit While
                x = bounds.Left
                For Each col As DataGridViewColumn In _Columns
                    Dim rect As New RectangleF(x, y, col.Width * scale, height)
                    g.DrawRectangle(Pens.Black, rect.X, rect.Y, rect.Width, rect.Height)
                    Dim value As Object = row.Cells(col.Index).FormattedValue
                    If TypeOf value Is Image Then
                        DrawImage(g, CType(value, Image), rect)
                    ElseIf value IsNot Nothing Then
                        g.DrawString(value.ToString, _Grid.Font, Brushes.Black, rect, near)
                    End If
                    x += rect.Width
                Next
                y += height
                _RowIndex += 1
                printed += 1
            End While

            g.DrawString(_PageNo.ToString, _Grid.Font, Brushes.Black, New RectangleF(bounds.Left, bounds.Bottom, bounds.Width, lineHeight), centre)
        End Using
        e.HasMorePages = _RowIndex < _Rows.Count
    End Sub

    Private Shared Sub DrawImage(ByVal g As Graphics, ByVal img As Image, ByVal rect As RectangleF)
        If img.Width <= 0 OrElse img.Height <= 0 Then Exit Sub
        Dim ratio As Single = Math.Min(rect.Width / img.Width, rect.Height / img.Height)
        Dim w As Single = img.Width * ratio
        Dim h As Single = img.Height * ratio
        g.DrawImage(img, rect.X + (rect.Width - w) / 2, rect.Y + (rect.Height - h) / 2, w, h)
    End Sub

End Class
