''' <summary>
''' Wraps a late-bound Excel automation session, holding one application, one current workbook and
''' one current sheet in public fields that every other member reads or replaces. A caller first
''' gets an application through GetExcel, StartExcel or ConnectToExcel. It then picks a workbook
''' with StartExcel, AddWorkbook, GetWorkbookAndActiveSheet or SetWorkbookAndSheet, and a sheet with
''' AddSheet, GetSheet, SetSheetByNameOrNumber or SetWorkbookAndSheet. Only after that can
''' ReadColumn, ColorInterior, SaveAs and CloseWorkbook act on the cells or the file. Most members
''' report failure through a Boolean or a status string, and several pass exceptions to clsError
''' rather than rethrowing them.
''' </summary>
Class clsExcel
    Public oExcelApp As Object                  'The application object
    Public oMyWorkBook As Object                'The user-defined workbook of the application
    Public oMySheet As Object                   'The user-defined sheet of the workbook
    Private Const xlLastCell As Integer = 11
    Private Const xlSolid As Integer = 1
    Private Const xlNormal As Integer = -4143

    Public Function GetExcel(Optional ByRef AcVisiblity As Boolean = True) As String
        Dim aProcess As Process
        Dim aProcessCollection As Process()
        Dim lHowManyInstances As Integer
        GetExcel = "EXIT"
        Try
            ' UBound of the process array is the count minus one, so -1 means no Excel process, 0
            ' means exactly one, and 1 or more means two or more.
            aProcessCollection = Process.GetProcessesByName("EXCEL")
            'create an excel session
            'See if Excel is already running
            lHowManyInstances = UBound(aProcessCollection)
            If lHowManyInstances = -1 Then
                GetExcel = "EXIT"
            ElseIf lHowManyInstances = 0 Then
                'Connect to the open session
                oExcelApp = GetObject(, "Excel.Application")
                ' With the defaults, a visible session stays untouched; in every other case
                ' Visible is set to the requested value, so passing False hides the session and
                ' True shows a hidden one.
                If oExcelApp.Visible And AcVisiblity = True Then
                Else
                    oExcelApp.Visible = AcVisiblity
                End If
                GetExcel = "OK"

            ElseIf lHowManyInstances >= 1 Then
                ' Each pass binds to the same running instance that GetObject returns and makes it
                ' visible, so the session stays reachable while the user closes the extra ones;
                ' the result is still "EXIT".
                For Each aProcess In aProcessCollection
                    oExcelApp = GetObject(, "Excel.Application")
                    oExcelApp.visible = True
                Next
                MessageBox.Show("You have multiple Excel sessions open." & vbCrLf & "Close the Excel sessions you do not need and try again." & vbCrLf & "One of the sessions may be hidden. You can view all sessions in the Windows Task Manager.")
                GetExcel = "EXIT"
            End If
        Catch ex As Exception
            ' An exception leaves the return value at "EXIT", which was set before the Try.
            clsError.FormatErrorText(ex, "")
        End Try
    End Function

    Public Function StartExcel() As Boolean
        Try
            'oExcelApp is a declared module-level variable
            oExcelApp = CreateObject("Excel.Application", "")
            If oExcelApp Is Nothing Then
                '   Error! Could not start the Excel Application.
                'No error message should be displayed here.
                'The error message is displayed when you actually cannot start a necessary Excel-application for an operation
                Return False
            Else
                oExcelApp.Visible = True
                oMyWorkBook = oExcelApp.ActiveWorkbook
                ' A fresh instance can have no workbook open, so one is added to make sure
                ' oMyWorkBook and oMySheet are both set on success.
                If oMyWorkBook Is Nothing Then
                    oExcelApp.workbooks.add()
                    oMyWorkBook = oExcelApp.ActiveWorkbook
                End If
                oMySheet = oMyWorkBook.ActiveSheet
                Return True
            End If
        Catch ex As Exception
            clsError.FormatErrorText(ex, "")
            Return False
        End Try
    End Function
    Public Function AddWorkbook() As Boolean
        Try
            ' The new workbook becomes the current one, but oMySheet still points at whatever
            ' sheet was current before.
            oMyWorkBook = oExcelApp.Workbooks.Add
            If oMyWorkBook Is Nothing Then
                Return False
            End If
            Return True
        Catch ex As Exception
            clsError.FormatErrorText(ex, "")
            Return False
        End Try
    End Function

    Public Function AddSheet(ByVal sSheetName As String) As Object
        Dim oNewSheet As Object = Nothing
        Try
            'oExcelSheets is the collection of sheets
            Dim oExcelSheets As Object = oMyWorkBook.Sheets
            'Add always adds the sheet at the beginning of the collection
            'So 'adds' the sheet before the first one in the collection.
            oNewSheet = oExcelSheets.Add(Before:=oMyWorkBook.Worksheets(1))
            ' The new sheet becomes current before it is renamed, so if the name is rejected it is
            ' still current and is still returned with its default name; Nothing is returned only
            ' when Add itself fails.
            oMySheet = oNewSheet
            oNewSheet.Name = sSheetName
        Catch ex As Exception
            clsError.FormatErrorText(ex, "")
        End Try
        Return oNewSheet
    End Function

    Public WriteOnly Property DisplayAlerts() As Object
        Set(ByVal value As Object)
            Try
                ' Errors are swallowed, for example when no application is bound yet, so setting
                ' this property never throws.
                oExcelApp.DisplayAlerts = value
            Catch ex As Exception
            End Try
        End Set
    End Property

    Public Function ConnectToExcel() As Boolean
        Try
            ' GetObject throws when no instance is running; a failed lookup leaves any earlier
            ' reference in oExcelApp in place, and that reference decides the result.
            oExcelApp = GetObject(, "Excel.Application")
        Catch ex As Exception
            'Do nothing if an object reference cannot be retrieved.
        Finally
        End Try
        If oExcelApp Is Nothing Then Return False
        Return True
    End Function

    Public Function GetWorkbookAndActiveSheet(Optional ByRef sOpenedWorkBookName As String = "") As Boolean
        Try
            ' The current workbook is cleared first, so on False the caller has no workbook
            ' selected.
            oMyWorkBook = Nothing
            If sOpenedWorkBookName <> "" Then
                'To avoid two alert-screens ("save changes to u.doc")
                oMyWorkBook = oExcelApp.Workbooks(sOpenedWorkBookName)
            Else
                oMyWorkBook = oExcelApp.ActiveWorkbook
            End If
            If oMyWorkBook Is Nothing Then Return False
            Return True
        Catch
            Return False
        End Try
    End Function
    Public Function GetAllWorkbooks() As Object()
        ' The array grows by one slot after each item and the spare last slot is trimmed at the
        ' end; with no workbooks, the one slot is trimmed to an empty array.
        Dim olist(0), oWorkbook As Object
        For Each oWorkbook In oExcelApp.Workbooks
            olist(UBound(olist)) = oWorkbook
            ReDim Preserve olist(UBound(olist) + 1)
        Next
        ReDim Preserve olist(UBound(olist) - 1)
        Return olist
    End Function
    Public Function GetAllSheets() As Object()
        Dim olist(0), oSheet As Object
        ' Same grow-then-trim pattern as GetAllWorkbooks, applied to the current workbook's
        ' sheets, which requires oMyWorkBook to be set.
        For Each oSheet In oMyWorkBook.Sheets
            olist(UBound(olist)) = oSheet
            ReDim Preserve olist(UBound(olist) + 1)
        Next
        ReDim Preserve olist(UBound(olist) - 1)
        Return olist
    End Function

    Public Function SetSheetByNameOrNumber(Optional ByRef iSheetNumber As Short = Nothing, Optional ByRef sSheetName As String = "") As Boolean
        oMySheet = Nothing
        ' A positive number wins over a name, and with neither given the active sheet is used; an
        ' unset Short defaults to 0, which falls through to the name test.
        If iSheetNumber > 0 Then
            oMySheet = oMyWorkBook.Sheets(iSheetNumber)
        ElseIf sSheetName <> "" Then
            oMySheet = oMyWorkBook.Sheets(sSheetName)
        Else
            oMySheet = oMyWorkBook.ActiveSheet
        End If
        If oMySheet Is Nothing Then Return False
        Return True
    End Function
    Public Function GetSheet(Optional ByRef iSheetNumber As Short = Nothing, Optional ByRef sSheetName As String = "") As Boolean
        oMySheet = Nothing
        ' Same selection rule as SetSheetByNameOrNumber: a positive number first, then a name,
        ' then the active sheet.
        If iSheetNumber > 0 Then
            oMySheet = oMyWorkBook.Sheets(iSheetNumber)
        ElseIf sSheetName <> "" Then
            oMySheet = oMyWorkBook.Sheets(sSheetName)
        Else
            oMySheet = oMyWorkBook.ActiveSheet
        End If
        If oMySheet Is Nothing Then
            Return False
        Else
            Return True
        End If
    End Function

    Public Function ReadColumn(ByRef sColumn As String, ByRef sValuesRead As String(), Optional ByRef lStartAtRow As Short = Nothing, Optional ByRef lLastRowNumber As Integer = Nothing) As Boolean
        If Not oMySheet Is Nothing Then
            ' Both ByRef row bounds are written back, so the caller sees the adjusted start row
            ' and the detected last row.
            If lStartAtRow < 1 Then
                'The first row contains the column names and should not be executed
                lStartAtRow = 1
            End If
            'By default, read all the values
            Try
                If lLastRowNumber < 1 Then
                    oExcelApp.Workbooks(oMyWorkBook.Name).Worksheets(oMySheet.Name).UsedRange()
                    ' The row of the last used cell sets how far to read; if this lookup fails,
                    ' the message is shown and reading continues with the caller's value.
                    lLastRowNumber = oMySheet.Cells.SpecialCells(xlLastCell).Row
                End If
            Catch NotInstalled As Exception
                MsgBox("Error: cannot read Excel file. Please make sure the sheet is not protected!")
            End Try

            ' The array is indexed by row number, so it is sized to the last row; slots below the
            ' start row keep their old values or stay Nothing.
            ReDim Preserve sValuesRead(lLastRowNumber)
            ' A numeric column such as "3" is turned into its letter ("C"), and because sColumn is
            ' ByRef the caller's string changes too.
            If IsNumeric(sColumn) Then sColumn = ColumnLetter(sColumn)
            For i As Integer = lStartAtRow To lLastRowNumber
                ' Value2 returns the raw cell value without currency or date formatting.
                sValuesRead(i) = oMySheet.Range(sColumn & i).Value2
            Next
            Return True
        End If
    End Function
    Public Sub ColorInterior(ByRef lRow As Integer, ByRef sColumn As String, ByRef iColor As Short)
        ' A numeric column is turned into its letter here as well, and the ByRef column argument
        ' is updated in the same way.
        If IsNumeric(sColumn) Then sColumn = ColumnLetter(sColumn)
        With oMySheet.Range(sColumn & lRow).Interior
            ' To change the backgound color of the header
            .ColorIndex = iColor
            .Pattern = xlSolid
        End With
    End Sub

    Private Function ColumnLetter(ByVal ColumnNumber As Integer) As String
        If ColumnNumber > 26 Then
            ' Two letters for columns past 26, e.g. 28 gives (27 \ 26) + 64 = 65 "A" and (27 Mod
            ' 26) + 65 = 66 "B", so "AB".
            ColumnLetter = Chr((ColumnNumber - 1) \ 26 + 64) & Chr((ColumnNumber - 1) Mod 26 + 65)
        Else
            ' Single letter, e.g. 26 + 64 = 90, giving "Z".
            ColumnLetter = Chr(ColumnNumber + 64)
        End If
    End Function

    Public Function SetWorkbookAndSheet(ByVal sOpenedWorkBookName As String, ByVal sSheetName As String) As String
        Try
            ' Both selections are cleared first, so any result other than "OK" leaves neither a
            ' workbook nor a sheet selected.
            oMyWorkBook = Nothing
            oMySheet = Nothing
            If sOpenedWorkBookName <> "" Then
                'To avoid two alert-screens ("save changes to u.doc")
                oMyWorkBook = oExcelApp.Workbooks(sOpenedWorkBookName)
            End If
            If oMyWorkBook Is Nothing Then
                Return "Excel file not found."
            End If
            If sSheetName <> "" Then
                oMySheet = oMyWorkBook.Sheets(sSheetName)
            End If
            If oMySheet Is Nothing Then
                Return "Excel sheet not found."
            End If
            Return "OK"
        Catch ex As Exception
            clsError.FormatErrorText(ex, "")
            ' An empty string marks an exception, so callers can tell it apart from "OK" and from
            ' the two not-found messages.
            Return ""
        End Try
    End Function
    Public Function SaveAs(ByVal sPathAndName As String) As Boolean
        Try
            If oMyWorkBook Is Nothing Then
                Return False
            End If
            ' The file is written with the format constant declared at the top of the class and
            ' with no passwords, backup or read-only prompt.
            oMyWorkBook.SaveAs(Filename:=sPathAndName, FileFormat:=xlNormal, Password:="", WriteResPassword:="", ReadOnlyRecommended:=False, CreateBackup:=False)
            Return True
        Catch
            Return False
        End Try
    End Function
    Public Function CloseWorkbook(ByVal bSaveChanges As Boolean) As Boolean
        Try
            If oMyWorkBook Is Nothing Then
                Return False
            End If
            ' bSaveChanges is passed straight to Excel's Close; oMyWorkBook still holds the closed
            ' workbook afterwards.
            oMyWorkBook.Close(SaveChanges:=bSaveChanges)
            Return True
        Catch ex As Exception
            clsError.FormatErrorText(ex, "")
            Return False
        End Try
    End Function

    Private Function CloseExcel() As Short
        ' (For now) obsolete function to kill the Excel session; a session is much more controlled by opening the Excel session by the application itself.
        'Non-obsolete: GetExcel
        ' Visual Basic programmatically to open Excel
        ' http://support.microsoft.com/kb/306022/en-us
        'Every Excel process is one 'app'.
        Dim p As Process
        ' Returns how many Excel processes were killed; a process that fails to die is skipped and
        ' not counted.
        Dim PList As Process() = Process.GetProcessesByName("Excel")
        For Each p In PList
            Try
                p.Kill()
                p.Close()
                CloseExcel += 1
            Catch ex As Exception

            End Try
        Next
        'Using CloseMainWindow does NOT work in this case
    End Function

End Class
