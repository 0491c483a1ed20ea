Imports System.IO


Module DataSet_to_Excel
    ''' <summary>
    ''' Writes a dataset to an excel file.  Evertyhing works, but the dates
    ''' should be converted to universal dates before coverting to excel or written
    ''' to excel
    ''' </summary>
    ''' <param name="ds">The dataset</param>
    ''' <param name="strExcelFileOutPath">The full path to the excel file</param>
    Sub WriteDatasetToExcel(ByRef ds As System.Data.DataSet, Optional ByVal strExcelFileOutPath As String = "")
        ' Late-bound Objects let this run without an Excel interop reference. Every table goes on
        ' the first sheet, in order: a bold name row, a bold header row, the data rows, then one
        ' blank row.
        Dim _oWorkbooks As Object
        Dim _oExcelWorkSheet As Object
        Dim _oExcelWorkBook As Object
        Dim _oExcelApp As Object

        Try
            _oExcelApp = CreateObject("Excel.Application")
            _oExcelWorkBook = _oExcelApp.Workbooks.Add
            _oExcelWorkSheet = _oExcelWorkBook.Sheets.Item(1)
        Catch ex As Exception
            ' Partly created objects are closed and released so no hidden Excel process is left
            ' running.
            MessageBox.Show("While trying to Open Excel recieved error:" & ex.Message, "Export to Excel Error", MessageBoxButtons.OK, MessageBoxIcon.Hand)
            Try
                If Not IsNothing(_oExcelWorkBook) Then
                    _oExcelWorkBook.Close()
                End If
                If Not IsNothing(_oExcelApp) Then
                    _oExcelApp.Quit()
                End If
            Catch
            End Try
            _oExcelWorkSheet = Nothing
            _oExcelWorkBook = Nothing
            If Not IsNothing(_oExcelApp) Then
                System.Runtime.InteropServices.Marshal.ReleaseComObject(_oExcelApp)
            End If
            _oExcelApp = Nothing
            Exit Sub
        End Try

        Try
            '
            ' Iterate through the tables in the dataset
            '
            Dim nRowPointer As Integer = 2
            Dim nTableCounter As Integer = 0
            ' For a table of 2 rows starting at row 2, the name goes on 2, headers on 3, data on 4
            ' and 5, and row 6 stays blank, so the next table starts on 7. An empty table uses
            ' only its name row, a "<no records>" row and the blank row.
            While nTableCounter < ds.Tables.Count
                ' Add the table name to the spreadsheet
                _oExcelWorkSheet.Cells(nRowPointer, 1) = ds.Tables(nTableCounter).TableName

                '
                ' Set the style of this column to be bold
                '
                Dim oPreviousRange As Object
                oPreviousRange = _oExcelWorkSheet.Cells(nRowPointer, 1)
                oPreviousRange.EntireRow.Font.Bold = True

                nRowPointer += 1

                '
                ' Add the column names here
                '
                If ds.Tables(nTableCounter).Rows.Count < 1 Then
                    ' if there are 0 records in the table then just write a message
                    _oExcelWorkSheet.Cells(nRowPointer, 1) = "<no records>"

                    nRowPointer += 1

                Else

                    Dim nColumnPointer As Integer = 0
                    While nColumnPointer < ds.Tables(nTableCounter).Columns.Count
                        ' Add the column header name to the spreadsheet
                        _oExcelWorkSheet.Cells(nRowPointer, nColumnPointer + 1) = ds.Tables(nTableCounter).Columns(nColumnPointer).ColumnName

                        '
                        ' Set the style of this column to be bold
                        '
                        oPreviousRange = _oExcelWorkSheet.Cells(nRowPointer, nColumnPointer + 1)
                        oPreviousRange.EntireRow.Font.Bold = True

                        nColumnPointer += 1
                    End While

                    nRowPointer += 1

                    Dim nRowCounter As Integer = 0
                    While nRowCounter < ds.Tables(nTableCounter).Rows.Count
                        Dim nColumnCounter As Integer = 0
                        While nColumnCounter < ds.Tables(nTableCounter).Columns.Count
                            ' Add the column data
                            _oExcelWorkSheet.Cells(nRowPointer, nColumnCounter + 1) = ds.Tables(nTableCounter).Rows(nRowCounter).Item(nColumnCounter).ToString()
                            nColumnCounter += 1
                        End While

                        nRowPointer += 1

                        nRowCounter += 1
                    End While
                End If

                ' once you reach this point the excel worksheet is filled with the DataSet information
                nRowPointer += 1
                nTableCounter += 1
            End While

            ' The workbook is shown, not saved, so the user decides whether to keep it.
            _oExcelApp.Visible = True

        Catch exError As Exception
            ' The error is reported and the workbook written so far is shown, so no hidden Excel
            ' process is left running.
            MessageBox.Show("While writing to Excel received error:" & exError.Message, "Export to Excel Error", MessageBoxButtons.OK, MessageBoxIcon.Hand)
            _oExcelApp.Visible = True
        Finally
            If _oWorkbooks IsNot Nothing Then
                System.Runtime.InteropServices.Marshal.ReleaseComObject(_oWorkbooks)
            End If
            ' Releasing the COM references lets the Excel process end once the user closes it.
            System.Runtime.InteropServices.Marshal.ReleaseComObject(_oExcelWorkSheet)
            System.Runtime.InteropServices.Marshal.ReleaseComObject(_oExcelWorkBook)
            System.Runtime.InteropServices.Marshal.ReleaseComObject(_oExcelApp)
            _oExcelApp = Nothing
            _oExcelWorkBook = Nothing
            _oExcelWorkSheet = Nothing
            _oWorkbooks = Nothing
            System.GC.Collect()
        End Try
    End Sub
End Module
