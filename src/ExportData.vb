Imports System.IO
Imports System.Net
Imports System.Text
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel
Imports NPOI.XSSF.UserModel

Module ExportData

    ''' <summary>
    ''' Writes each table of ds whose flag is True (Distance, Time, Trip, Cost) to FileName, in the
    ''' format that its extension names: .xlsx, .xls, .htm, else comma-separated text. Returns
    ''' False when no table is selected.
    ''' </summary>
    Public Function CreateFile(ByVal FileName As String, ByVal ds As DataSet, ByVal Tables() As Boolean) As Boolean
        ' Flag i picks ds.Tables(i) by position, so the flags follow the table order Distance,
        ' Time, Trip, Cost; a flag array longer than ds.Tables fails on the extra index.
        Dim selected As New List(Of DataTable)
        For i As Integer = 0 To Tables.Length - 1
            If Tables(i) Then
                selected.Add(ds.Tables(i))
            End If
        Next
        ' Nothing is written then, so an earlier file of that name is left as it was.
        If selected.Count = 0 Then
            Return False
        End If

        ' Lower-cased so that .XLSX matches; any extension not listed, .html included, falls
        ' through to comma-separated text.
        Dim extension As String = Path.GetExtension(FileName).ToLower()
        Select Case extension
            Case ".xlsx", ".xls"
                Dim book As IWorkbook
                ' XSSFWorkbook writes the Office Open XML format of .xlsx, and HSSFWorkbook writes
                ' the older binary .xls.
                If extension = ".xlsx" Then
                    book = New XSSFWorkbook()
                Else
                    book = New HSSFWorkbook()
                End If
                For Each dt As DataTable In selected
                    Dim sheet As ISheet = book.CreateSheet(dt.TableName)
                    ' Row 0 holds the column names, so data row r goes to sheet row r + 1.
                    Dim header As IRow = sheet.CreateRow(0)
                    For c As Integer = 0 To dt.Columns.Count - 1
                        header.CreateCell(c).SetCellValue(dt.Columns(c).ColumnName)
                    Next
                    For r As Integer = 0 To dt.Rows.Count - 1
                        Dim row As IRow = sheet.CreateRow(r + 1)
                        For c As Integer = 0 To dt.Columns.Count - 1
                            Dim value As Object = dt.Rows(r)(c)
                            ' Doubles stay numeric cells and any other value is written as text; a
                            ' DBNull gets no cell at all, so reading that cell back gives null.
                            If TypeOf value Is Double Then
                                row.CreateCell(c).SetCellValue(CDbl(value))
                            ElseIf Not IsDBNull(value) Then
                                row.CreateCell(c).SetCellValue(CStr(value))
                            End If
                        Next
                    Next
                Next
                ' FileMode.Create replaces an existing file.
                Using fs As New FileStream(FileName, FileMode.Create)
                    book.Write(fs)
                End Using
            Case ".htm"
                Dim html As New StringBuilder("<html><body>")
                For Each dt As DataTable In selected
                    ' Table names, column names and values are all HTML-encoded, so a name holding
                    ' < or & does not break the markup.
                    html.Append("<h2>" & WebUtility.HtmlEncode(dt.TableName) & "</h2><table border=""1""><tr>")
                    For Each col As DataColumn In dt.Columns
                        html.Append("<th>" & WebUtility.HtmlEncode(col.ColumnName) & "</th>")
                    Next
                    html.AppendLine("</tr>")
                    For Each dr As DataRow In dt.Rows
                        html.Append("<tr>")
                        For Each value As Object In dr.ItemArray
                            html.Append("<td>" & WebUtility.HtmlEncode(value.ToString()) & "</td>")
                        Next
                        html.AppendLine("</tr>")
                    Next
                    html.AppendLine("</table>")
                Next
                File.WriteAllText(FileName, html.Append("</body></html>").ToString())
            Case Else
                ' Each table becomes its name on a line of its own, then the header line, one line
                ' per row and a blank line, so a reader can split the file at lines of a single
                ' field.
                Using sw As New StreamWriter(FileName)
                    For Each dt As DataTable In selected
                        sw.WriteLine(dt.TableName)
                        Dim names As New List(Of String)
                        For Each col As DataColumn In dt.Columns
                            names.Add(col.ColumnName)
                        Next
                        sw.WriteLine(CsvLine(names.ToArray()))
                        For Each dr As DataRow In dt.Rows
                            sw.WriteLine(CsvLine(dr.ItemArray))
                        Next
                        sw.WriteLine()
                    Next
                End Using
        End Select
        Return True
    End Function

    ''' <summary>
    ''' Joins the values with commas, quoting those that hold a comma or a quote.
    ''' </summary>
    Private Function CsvLine(ByVal values() As Object) As String
        Dim fields As New List(Of String)
        For Each value As Object In values
            ' A DBNull value gives an empty string here, so missing results become empty fields.
            Dim text As String = value.ToString()
            ' A quoted field doubles its quotes: the value a,"b" is written as "a,""b""".
            If text.Contains(",") Or text.Contains("""") Then
                text = """" & text.Replace("""", """""") & """"
            End If
            fields.Add(text)
        Next
        Return String.Join(",", fields)
    End Function

End Module
