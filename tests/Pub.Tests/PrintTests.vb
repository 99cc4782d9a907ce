Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Windows.Forms
Imports Xunit

Public Class PrintTests

    ''' <summary>
    ''' Runs the pages of a grid's print document onto bitmaps, as a printer's controller would,
    ''' with A4 paper and one-inch margins: no printer is needed.
    ''' </summary>
    Private Class BitmapPrinter
        Inherits Pub.DataGridViewPrintDocument

        Public ReadOnly Pages As New List(Of Bitmap)

        Public Sub New(ByVal dgv As DataGridView, ByVal Title As String)
            MyBase.New(dgv, Title)
        End Sub

        Public Sub PrintToBitmaps()
            Dim page As New Rectangle(0, 0, 827, 1169)
            Dim margin As New Rectangle(100, 100, 627, 969)
            OnBeginPrint(New PrintEventArgs)
            Dim more As Boolean = True
            While more AndAlso Pages.Count < 50
                Dim bmp As New Bitmap(page.Width, page.Height)
                Pages.Add(bmp)
                Using g As Graphics = Graphics.FromImage(bmp)
                    g.Clear(Color.White)
                    Dim e As New PrintPageEventArgs(g, margin, page, Nothing)
                    OnPrintPage(e)
                    more = e.HasMorePages
                End Using
            End While
            OnEndPrint(New PrintEventArgs)
        End Sub
    End Class

    Private Shared Function MakeGrid(ByVal Rows As Integer) As DataGridView
        Dim dgv As New DataGridView
        dgv.Columns.Add("ID", "ID")
        dgv.Columns.Add("Name", "Name")
        For i As Integer = 1 To Rows
            dgv.Rows.Add(i, "Person " & i)
        Next
        Return dgv
    End Function

    Private Shared Function HasInk(ByVal bmp As Bitmap, ByVal area As Rectangle) As Boolean
        For y As Integer = area.Top To area.Bottom - 1 Step 2
            For x As Integer = area.Left To area.Right - 1 Step 2
                If bmp.GetPixel(x, y).GetBrightness() < 0.5 Then Return True
            Next
        Next
        Return False
    End Function

    <Fact>
    Public Sub Grid_PrintsOverAsManyPagesAsItNeeds()
        Using dgv As DataGridView = MakeGrid(200), doc As New BitmapPrinter(dgv, "Door log")
            doc.PrintToBitmaps()
            Assert.InRange(doc.Pages.Count, 2, 49)
            ' Title, headers and rows on the first page; rows on the last page too.
            Assert.True(HasInk(doc.Pages(0), New Rectangle(100, 100, 627, 60)))
            Assert.True(HasInk(doc.Pages(doc.Pages.Count - 1), New Rectangle(100, 100, 627, 60)))
        End Using
        Using dgv As DataGridView = MakeGrid(3), doc As New BitmapPrinter(dgv, "Door log")
            doc.PrintToBitmaps()
            Assert.Equal(1, doc.Pages.Count)
        End Using
    End Sub

End Class
