''' <summary>
''' Exports a DataGridView to a new Excel workbook through late-bound COM automation, then makes
''' Excel visible for the user. It writes a bold title row, a bold row of column names and then each
''' data row's cell values as text. If Excel cannot be started, the error is shown and any partly
''' created objects are closed and released before returning. In Finally, all COM references are
''' released and a garbage collection is forced.
''' </summary>
Module DataGridView_to_Excel
    Public Sub WriteDataGridViewToExcel(ByRef dgv As DataGridView, Optional ByVal strExcelFileOutPath As String = "")
        Dim ExcelRange As Object = Nothing
        Dim ExcelApplication As Object = Nothing
        Dim ExcelBook As Object = Nothing
        Dim ExcelSheet As Object = Nothing
        Try
            'Creating Excel file...Workbook
            ExcelApplication = CreateObject("Excel.Application")
            ExcelBook = ExcelApplication.Workbooks.Add()
            ' Excel collections are 1-based, so Item(1) is the first worksheet of the new
            ' workbook.
            ExcelSheet = ExcelBook.Sheets.Item(1)
        Catch ex As Exception
            MessageBox.Show("While trying to Open Excel recieved error:" & ex.Message, "Export to Excel Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Try
                If Not IsNothing(ExcelBook) Then ExcelBook.Close()
                If Not IsNothing(ExcelApplication) Then ExcelApplication.Quit()
            Catch
            End Try
            ExcelSheet = Nothing
            ExcelBook = Nothing
            If Not (IsNothing(ExcelApplication) = True) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(ExcelApplication)
            ExcelApplication = Nothing
            Exit Sub
        End Try

        Try
            Const firstRow As Integer = 1
            Dim r As Integer = firstRow
            Dim c As Integer
            Dim cell_value As Object
            ' Rows are laid out in order: with 3 columns and 2 data rows, the title is row 1, the
            ' headers row 2 and the data rows 3 and 4.
            ExcelSheet.Cells(r, 1) = "File List"
            cell_value = ExcelSheet.Cells(r, 1)
            ' EntireRow makes the whole sheet row bold, not only this cell.
            cell_value.EntireRow.Font.Bold = True
            ' Layout: Titles --> this row dictates the file structure in the output sheet
            r += 1
            ' A grid that holds only the new-row line has a count of 1, so it gets headers and no
            ' data rows rather than the marker.
            If dgv.Rows.Count < 1 Then
                ExcelSheet.Cells(r, 1) = "<no records>"
                r += 1
            Else
                c = 0
                Do While c < dgv.Columns.Count
                    ' Grid column c goes to Excel column c + 1, and the column's Name is written
                    ' rather than its HeaderText.
                    ExcelSheet.Cells(r, (c + 1)) = dgv.Columns.Item(c).Name
                    cell_value = ExcelSheet.Cells(r, (c + 1))
                    cell_value.EntireRow.Font.Bold = True
                    c += 1
                Loop
                r += 1
                ' Layout: Data
                Dim rowIndex As Integer = 0
                ' Stops at the empty new-row line, the last grid row when users may add rows.
                Do While rowIndex < dgv.Rows.Count AndAlso Not dgv.Rows(rowIndex).IsNewRow
                    Dim colIndex As Integer = 0
                    Do While colIndex < dgv.Columns.Count
                        ' Every value is written as text, and an empty cell as an empty text.
                        ExcelSheet.Cells(r, (colIndex + 1)) = Convert.ToString(dgv.Rows(rowIndex).Cells(colIndex).Value)
                        colIndex += 1
                    Loop
                    r += 1
                    rowIndex += 1
                Loop
            End If
            r += 1
            Try
            Catch
            End Try

            ExcelApplication.Visible = True
        Catch ex As Exception
            ' The error is reported and the workbook written so far is shown, so no hidden Excel
            ' process is left running.
            MessageBox.Show("While writing to Excel received error:" & ex.Message, "Export to Excel Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ExcelApplication.Visible = True
        Finally
            If Not (ExcelRange Is Nothing) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(ExcelRange)
            ' These three are released without a Nothing check because the first Try exits the sub
            ' whenever any of them failed to be created.
            System.Runtime.InteropServices.Marshal.ReleaseComObject(ExcelSheet)
            System.Runtime.InteropServices.Marshal.ReleaseComObject(ExcelBook)
            System.Runtime.InteropServices.Marshal.ReleaseComObject(ExcelApplication)
            ' Clearing the variables before the forced collection removes the last managed
            ' references to the COM objects.
            ExcelApplication = Nothing
            ExcelBook = Nothing
            ExcelSheet = Nothing
            ExcelRange = Nothing
            ' clear

            System.GC.Collect()
        End Try
    End Sub
End Module
