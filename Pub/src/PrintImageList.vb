' Prints a list of images as a photo sheet through a print preview dialog, placing them left to
' right in rows and wrapping to new rows and pages. Print stores the images and title in shared
' fields, sets the margins, and attaches the BeginPrint and PrintPage handlers only while the
' dialog and print job run. BeginPrint resets the page number, image index and new-page flag.
' PrintPage then draws from the shared RowPos index onward and returns early with HasMorePages set
' when a page fills, so the next call resumes at the image that did not fit. All state is shared,
' so calls to Print must not overlap.
Option Strict On
Friend Class PrintImageList

    Private Shared printDoc As New System.Drawing.Printing.PrintDocument()
    Private Shared StrFormat As System.Drawing.StringFormat
    Private Shared StrHeaderFormat As System.Drawing.StringFormat
    Private Shared StrFormatComboBox As System.Drawing.StringFormat
    Private Shared CellButton As System.Windows.Forms.Button
    Private Shared CellCheckBox As System.Windows.Forms.CheckBox
    Private Shared CellComboBox As System.Windows.Forms.ComboBox
    Private Shared ColumnLefts As New System.Collections.ArrayList()
    Private Shared ColumnWidths As New System.Collections.ArrayList()
    Private Shared ColumnTypes As New System.Collections.ArrayList()

    Private Shared TotalWidth As Integer
    ''' <summary>
    ''' Index of the next image to draw; it persists across PrintPage calls so each page continues
    ''' from the image the previous page could not fit.
    ''' </summary>
    Private Shared RowPos As Integer
    ''' <summary>
    ''' True at the start of each page; it tells PrintPage to reset the position to the top-left and
    ''' to draw the title block when on page one.
    ''' </summary>
    Private Shared NewPage As Boolean
    Private Shared PageNo As Integer
    Private Shared CellHeight As Integer
    Private Shared RowsPerPage As Integer
    Private Shared ReportTitle As String = ""
    Private Shared strReportName As String
    Private Shared CompanyTitle As String
    Private Shared SelectedColumns As New List(Of String)
    Private Shared AvailableColumns As New List(Of String)
    Private Shared PrintAllRows As Boolean = True
    Private Shared FitToPageWidth As Boolean = True
    Private Shared HeaderHeight As Integer = 0
    Private Shared PageCount As Integer = 0
    ''' <summary>
    ''' Set by Print; PrintPage reads the images from it by index RowPos.
    ''' </summary>
    Private Shared ImageList As List(Of System.Drawing.Image) = Nothing

    Private Shared DefaultFont As New Font("宋体", 12, FontStyle.Regular)

    Private Shared TotalPages As Integer = 1
    Private Shared ReadOnly PageSize As Integer = 6 * 4  '一页显示照片数量

    ''' <summary>
    ''' Cleared by Print so PrintPage computes IniLeft once per print from the first image's width,
    ''' then reuses it for every page and for both the preview and the printing pass.
    ''' </summary>
    Private Shared IsIni As Boolean = False
    ''' <summary>
    ''' Left edge of the first image in every row, chosen so the columns that fit across the page
    ''' are roughly centered.
    ''' </summary>
    Private Shared IniLeft As Integer = 0

    Public Shared Sub Print(ByVal ImageLst As List(Of System.Drawing.Image), ByVal ReportName As String)
        ReportTitle = ReportName

        ' Forces the horizontal layout to be recomputed for this image list.
        IsIni = False

        Try
            strReportName = ReportName

            ImageList = ImageLst

            ' PageSettings margins are in hundredths of an inch.
            printDoc.DefaultPageSettings.Margins.Left = 45
            printDoc.DefaultPageSettings.Margins.Top = 50
            printDoc.DefaultPageSettings.Margins.Right = 40
            printDoc.DefaultPageSettings.Margins.Bottom = 30
            printDoc.DefaultPageSettings.Landscape = False
            'create a print preview dialog
            Using PrintPreview As New System.Windows.Forms.PrintPreviewDialog()
                PrintPreview.ShowIcon = False
                PrintPreview.Document = printDoc
                ' Handlers are attached per call and removed on every exit path, so repeated Print
                ' calls do not stack duplicate handlers.
                AddHandler printDoc.BeginPrint, AddressOf PrintDoc_BeginPrint
                AddHandler printDoc.PrintPage, AddressOf PrintDoc_PrintPage

                ' The preview renders the document first; printDoc.Print sends the job only when
                ' the dialog closes with OK, and Exit Sub still runs the Finally block.
                If PrintPreview.ShowDialog() <> DialogResult.OK Then
                    RemoveHandler printDoc.BeginPrint, AddressOf PrintDoc_BeginPrint
                    RemoveHandler printDoc.PrintPage, AddressOf PrintDoc_PrintPage
                    Exit Sub
                End If
                ' This is a second full rendering pass: BeginPrint resets the page state, but
                ' IsIni stays True, so IniLeft from the preview is reused.
                printDoc.Print()
                RemoveHandler printDoc.BeginPrint, AddressOf PrintDoc_BeginPrint
                RemoveHandler printDoc.PrintPage, AddressOf PrintDoc_PrintPage
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message,
                            "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            RemoveHandler printDoc.BeginPrint, AddressOf PrintDoc_BeginPrint
            RemoveHandler printDoc.PrintPage, AddressOf PrintDoc_PrintPage
        End Try
    End Sub

    Private Shared Sub PrintDoc_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs)
        Try
            'setup the print format
            StrFormat = New StringFormat()
            StrFormat.Alignment = StringAlignment.Near
            StrFormat.LineAlignment = StringAlignment.Center
            StrFormat.Trimming = StringTrimming.EllipsisCharacter
            StrFormat.FormatFlags = StringFormatFlags.LineLimit
            StrHeaderFormat = New StringFormat()
            StrHeaderFormat.Alignment = StringAlignment.Center
            StrHeaderFormat.LineAlignment = StringAlignment.Center
            StrHeaderFormat.Trimming = StringTrimming.EllipsisCharacter
            StrFormatComboBox = New StringFormat()
            StrFormatComboBox.LineAlignment = StringAlignment.Center
            StrFormatComboBox.FormatFlags = StringFormatFlags.NoWrap
            StrFormatComboBox.Trimming = StringTrimming.EllipsisCharacter

            ColumnLefts.Clear()
            ColumnWidths.Clear()
            ColumnTypes.Clear()
            RowsPerPage = 0
            CellButton = New Button()
            CellCheckBox = New CheckBox()
            CellComboBox = New ComboBox()
            ' Restarting at page 1 and image 0 here lets the same document be rendered again after
            ' the preview pass.
            PageNo = 1
            NewPage = True
            RowPos = 0
        Catch ex As Exception
            MessageBox.Show(ex.Message,
                 "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Shared Sub PrintDoc_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        Dim top As Integer = e.MarginBounds.Top
        Dim left As Integer = e.MarginBounds.Left
        Dim PrevWidth As Integer = 0
        Dim RowHeight As Integer = 0
        Try
            If Not IsIni Then
                ' Layout assumes the images share the first image's width; an empty list throws
                ' here, and the Catch below shows the message.
                Dim ImageWidth As Integer = ImageList(0).Size.Width  '图片大小
                Dim PageWidth As Integer = e.PageBounds.Width
                Dim ColumnCount As Integer = 1
                ' Adds columns spaced 20 apart until the width left over is no more than one
                ' image, then halves that leftover for the left edge; the loop stops after 20
                ' columns. Example: page 850 wide, images 250 wide: 1 column leaves 600, 2 leave
                ' 330, 3 leave 60, so IniLeft = 30.
                Do
                    Dim RestOfPage = PageWidth - (ColumnCount * ImageWidth + (ColumnCount - 1) * 20)
                    If RestOfPage <= ImageWidth Then
                        IniLeft = CInt(RestOfPage / 2)
                        Exit Do
                    End If

                    ColumnCount += 1
                    If ColumnCount > 20 Then Exit Do
                Loop

                ' A zero or negative leftover, which happens once the columns overfill the page,
                ' falls back to the left margin.
                If IniLeft <= 0 Then
                    IniLeft = e.MarginBounds.Left
                End If

                IsIni = True
            End If

            ' Each pass places one image; the loop ends when every image is drawn, or returns
            ' early when the page is full.
            While RowPos <= ImageList.Count - 1
                Dim CurrImage As Image = ImageList(RowPos)
                Dim PicSize As Size = CurrImage.Size

                If NewPage Then
                    left = IniLeft
                    top = e.MarginBounds.Top
                Else
                    '调整水平剩余
                    left += PrevWidth + 20
                End If

                Dim NewRight As Integer = left
                NewRight += PicSize.Width
                ' Wraps against the page edge (PageBounds), not the right margin. Rows are spaced
                ' by the tallest image in the row plus 30.
                If NewRight > e.PageBounds.Width Then
                    left = IniLeft
                    top += RowHeight + 30
                    RowHeight = 0
                End If

                ' An image that would reach the bottom margin ends the page without advancing
                ' RowPos, so it is the first image drawn on the next page. The first image on a
                ' page is always drawn.
                If Not NewPage AndAlso top + PicSize.Height >= (e.MarginBounds.Height + e.MarginBounds.Top) Then
                    DrawFooter(e, RowsPerPage)
                    NewPage = True
                    PageNo += 1
                    e.HasMorePages = True
                    Return
                End If


                'Draw header
                If NewPage Then

                    ' Draw Report Title
                    If PageNo = 1 Then
                        ' The title and print date appear only on page 1 and push the first row
                        ' down by their measured heights plus padding.
                        Dim ReportTitleFont As New Font("宋体", 28, FontStyle.Bold)
                        top += 15
                        ' The title is centered on the full page width using its measured width.
                        e.Graphics.DrawString(ReportTitle, ReportTitleFont, Brushes.Black,
                                            (e.PageBounds.Width - e.Graphics.MeasureString(ReportTitle, ReportTitleFont, e.MarginBounds.Width).Width) / 2,
                                 top)
                        top = CInt(top + (e.Graphics.MeasureString(ReportTitle, ReportTitleFont, e.MarginBounds.Width).Height + 5))
                        ReportTitleFont.Dispose()

                        ' Draw Report Date
                        Dim ReportDate As String = "打印日期:" & DateTime.Now.ToString("d")
                        Dim ReportDateFont As New Font("宋体", 18, FontStyle.Regular)
                        ' The date is right-aligned against the right margin.
                        e.Graphics.DrawString(ReportDate, ReportDateFont, Brushes.Black,
                                 e.MarginBounds.Left + (e.MarginBounds.Width - e.Graphics.MeasureString(ReportDate, ReportDateFont, e.MarginBounds.Width).Width),
                                        top)
                        top = CInt(top + e.Graphics.MeasureString(ReportDate, ReportDateFont, e.MarginBounds.Width).Height)
                        ReportDateFont.Dispose()
                        top += 10
                    End If

                    ' Cleared only after the first image's position is set, so the bottom-margin
                    ' check above never ends a page before one image is drawn.
                    NewPage = False
                End If

                Dim r As New Rectangle(left, top, PicSize.Width, PicSize.Height)

                e.Graphics.DrawImage(CurrImage, r)
                PrevWidth = PicSize.Width
                ' Tracks the tallest image in the current row; the next row starts that far down
                ' plus 30.
                RowHeight = Math.Max(RowHeight, PicSize.Height)
                RowPos += 1
            End While

            'Draw footer
            DrawFooter(e, RowsPerPage)

            ' Every image has been drawn, so this is the last page.
            e.HasMorePages = False
        Catch ex As Exception
            MessageBox.Show(ex.Message,
                 "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Centers the page label between the margins and places it 19 units above the page's bottom
    ''' edge, using its measured height.
    ''' </summary>
    Private Shared Sub DrawFooter(ByVal e As System.Drawing.Printing.PrintPageEventArgs, ByVal RowsPerPage As Integer)
        'Draw the Page No.
        Dim PageNoInfo As String = "页" & PageNo.ToString
        e.Graphics.DrawString(PageNoInfo, DefaultFont, Brushes.Black,
                 e.MarginBounds.Left + (e.MarginBounds.Width - e.Graphics.MeasureString(PageNoInfo, DefaultFont, e.MarginBounds.Width).Width) / 2,
                            e.PageBounds.Height - e.Graphics.MeasureString(PageNoInfo, DefaultFont, e.MarginBounds.Width).Height - 19)

    End Sub


End Class
