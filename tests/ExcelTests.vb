''' <summary>The Excel jobs, through the stand-in Excel in stubs/.</summary>
Public Class ExcelTests
    <Fact>
    Sub Start_Changing_Files_renames_and_dates_the_files_of_the_open_workbook()
        Dim sFolder As String = NewFolder("old.txt", "one")
        Dim sBook As String = Path.Combine(sFolder, "book.txt")
        ' The second row gives the folder, the old name, the new name, two empty cells and the day
        ' serial 40000.
        File.WriteAllLines(sBook, {"Path", String.Join(vbTab, {sFolder & "/", "old.txt", "new.txt", "", "", "40000"})})
        Using oExcel As Process = Process.Start(Environment.GetEnvironmentVariable("EXCEL_SESSION"), sBook)
            Try
                Dim f As New Form1
                Assert.Empty(Answering(DialogResult.OK, Sub() Raise(f, "btnSelectSearchReplaceTextExcelFile_Click")))
                ' The form joins the workbook's folder and name with a backslash, even on a system
                ' that separates folders with "/".
                Assert.Equal(sFolder & "\book.txt", f.txtSearchReplaceTextExcelFile.Text)
                Assert.Empty(Answering(DialogResult.OK, Sub() Raise(f, "btnImportFromExcel_Click")))
            Finally
                ' The session is killed even on failure, because any running EXCEL process would
                ' give its workbooks to each later new Application.
                oExcel.Kill()
            End Try
        End Using
        Assert.False(File.Exists(Path.Combine(sFolder, "old.txt")))
        ' Serial 40000 counts days from 30 December 1899, which gives 6 July 2009.
        Assert.Equal(New Date(2009, 7, 6), File.GetLastWriteTime(Path.Combine(sFolder, "new.txt")))
    End Sub

    <Fact>
    Sub The_export_workbook_gets_the_header_row()
        Dim sFile As String = Path.Combine(NewFolder(), "list.xls")
        Dim x As New clsExcel
        Assert.Equal("EXIT", x.GetExcel(True))
        Assert.True(x.StartExcel())
        Assert.True(x.AddWorkbook())
        x.AddSheet("1")
        x.oMyWorkBook.Sheets("1").Cells(1, 1) = "Path"
        x.oMyWorkBook.Sheets("1").Cells(1, 2) = "File Name"
        Assert.True(x.SaveAs(sFile))
        x.GetSheet(0, "")
        Assert.Equal("1", x.oMySheet.Name)
        Assert.True(x.CloseWorkbook(False))
        Assert.Equal({"Path" & vbTab & "File Name"}, File.ReadAllLines(sFile))
    End Sub

    <Fact>
    Sub The_export_makes_a_sheet_for_each_50000_rows_begun()
        ' The sheet count is the quotient rounded up to a whole number: 9/50000 gives 1,
        ' 100000/50000 stays 2, and 120000/50000 = 2.4 gives 3.
        Assert.Equal(1.0, DataGridView_to_XLS.RoundToValue(9 / 50000, 1))
        Assert.Equal(2.0, DataGridView_to_XLS.RoundToValue(100000 / 50000, 1))
        Assert.Equal(3.0, DataGridView_to_XLS.RoundToValue(120000 / 50000, 1))
    End Sub

    <Fact>
    Sub ReadColumn_fills_the_array_by_row_number_and_ColorInterior_names_columns_past_Z()
        Dim x As New clsExcel
        x.StartExcel()
        x.oMySheet.Cells(1, 1) = "Path"
        x.oMySheet.Cells(2, 1) = "a"
        x.oMySheet.Cells(4, 3) = "c"
        Dim sRead As String() = Nothing
        Assert.True(x.ReadColumn("1", sRead, 0, 0))
        ' The array index is the row number, so index 0 stays empty; the length of 5 comes from
        ' the last used row, 4, which is set only in column 3.
        Assert.Equal({Nothing, "Path", "a", Nothing, Nothing}, sRead)
        x.ColorInterior(2, 28, 4)
        x.ColorInterior(2, 53, 3)
        ' Column 28 is "AB" (26 + 2) and column 53 is "BA" (2×26 + 1).
        Assert.Equal(4S, x.oMySheet.Range("AB2").Interior.ColorIndex)
        Assert.Equal(3S, x.oMySheet.Range("BA2").Interior.ColorIndex)
    End Sub
End Class
