''' <summary>The main window's jobs, through Form1's own handlers.</summary>
Public Class Form1Tests
    ''' <summary>
    ''' Each call builds a fresh form, so no result list is carried over from an earlier search.
    ''' </summary>
    Private Function Searched(ByVal sFolder As String, ByVal sPattern As String, ByVal bSubFolders As Boolean) As Form1
        Dim f As New Form1
        f.txtFolderSearch.Text = sFolder
        f.txtFileNameSearch.Text = sPattern
        f.chkUseSubFolders.Checked = bSubFolders
        Raise(f, "btnSearch_Click")
        Return f
    End Function

    <Fact>
    Sub Search_lists_matching_files_in_the_folder_and_with_subfolders_below_it()
        ' NewFolder takes name and text in pairs: a.txt holds 1536 bytes, which is 1.5 KB; b.log
        ' does not match *.txt; sub/c.txt is empty and is reached only with subfolders.
        Dim sFolder As String = NewFolder("a.txt", New String("x"c, 1536), "b.log", "x", "sub/c.txt", "")
        Dim f As Form1 = Searched(sFolder, "*.txt", False)
        Assert.Equal({"a.txt|1.5"}, Listed(f))
        ' The Path cell holds the folder with a trailing backslash.
        Assert.Equal(sFolder & "\", f.DataGridView1.Rows(0).Cells("Path").Value)
        Assert.Equal("1", f.lblTotalFiles.Text)
        ' The rows are sorted before the comparison, so the test does not depend on the order in
        ' which the folders are visited.
        Assert.Equal({"a.txt|1.5", "c.txt|0"}, Listed(Searched(sFolder, "*.txt", True)).OrderBy(Function(s) s))
    End Sub

    <Fact>
    Sub Search_refuses_an_empty_pattern_or_folder()
        Dim sFolder As String = NewFolder("a.txt", "a")
        Assert.Equal({"Cannot search. Please enter a file name, or *.* to locate all files!"}, Answering(DialogResult.OK, Sub() Searched(sFolder, "", True)))
        Assert.Equal({"Cannot search. Please enter a folder name!"}, Answering(DialogResult.OK, Sub() Searched("", "*.*", True)))
    End Sub

    <Fact>
    Sub Search_over_a_list_clears_it_on_Yes_adds_on_No_and_stops_on_Cancel()
        ' Two files give two rows; No appends the same two again (four rows), Cancel leaves the
        ' list as it is, and Yes clears the list before the search, leaving two rows.
        Dim f As Form1 = Searched(NewFolder("a.txt", "a", "b.txt", "b"), "*.*", True)
        Dim sAsked As List(Of String) = Answering(DialogResult.No, Sub() Raise(f, "btnSearch_Click"))
        Assert.StartsWith("Click YES to clear the existing results", sAsked.Single())
        Assert.Equal(4, f.DataGridView1.RowCount)
        Answering(DialogResult.Cancel, Sub() Raise(f, "btnSearch_Click"))
        Assert.Equal(4, f.DataGridView1.RowCount)
        Answering(DialogResult.Yes, Sub() Raise(f, "btnSearch_Click"))
        Assert.Equal(2, f.DataGridView1.RowCount)
    End Sub

    <Fact>
    Sub Reports_show_all_files_duplicate_names_duplicate_names_and_sizes_and_empty_files()
        ' Sizes in KB: a.txt 2048 bytes gives 2, sub/a.txt 20 bytes gives 20/1024 ≈ 0.0195, shown
        ' as 0.02, both b.txt files give 1, e.txt gives 0, and solo.txt gives 3.
        Dim f As Form1 = Searched(NewFolder("a.txt", New String("x"c, 2048), "sub/a.txt", "twenty bytes of text", "b.txt", New String("x"c, 1024), "sub/b.txt", New String("y"c, 1024), "e.txt", "", "solo.txt", New String("x"c, 3072)), "*.*", True)
        Dim Report = Function(oOption As RadioButton) As String()
                         oOption.Checked = True
                         Raise(f, "ReportsOptions_Click")
                         Return Listed(f).OrderBy(Function(s) s).ToArray()
                     End Function
        ' Both a.txt files are listed even though their sizes differ; solo.txt and e.txt have no
        ' namesake.
        Assert.Equal({"a.txt|0.02", "a.txt|2", "b.txt|1", "b.txt|1"}, Report(f.optDuplicateFileNames))
        ' The two b.txt files hold different text but the same 1024 bytes, so only the size
        ' counts, not the content.
        Assert.Equal({"b.txt|1", "b.txt|1"}, Report(f.optDuplicateFileNamesAndSizes))
        Assert.Equal({"e.txt|0"}, Report(f.optEmptyFilesOnly))
        ' Choosing All files brings back all six rows after the narrower reports and sets the
        ' total label to match.
        Assert.Equal(6, Report(f.optAllFiles).Length)
        Assert.Equal("6", f.lblTotalFiles.Text)
    End Sub

    <Fact>
    Sub Clear_List_empties_the_grid()
        Dim f As Form1 = Searched(NewFolder("a.txt", "a"), "*.*", True)
        Raise(f, "btnClearList_Click")
        Assert.Equal(0, f.DataGridView1.RowCount)
        Assert.Equal("0", f.lblTotalFiles.Text)
    End Sub

    <Fact>
    Sub Files_dropped_on_the_grid_are_added_to_the_list()
        Dim sFolder As String = NewFolder("a.txt", "a", "b.txt", "b")
        Dim f As Form1 = Searched(sFolder, "a.txt", True)
        ' The drop carries a file list, as a drag from a file manager would.
        Dim oData As New DataObject(DataFormats.FileDrop, New String() {Path.Combine(sFolder, "b.txt")})
        Dim e As New DragEventArgs(oData, 0, 0, 0, DragDropEffects.All, DragDropEffects.None)
        Raise(f, "DataGridView1_DragEnter", e)
        Assert.Equal(DragDropEffects.All, e.Effect)
        Raise(f, "DataGridView1_DragDrop", e)
        ' The dropped b.txt is added after the a.txt row from the search; its 1 byte rounds to 0
        ' KB.
        Assert.Equal({"a.txt|0", "b.txt|0"}, Listed(f))
        Assert.Equal("2", f.lblTotalFiles.Text)
    End Sub

    <Fact>
    Sub Export_to_Excel_writes_the_header_row_and_reports_the_rows_it_cannot_write()
        Dim sFolder As String = NewFolder("a.txt", "a")
        Dim f As Form1 = Searched(sFolder, "*.*", True)
        Dim sFile As String = Path.Combine(sFolder, "list.xls")
        ' The save dialog is answered with sFile, so the export writes to the test's folder.
        Dim sTexts As List(Of String) = Answering(DialogResult.OK, Sub() Raise(f, "btnExportToExcel_Click"), sFile)
        Assert.StartsWith("Cannot write to the Excel file! ", sTexts.Single())
        Assert.StartsWith("Path" & vbTab & "File Name" & vbTab, File.ReadAllLines(sFile).Single())
        Assert.Equal("Exit", f.btnExit.Text)
    End Sub

    <Fact>
    Sub Excel_day_serials_count_the_29th_of_February_1900()
        Dim f As New Form1
        ' 29 February 1900 cannot be made into a Date, so that result maps to Date.MinValue
        ' instead of throwing.
        Dim Converted = Function(iSerial As Integer) As Date
                            Dim iDay, iMonth, iYear As Integer
                            f.ExcelSerialDateToDMY(iSerial, iDay, iMonth, iYear)
                            Return If(iMonth = 2 And iDay = 29 And iYear = 1900, Date.MinValue, New Date(iYear, iMonth, iDay))
                        End Function
        ' Serial 59 is 28 February 1900 and serial 60 is the 29 February 1900 that Excel counts;
        ' from 61 on, the serials match Date.FromOADate, whose day 61 is 1 March 1900.
        Assert.Equal(New Date(1900, 1, 1), Converted(1))
        Assert.Equal(New Date(1900, 2, 28), Converted(59))
        Assert.Equal(Date.MinValue, Converted(60))
        For iSerial As Integer = 61 To 80000
            Assert.Equal(Date.FromOADate(iSerial), Converted(iSerial))
        Next
    End Sub
End Class
