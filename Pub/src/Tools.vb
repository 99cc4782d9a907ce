Imports System.IO

''' <summary>
''' Conversions the screens share, the Excel reader and the grid page size setting.
''' </summary>
Public Class Tools

    ''' <summary>
    ''' The image as JPEG bytes.
    ''' </summary>
    Public Shared Function ImageToBytesArray(ByVal img As Image) As Byte()
        Using ms As New MemoryStream
            Using bmp As New Bitmap(img)
                bmp.Save(ms, Imaging.ImageFormat.Jpeg)
            End Using
            Return ms.ToArray
        End Using
    End Function

    ''' <summary>
    ''' The text in the system's default code page, the encoding the terminals use.
    ''' </summary>
    Public Shared Function GetBytesFromString(ByVal Text As String) As Byte()
        Return System.Text.Encoding.Default.GetBytes(If(Text, String.Empty))
    End Function

    ''' <summary>
    ''' The first sheet of an .xls or .xlsx file. With HasHeader the first row names the columns;
    ''' without it the columns are F1, F2, ... and every row is data.
    ''' </summary>
    Public Shared Function GetDatatableFromExcel(ByVal FileName As String, ByVal HasHeader As Boolean) As DataTable
        Dim dt As New DataTable
        Using fs As New FileStream(FileName, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
            Using reader As ExcelDataReader.IExcelDataReader = ExcelDataReader.ExcelReaderFactory.CreateReader(fs)
                Dim First As Boolean = True
                While reader.Read()
                    If First Then
                        For i As Integer = 0 To reader.FieldCount - 1
                            Dim Name As String = "F" & (i + 1).ToString
                            If HasHeader AndAlso reader.GetValue(i) IsNot Nothing Then
                                Dim Header As String = reader.GetValue(i).ToString.Trim
                                If Header <> String.Empty AndAlso Not dt.Columns.Contains(Header) Then Name = Header
                            End If
                            dt.Columns.Add(Name, GetType(Object))
                        Next
                        First = False
                        If HasHeader Then Continue While
                    End If
                    Dim row As DataRow = dt.NewRow
                    For i As Integer = 0 To Math.Min(reader.FieldCount, dt.Columns.Count) - 1
                        Dim Value As Object = reader.GetValue(i)
                        row(i) = If(Value Is Nothing, DBNull.Value, Value)
                    Next
                    dt.Rows.Add(row)
                End While
            End Using
        End Using
        Return dt
    End Function

    ''' <summary>
    ''' Rows a grid page shows (Option/PageSize/DefaultPageSize, 1000 when unset).
    ''' </summary>
    Public Shared Function GetDefaultPageSize() As Integer
        Dim Size As Integer
        If Integer.TryParse(Func.GetNodeValue("Option/PageSize/DefaultPageSize"), Size) AndAlso Size > 0 Then Return Size
        Return 1000
    End Function

End Class
