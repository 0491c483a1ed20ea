' Builds a list of files from folder searches and dropped files, shows it in a grid, and can
' rename and re-date files from a sheet in an open Excel workbook. Searches and drops both go
' through AddFilesToDS into the single tbFiles table of dsAllFiles; the grid is bound to it in the
' constructor and again after each search, and the report options re-bind the grid to a filtered
' view or to duplicate rows copied into dsDuplicates. Long jobs run on the UI thread and call
' Application.DoEvents, and btnExit's caption doubles as the cancel flag: "Cancel" while busy,
' "Exit" when idle, and the search stops once it reads "Exit". Window position and the last search
' inputs are restored on load and saved when the program exits.
Option Explicit On
Imports System.IO


Public Class Form1


    ''' <summary>
    ''' Wrapper around the running Excel instance; it is used for workbook selection, for reading
    ''' columns and for colouring the cells the import has handled.
    ''' </summary>
    Dim cExcel As New clsExcel
    Dim iTextMatches As Integer
    Dim iFilesFound As Integer
    Dim iFilesNotFound As Integer
    Dim sFolderListTab As String
    Dim lTextMatches As Long
    Dim sLookupDataFromExcel() As String
    Dim sReplaceDataFromExcel() As String
    ''' <summary>
    ''' Shared, so it can be reached as Form1.oAllWorkbooks from other forms; both Excel pickers
    ''' fill it just before opening FormFoundExelFiles.
    ''' </summary>
    Public Shared oAllWorkbooks() As Object

    Dim BatchEndTime As Object
    Dim BatchTimeStart As Object
    Dim BatchTotalTime As Object
    Dim PerformanceTime As New Stopwatch

    ''' <summary>
    ''' Red-background row style, created in Form1_Load, so it is Nothing until the form has loaded.
    ''' </summary>
    Private m_StyleBkgRed As DataGridViewCellStyle

    ''' <summary>
    ''' In the shown code only its TableName is read, as the DataMember of the grid's BindingSource,
    ''' so it has to stay equal to the name of the table in dsAllFiles.
    ''' </summary>
    Dim objAllFiles As File_Search_Report.Business.FileBusiness
    ''' <summary>
    ''' Master file list; every search and drop appends rows to its one table, and
    ''' btnClearList_Click empties it.
    ''' </summary>
    Dim dsAllFiles As New DataSet
    ''' <summary>
    ''' Holds the rows of the last duplicates report; it is replaced by a schema-only clone each
    ''' time such a report is chosen.
    ''' </summary>
    Dim dsDuplicates As New DataSet
    Public Structure DirInfo
        Public DirName As String
    End Structure

    ''' <summary>
    ''' Builds the tbFiles table and the grid columns before the form is shown, so both exist before
    ''' Form1_Load or any search runs.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent()
        Dim sPath As String = ""
        objAllFiles = New File_Search_Report.Business.FileBusiness(sPath)
        ' Must match the table name added below, because the BindingSource looks the table up by
        ' this name.
        objAllFiles.TableName = "tbFiles"

        ' dsAllFiles is a new DataSet at this point, so this block runs once per form; Columns.Add
        ' with only a name makes String columns, so sizes and times are stored as text.
        If dsAllFiles.Tables.Count = 0 Then
            dsAllFiles.Tables.Add("tbFiles")
            dsAllFiles.Tables(0).Columns.Add("Path")
            dsAllFiles.Tables(0).Columns.Add("File Name")
            dsAllFiles.Tables(0).Columns.Add("New File Name")
            dsAllFiles.Tables(0).Columns.Add("Size (KB)")
            dsAllFiles.Tables(0).Columns.Add("Last Write Time")
            dsAllFiles.Tables(0).Columns.Add("New Last Write Time")
            dsAllFiles.Tables(0).Columns.Add("Last Access Time")
            dsAllFiles.Tables(0).Columns.Add("New Last Access Time")
            dsAllFiles.Tables(0).Columns.Add("Creation Time")
            dsAllFiles.Tables(0).Columns.Add("New Creation Time")

            DataGridView1.DataBindings.Clear()
            ' With auto-generation off, only the columns added below appear; "New File Name" stays
            ' in the table but gets no grid column.
            DataGridView1.AutoGenerateColumns = False


            ' Path must be grid column 0 and File Name column 1, because
            ' DataGridView1_CellContentClick decides what to open by column index.
            Dim linkColumn As New DataGridViewLinkColumn()
            linkColumn.DataPropertyName = "Path"
            linkColumn.Name = "Path"
            linkColumn.HeaderText = "Path"
            DataGridView1.Columns.Add(linkColumn)
            linkColumn.Width = 250

            Dim linkColumn2 As New DataGridViewLinkColumn()
            linkColumn2.DataPropertyName = "File Name"
            linkColumn2.Name = "File Name"
            linkColumn2.HeaderText = "File Name"
            DataGridView1.Columns.Add(linkColumn2)
            linkColumn2.Width = 500


            Dim textColumn As New DataGridViewTextBoxColumn()
            textColumn = New DataGridViewTextBoxColumn()
            textColumn.DataPropertyName = "Size (KB)"
            textColumn.Name = "Size (KB)"
            textColumn.HeaderText = "Size (KB)"
            DataGridView1.Columns.Add(textColumn)

            textColumn = New DataGridViewTextBoxColumn()
            textColumn.DataPropertyName = "Last Write Time"
            textColumn.Name = "Last Write Time"
            textColumn.HeaderText = "Last Write Time"
            DataGridView1.Columns.Add(textColumn)
            textColumn.Width = 150

            textColumn = New DataGridViewTextBoxColumn()
            textColumn.DataPropertyName = "New Last Write Time"
            textColumn.Name = "New Last Write Time"
            textColumn.HeaderText = "New Last Write Time"
            DataGridView1.Columns.Add(textColumn)
            textColumn.Width = 150
            ' The "New ..." time columns are bound but hidden.
            textColumn.Visible = False

            textColumn = New DataGridViewTextBoxColumn()
            textColumn.DataPropertyName = "Last Access Time"
            textColumn.Name = "Last Access Time"
            textColumn.HeaderText = "Last Access Time"
            DataGridView1.Columns.Add(textColumn)
            textColumn.Width = 150

            textColumn = New DataGridViewTextBoxColumn()
            textColumn.DataPropertyName = "New Last Access Time"
            textColumn.Name = "New Last Access Time"
            textColumn.HeaderText = "New Last Access Time"
            DataGridView1.Columns.Add(textColumn)
            textColumn.Width = 150
            textColumn.Visible = False


            textColumn = New DataGridViewTextBoxColumn()
            textColumn.DataPropertyName = "Creation Time"
            textColumn.Name = "Creation Time"
            textColumn.HeaderText = "Creation Time"
            DataGridView1.Columns.Add(textColumn)
            textColumn.Width = 150

            textColumn = New DataGridViewTextBoxColumn()
            textColumn.DataPropertyName = "New Creation Time"
            textColumn.Name = "New Creation Time"
            textColumn.HeaderText = "New Creation Time"
            DataGridView1.Columns.Add(textColumn)
            textColumn.Width = 150
            textColumn.Visible = False

            ' Binding through a BindingSource on the DataSet lets rows added later to tbFiles show
            ' up without re-binding.
            Dim bsAllFiles As New BindingSource(dsAllFiles, objAllFiles.TableName)
            DataGridView1.DataSource = bsAllFiles
        End If

    End Sub
    ''' <summary>
    ''' ShowDialog blocks Form1_Load until the splash form closes.
    ''' </summary>
    Private Sub ShowSplash()

        Dim frmSplash As New SplashScreen1()

        frmSplash.ShowDialog()

    End Sub
    ''' <summary>
    ''' Runs once when the form first loads: it restores the saved settings, shows the splash, and
    ''' sets the initial status text and tooltips.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.GroupBox2.Visible = False

        ' GetSetting returns the given default ("100") when nothing was saved; the values are
        ' written back by btnExit_Click.
        Me.Left = CInt(GetSetting(My.Application.Info.AssemblyName, "FormPosition", "Left", "100"))
        Me.Top = CInt(GetSetting(My.Application.Info.AssemblyName, "FormPosition", "Top", "100"))

        Me.Text = My.Application.Info.Title & " ~ Ver." & My.Application.Info.Version.Major.ToString & "." & My.Application.Info.Version.Minor.ToString & "." & My.Application.Info.Version.Build.ToString & " ~ Bluefield Tools"

        ' Last selections
        txtFileNameSearch.Text = GetSetting(My.Application.Info.AssemblyName, "LastSettings", "FileNameSearch", "*.*")
        ' Defaults to all files under C:\ the first time; later runs get the values saved on exit.
        txtFolderSearch.Text = GetSetting(My.Application.Info.AssemblyName, "LastSettings", "FolderSearch", "C:\")
        ' Show the form
        Me.Visible = True
        ' The splash is shown on this thread, before the register dialog: under Mono a second UI
        ' thread corrupts memory, and a form cannot close itself while another modal form is active.
        ShowSplash()
        If Not t.ein Then

            btnr.Visible = True
            Dim Ziua As Long = t.preatirziu
            Dim f As New tfr
            f.ShowDialog()
        Else
            btnr.Visible = False
        End If

        ' OLE colours are laid out as 0x00BBGGRR, so &HC000 is green (the idle colour) and &HFF,
        ' used while busy, is red.
        lblStatus.Text = "Ready !"
        lblStatus.ForeColor = ColorTranslator.FromOle(&HC000)
        Me.Activate()

        FolderBrowserDialog1.ShowNewFolderButton = False
        btnExit.Text = "Exit"
        lblTimeSearch.Text = ""

        ToolTip1.SetToolTip(btnImportFromExcel, "Use *.* to search for all files.")
        ToolTip1.SetToolTip(DataGridView1, "Drag and drop files here.")
        ToolTip1.SetToolTip(PictureBox1, "Click Here to Visit our Web Site and Explore More Software!")
        ToolTip1.SetToolTip(btnClearList, "Clear all items in the list.")
        ToolTip1.SetToolTip(btnHelp, "Click here to visit our web site for help on this software and to explore more software!")

        ' This style is built after the splash dialog has closed, so nothing that runs while the
        ' splash is open can use it.
        m_StyleBkgRed = New DataGridViewCellStyle()
        m_StyleBkgRed.BackColor = Color.Red


    End Sub
    Private Sub btnr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnr.Click

        Dim Register As tfr
        Register = New tfr
        Register.ShowDialog()

    End Sub

    ''' <summary>
    ''' Validates the inputs, optionally clears the old results, then runs RecursiveSearch
    ''' synchronously and re-binds the grid to the grown table.
    ''' </summary>
    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click

        ' While btnr is visible, each search first calls t.InregClickuri and is refused, with tfr
        ' shown, once t.lZileramase is below 1.
        If btnr.Visible Then
            t.InregClickuri()
            If t.lZileramase < 1 Then
                Dim Register As tfr
                Register = New tfr
                Register.ShowDialog()
                Exit Sub
            End If
        End If

        ' Both inputs are required; the pattern goes straight to Directory.GetFiles, so "*.*"
        ' lists every file.
        If Len(txtFileNameSearch.Text) < 1 Then
            MsgBox("Cannot search. Please enter a file name, or *.* to locate all files!")
            txtFileNameSearch.Focus()
            Exit Sub
        End If

        If Len(txtFolderSearch.Text) < 1 Then
            MsgBox("Cannot search. Please enter a folder name!")
            txtFolderSearch.Focus()
            Exit Sub
        End If

        ' The folder text is normalised to end in a backslash, matching the folder picker, and the
        ' normalised value is what gets saved on exit.
        If Not txtFolderSearch.Text.EndsWith("\") Then
            txtFolderSearch.Text = txtFolderSearch.Text & "\"
        End If
        Dim Response As MsgBoxResult


        ' The prompt only appears when the grid already has more than one row; Yes clears the
        ' list, No appends to it, and Cancel or closing the box aborts the search.
        If DataGridView1.Rows.Count > 1 Then
            Response = MsgBox("Click YES to clear the existing results and begin a new list, or " & vbCrLf & "click NO to keep the exiting results list and add files to it.", MsgBoxStyle.YesNoCancel)
            Select Case Response
                Case MsgBoxResult.Yes
                    btnClearList_Click(Nothing, Nothing)
                Case MsgBoxResult.No

                Case Else
                    Exit Sub
            End Select
        End If

        ' Entering busy mode: btnExit is re-enabled after DisableInterface and relabelled
        ' "Cancel", which is the state RecursiveSearch checks to keep going.
        lblStatus.Text = "Please wait. Searching!"
        lblStatus.ForeColor = ColorTranslator.FromOle(&HFF)
        Me.DisableInterface()
        btnExit.Enabled = True
        btnExit.Text = "Cancel"
        ' Runs to completion on this thread; clicks are handled only inside the DoEvents calls in
        ' RecursiveSearch.
        RecursiveSearch(txtFolderSearch.Text, txtFileNameSearch.Text)

        ' A fresh BindingSource re-attaches the grid to tbFiles, undoing any report view bound by
        ' ReportsOptions_Click.
        DataGridView1.DataBindings.Clear()
        Dim bsAllFiles As New BindingSource(dsAllFiles, objAllFiles.TableName)
        DataGridView1.DataSource = bsAllFiles

        lblStatus.Text = "Ready !"
        lblStatus.ForeColor = ColorTranslator.FromOle(&HC000)
        btnExit.Text = "Exit"
        EnableInterface()

        ' The grid now shows all files again, so the option buttons are brought back in line with
        ' it.
        optAllFiles.Checked = True
        lblTotalFiles.Text = DataGridView1.RowCount.ToString
    End Sub

    ''' <summary>
    ''' DataSet.Clear removes rows but keeps the tables and columns, so the existing grid bindings
    ''' stay valid.
    ''' </summary>
    Private Sub btnClearList_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClearList.Click
        lblTotalFiles.Text = "0"
        dsAllFiles.Clear()
        dsDuplicates.Clear()
    End Sub

    ''' <summary>
    ''' Files are only picked from workbooks already open in Excel; the selected one comes back
    ''' through the dialog's Tag.
    ''' </summary>
    Private Sub btnSelectSearchReplaceTextExcelFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectSearchReplaceTextExcelFile.Click
        If cExcel.GetExcel(True) = "OK" Then
            ' List of all existing Office Workbooks that are opened
            oAllWorkbooks = cExcel.GetAllWorkbooks
            ' Show list of all existing Office Workbooks that are opened
            Dim frmFoundExcelFiles As FormFoundExelFiles
            frmFoundExcelFiles = New FormFoundExelFiles
            frmFoundExcelFiles.ShowDialog()
            ' If a file is selected
            If Not frmFoundExcelFiles.Tag Is Nothing Then
                ' A Tag of Nothing means the dialog closed without a choice, and the text box is
                ' left as it was.
                txtSearchReplaceTextExcelFile.Text = frmFoundExcelFiles.Tag.ToString
            End If
            ' A form shown with ShowDialog is hidden, not disposed, when it closes, so it is
            ' disposed here once its Tag has been read.
            frmFoundExcelFiles.Dispose()
        End If

    End Sub

    ''' <summary>
    ''' Sets creation, last-write and last-access time of an existing file to the same value; it
    ''' returns False without touching anything when the file does not exist.
    ''' </summary>
    Public Function Touch(ByVal filename As String, _
      ByVal newDateTime As DateTime) As Boolean
        'Use the Exists method of the File class to determine if the file exists. 
        'The Exists method requires a single argument that specifies the name of 
        'the file to check for. The method returns True if the file exists, and 
        'False if it does not.
        If System.IO.File.Exists(filename) Then
            'Set the creation time.
            System.IO.File.SetCreationTime(filename, newDateTime)

            'Set the time the file was last written to.
            System.IO.File.SetLastWriteTime(filename, newDateTime)

            'Set the time the file was last accessed.
            System.IO.File.SetLastAccessTime(filename, newDateTime)
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Reads the chosen sheet of an open workbook and, row by row, renames the file named in
    ''' columns A and B to the name in C, sets its dates from F, H and J, and colours each cell it
    ''' acted on.
    ''' </summary>
    Private Sub btnImportFromExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImportFromExcel.Click
        If Len(txtSearchReplaceTextExcelFile.Text) < 1 Then
            MsgBox("Please select Excel file with Search and Replace Text information! The Excel file must be opened")
            txtSearchReplaceTextExcelFile.Focus()
        ElseIf Not IsNumeric(txtReadTextSheetNumber.Text) Then
            MsgBox("Please enter a numeric value for the sheet!")
            txtReadTextSheetNumber.Focus()
        ElseIf txtReadTextSheetNumber.Text < 1 Then
            MsgBox("Please enter a value greater than 0 for the sheet number!")
            txtReadTextSheetNumber.Focus()
        Else
            Dim bRet As Boolean
            Dim sBook As String
            Dim iRow As Integer

            lblStatus.Text = "Please wait!"
            lblStatus.ForeColor = ColorTranslator.FromOle(&HFF)
            DisableInterface()
            btnExit.Enabled = True
            btnExit.Text = "Cancel"

            ' Only the file name is passed to cExcel; e.g. "C:\Data\list.xlsx" has its last
            ' backslash at position 8, so Mid from 9 gives "list.xlsx". Text without a backslash
            ' is used whole.
            sBook = txtSearchReplaceTextExcelFile.Text
            sBook = Mid(sBook, InStrRev(sBook, "\", Len(sBook)) + 1)

            ' Both failure branches restore the idle UI before leaving, since the interface was
            ' disabled above.
            bRet = cExcel.GetWorkbookAndActiveSheet(sBook)
            If bRet = False Then
                MsgBox("Excel file not found! Open the Excel file and try again.")
                lblStatus.Text = "Ready !"
                lblStatus.ForeColor = ColorTranslator.FromOle(&HC000)
                btnExit.Text = "Exit"
                EnableInterface()
                Exit Sub  ' Excel file not found
            End If

            ' CShort throws an OverflowException for sheet numbers above 32767.
            bRet = cExcel.GetSheet(CShort(txtReadTextSheetNumber.Text), "")
            If bRet = False Then
                MsgBox("Specified sheet number not found! Check the Excel file and try again.")
                lblStatus.Text = "Ready !"
                lblStatus.ForeColor = ColorTranslator.FromOle(&HC000)
                btnExit.Text = "Exit"
                EnableInterface()
                Exit Sub  ' sheet not found
            End If

            Dim oFile As clsFileInfoEx = Nothing

            lblStatus.Text = "Please wait! Reading Excel data."
            Application.DoEvents()
            ' 1. Read "Column A (Path)" 
            Dim sColumnA() As String = Nothing
            Dim sColumnB() As String = Nothing
            Dim sColumnC() As String = Nothing
            Dim sColumnF() As String = Nothing
            Dim sColumnH() As String = Nothing
            Dim sColumnJ() As String = Nothing
            ' Column layout of the sheet: A folder path, B current file name, C new file name, F
            ' last-write date, H last-access date, J creation date, with dates held as Excel
            ' serial numbers.
            cExcel.ReadColumn("A", sColumnA, 0, 0)
            cExcel.ReadColumn("B", sColumnB, 0, 0)
            cExcel.ReadColumn("C", sColumnC, 0, 0)
            cExcel.ReadColumn("F", sColumnF, 0, 0)
            cExcel.ReadColumn("H", sColumnH, 0, 0)
            cExcel.ReadColumn("J", sColumnJ, 0, 0)

            Dim i As Integer
            ' Starts at index 2, and the same i is passed to ColorInterior as the row, whose
            ' column numbers 2, 3, 6, 8 and 10 match the letters B, C, F, H and J. Each other
            ' column array is indexed with the same i, so it has to reach as far as column A's.
            For i = 2 To UBound(sColumnA)
                lblStatus.Text = "Please wait! Processing row: " & i.ToString
                Application.DoEvents()
                ' Path and name are joined with no separator, so column A must end in a backslash,
                ' as the Path column filled by AddFilesToDS does.
                If File.Exists(sColumnA(i) & sColumnB(i)) Then
                    ' 2. Create File Objects for the "Old Filename"
                    Dim objFile As Object = New System.IO.FileInfo(sColumnA(i) & sColumnB(i))
                    ' 3. Check if the "New Filename" exists
                    If Not My.Computer.FileSystem.FileExists(sColumnA(i) & sColumnC(i)) Then
                        ' 4. Rename "Old Filename" to "New Filename"
                        If sColumnB(i) <> sColumnC(i) Then
                            ' A blank new name means "keep the name", so no rename is done and no
                            ' cell is coloured.
                            If Len(sColumnC(i)) > 0 Then
                                ' RenameFile takes only the new name and keeps the folder; e.g. A
                                ' "C:\Docs\", B "a.txt", C "b.txt" renames C:\Docs\a.txt to
                                ' C:\Docs\b.txt.
                                My.Computer.FileSystem.RenameFile(sColumnA(i) & sColumnB(i), sColumnC(i))
                                ' After the rename, B and the FileInfo are switched to the new
                                ' name so the date updates below reach the renamed file.
                                sColumnB(i) = sColumnC(i)
                                objFile = New System.IO.FileInfo(sColumnA(i) & sColumnB(i))
                                cExcel.ColorInterior(i, 3, 4)
                            End If
                        End If
                    Else
                        ' The target name already exists, so no rename is done and the new-name
                        ' cell gets a different colour; the date updates still apply to the file
                        ' under its old name.
                        cExcel.ColorInterior(i, 3, 3)
                    End If
                    ' An empty date cell leaves that file time unchanged; only non-empty cells are
                    ' converted and coloured.
                    If Len(sColumnF(i)) > 0 Then
                        Dim Day As Integer
                        Dim Month As Integer
                        Dim Year As Integer
                        ' CLng rounds the cell value, so a serial with a time part such as
                        ' 45000.75 becomes day 45001, and the time set below is midnight of that
                        ' day.
                        ExcelSerialDateToDMY(CLng(sColumnF(i)), Day, Month, Year)
                        ' objFile is typed Object, so this property set is late-bound; setting
                        ' FileInfo.LastWriteTime writes the time to the file on disk.
                        objFile.LastWriteTime = New System.DateTime(Year, Month, Day)
                        cExcel.ColorInterior(i, 6, 4)
                    End If
                    If Len(sColumnJ(i)) > 0 Then
                        Dim Day As Integer
                        Dim Month As Integer
                        Dim Year As Integer
                        ExcelSerialDateToDMY(CLng(sColumnJ(i)), Day, Month, Year)
                        objFile.CreationTime = New System.DateTime(Year, Month, Day)
                        cExcel.ColorInterior(i, 10, 4)
                    End If
                    If Len(sColumnH(i)) > 0 Then
                        Dim Day As Integer
                        Dim Month As Integer
                        Dim Year As Integer
                        ExcelSerialDateToDMY(CLng(sColumnH(i)), Day, Month, Year)
                        objFile.LastAccessTime = New System.DateTime(Year, Month, Day)
                        cExcel.ColorInterior(i, 8, 4)
                    End If

                    Dim dtmTest2 As New System.DateTime(2005, 12, 12, 4, 30, 45, 12)
                Else
                    ' The source file in A and B does not exist, so the row is skipped and its B
                    ' cell is coloured instead.
                    cExcel.ColorInterior(i, 2, 3)
                End If
            Next i
        End If

        lblStatus.Text = "Ready !"
        lblStatus.ForeColor = ColorTranslator.FromOle(&HC000)
        btnExit.Text = "Exit"
        Me.EnableInterface()
    End Sub

    ''' <summary>
    ''' Converts an Excel day serial (1 = 1 Jan 1900) into day, month and year with integer
    ''' Julian-day arithmetic. Trace for serial 1: it becomes 2, nTemp = 2483590, nTemp4 = 67, nTemp
    ''' = 36465, nYear0 = 99, nTemp = 337, nMonth0 = 11, giving day 1, month 1, year
    ''' 100*(67-49)+99+1 = 1900.
    ''' </summary>
    Sub ExcelSerialDateToDMY(ByVal nSerialDate As Int32, _
ByRef nDay As Int32, _
ByRef nMonth As Int32, _
ByRef nYear As Int32)
        ' Modified Julian to DMY calculation with an addition of 2415019
        Dim nTemp As Int32
        ' Serial 60 is Excel's 29 Feb 1900, which has no real calendar day, so it is returned
        ' directly.
        If nSerialDate = 60 Then
            nDay = 29
            nMonth = 2
            nYear = 1900
            Exit Sub
        ElseIf nSerialDate < 60 Then
            ' Because of the 29-02-1900 bug, any serial date 
            ' under 60 is one off... Compensate.
            nSerialDate = nSerialDate + 1
        End If
        ' Modified Julian to DMY calculation with an addition of 2415019
        nTemp = nSerialDate + 68569 + 2415019
        ' Each Int truncates a Double quotient toward negative infinity, which is exact here
        ' because every intermediate value is positive for serials of 1 or more.
        Dim nTemp4 As Int32 = Int(4 * nTemp / 146097)
        nTemp = nTemp - Int((146097 * nTemp4 + 3) / 4)
        Dim nYear0 As Int32 = Int(4000 * (nTemp + 1) / 1461001)
        nTemp = nTemp - Int(1461 * nYear0 / 4) + 31
        Dim nMonth0 As Int32 = Int(80 * nTemp / 2447)
        ' nMonth0 counts months from March, which is why months 11 and 12 (January and February)
        ' are folded into the next year below.
        nDay = nTemp - Int(2447 * nMonth0 / 80)
        nTemp = Int(nMonth0 / 11)
        nMonth = nMonth0 + 2 - 12 * nTemp
        nYear = 100 * (nTemp4 - 49) + nYear0 + nTemp
    End Sub

    Private Sub DragAndDropList()

        Dim i As Integer
        For i = 0 To DataGridView1.Rows.Count - 1
            Application.DoEvents()
            ' Stop if the user cancelled
            If btnExit.Text = "Exit" Then
                Exit For
            End If

            iFilesFound += 1

            iFilesNotFound += 1
            DataGridView1.Rows(DataGridView1.Rows.Count - 2).DefaultCellStyle = m_StyleBkgRed
        Next i
    End Sub

    Private Sub btnSelectExcelFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim bRet As Boolean
        bRet = cExcel.ConnectToExcel
        If bRet = False Then
            MsgBox("Excel is not running! Open an Excel file and try again.")
            Exit Sub  ' Excel is not running
        End If

        ' List of all existing Office Workbooks that are opened
        oAllWorkbooks = cExcel.GetAllWorkbooks
        ' Show list of all existing Office Workbooks that are opened
        Dim frmFoundExcelFiles As New FormFoundExelFiles
        frmFoundExcelFiles.ShowDialog()
        frmFoundExcelFiles.Dispose()

    End Sub

    Private Sub btnSelectFolderListTab_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim DialogResult As DialogResult
        FolderBrowserDialog1.ShowNewFolderButton = False
        If sFolderListTab.Length Then
            FolderBrowserDialog1.SelectedPath = sFolderListTab
        End If

        FolderBrowserDialog1.Description = "Select a Folder"
        DialogResult = FolderBrowserDialog1.ShowDialog()
        If DialogResult = DialogResult.OK Then
            sFolderListTab = FolderBrowserDialog1.SelectedPath
            If Not sFolderListTab.EndsWith("\") Then
                sFolderListTab = FolderBrowserDialog1.SelectedPath & "\"
            End If

        End If
    End Sub

    ''' <summary>
    ''' Opens the picker at the current folder text; any result other than Cancel replaces it,
    ''' always ending in a backslash.
    ''' </summary>
    Private Sub btnChangeFolder_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnSelectFolder.Click
        Dim DialogResult As DialogResult
        FolderBrowserDialog1.ShowNewFolderButton = False
        FolderBrowserDialog1.SelectedPath = txtFolderSearch.Text
        FolderBrowserDialog1.Description = "Select a Folder"
        DialogResult = FolderBrowserDialog1.ShowDialog()
        If DialogResult <> DialogResult.Cancel Then
            txtFolderSearch.Text = FolderBrowserDialog1.SelectedPath
            If Not txtFolderSearch.Text.EndsWith("\") Then
                txtFolderSearch.Text = FolderBrowserDialog1.SelectedPath & "\"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Depth-first walk: files of sPath are added first, then each subfolder is searched when
    ''' chkUseSubFolders is ticked, with one recursion level per folder level.
    ''' </summary>
    Private Sub RecursiveSearch(ByVal sPath As String, ByVal strPattern As String)
        Application.DoEvents()

        ' Cancel check: a Cancel click handled inside the DoEvents above sets the caption to
        ' "Exit", so this call and every later one returns immediately and the whole walk unwinds.
        If btnExit.Text = "Exit" Then
            Exit Sub
        End If

        Dim sDirectory As String
        Dim results As String()
        Dim dirResult As String()

        Try
            ' Subfolders are listed before files, so a folder that cannot be read throws before
            ' any of its files are added, and the Catch below skips that folder and its whole
            ' subtree without a message.
            dirResult = Directory.GetDirectories(sPath)
            results = Directory.GetFiles(sPath, strPattern)

            AddFilesToDS(results)

            ' The subfolder list is read even when subfolders are not searched, so an unreadable
            ' folder is still skipped in that mode.
            If chkUseSubFolders.CheckState = CheckState.Checked Then
                For Each sDirectory In dirResult
                    RecursiveSearch(sDirectory, strPattern)
                Next sDirectory
            End If
        Catch ex As Exception

        End Try

        ' Updated after each folder, so the labels show the running count and the last folder
        ' finished.
        lblTotalFiles.Text = Me.DataGridView1.RowCount.ToString
        lblStatus.Text = sPath
    End Sub

    ''' <summary>
    ''' Appends one row per path to tbFiles; used by both the search and drag-and-drop.
    ''' </summary>
    Private Sub AddFilesToDS(ByVal strFiles() As String)
        Dim oFile As clsFileInfoEx = Nothing

        For Each sFile As String In strFiles
            oFile = New clsFileInfoEx(sFile)
            Dim objFile As System.IO.FileInfo = oFile.FileInfo
            ' The row is added before its fields are filled, so the Catch below has to remove it
            ' again when reading the file fails.
            Dim oRow As DataRow = dsAllFiles.Tables(0).Rows.Add()

            ' Only a root folder such as "C:\" already ends in a backslash; "C:\Docs\a.txt" gives
            ' "C:\Docs", stored as "C:\Docs\", so Path & File Name always forms the full path.
            If objFile.DirectoryName.EndsWith("\") Then
                oRow.Item("Path") = objFile.DirectoryName
            Else
                oRow.Item("Path") = objFile.DirectoryName & "\"
            End If

            Try
                oRow.Item("File Name") = objFile.Name
                ' Size in KB rounded to two decimals, e.g. 1536 bytes gives 1.5; anything up to 5
                ' bytes rounds to 0, which the empty-files report then treats as empty.
                oRow.Item("Size (KB)") = Math.Round((objFile.Length / 1024), 2)
                oRow.Item("Last Write Time") = objFile.LastWriteTime
                oRow.Item("Last Access Time") = objFile.LastAccessTime
                oRow.Item("Creation Time") = objFile.CreationTime
            Catch ex As Exception
                ' A path that is no readable file, such as a dropped folder, is not listed.
                dsAllFiles.Tables(0).Rows.Remove(oRow)
            End Try
        Next
    End Sub

    Private Sub RecursiveSearch(ByVal sPath As String, ByVal strPattern As String, ByRef DataGridView1 As DataGridView)
        Application.DoEvents()

        Try
            Dim dirResult As String()
            dirResult = Directory.GetDirectories(sPath)
            Dim results As String()
            results = Directory.GetFiles(sPath, strPattern)
            Dim oFile As clsFileInfoEx = Nothing
            For Each sFile As String In results
                oFile = New clsFileInfoEx(sFile)
                Dim objFile As System.IO.FileInfo = oFile.FileInfo

                If btnExit.Text = "Exit" Then
                    lblStatus.Text = "User interrupted"
                    lblStatus.ForeColor = ColorTranslator.FromOle(&HFF)
                    Exit Sub
                End If
            Next
        Catch
        End Try
    End Sub

    Private Function ReadEntities(ByRef sPathAndFileName As String) As String
        Application.DoEvents()
        Dim bAttributes As Boolean = False
        Dim bReadOnly As Boolean = False
        Dim bArchive As Boolean = False
        Try

        Catch ex As Exception

            clsError.FormatErrorText(ex, "")
            ReadEntities = "CannotOpen"
        End Try
    End Function
    ''' <summary>
    ''' Disables input controls during long jobs; callers re-enable btnExit afterwards because, as a
    ''' Button, it is disabled here too.
    ''' </summary>
    Private Sub DisableInterface()
        Dim curControl As Control
        ' Me.Controls holds only the form's direct children; controls inside a disabled container
        ' such as a GroupBox are blocked through the container.
        For Each curControl In Me.Controls
            If TypeOf curControl Is Button Or _
               TypeOf curControl Is ListBox Or _
               TypeOf curControl Is TextBox Or _
               TypeOf curControl Is CheckBox Or _
               TypeOf curControl Is GroupBox Then
                curControl.Enabled = False
            End If
        Next curControl
        ' GroupBox3 is disabled by name as well as by the type test above.
        GroupBox3.Enabled = False
    End Sub
    ''' <summary>
    ''' Re-enables every direct child of the form, whatever its type and whatever state it had
    ''' before DisableInterface ran.
    ''' </summary>
    Private Sub EnableInterface()

        Dim curControl As Control
        For Each curControl In Me.Controls
            curControl.Enabled = True
        Next curControl
        GroupBox3.Enabled = True
    End Sub

    ''' <summary>
    ''' While busy, closing the window is refused and treated as Cancel; when idle, btnExit_Click
    ''' saves the settings and ends the program.
    ''' </summary>
    Private Sub Form1_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Must be set before btnExit_Click runs, because that call changes the caption this test
        ' reads.
        e.Cancel = (btnExit.Text = "Cancel")
        btnExit_Click(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Acts as Cancel or Exit depending on its caption.
    ''' </summary>
    Private Sub btnExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnExit.Click

        ' Cancel path: setting the caption back to "Exit" is what stops RecursiveSearch; the click
        ' arrives through a DoEvents call inside the running loop.
        If btnExit.Text = "Cancel" Then
            EnableInterface()
            btnExit.Text = "Exit"
            lblStatus.Text = "User interrupted"
            lblStatus.ForeColor = ColorTranslator.FromOle(&HFF)
            lblTotalFiles.Text = DataGridView1.RowCount.ToString
        Else

            ' Saved under the assembly name and read back by Form1_Load on the next start.
            SaveSetting(My.Application.Info.AssemblyName, "FormPosition", "Left", Me.Left)
            SaveSetting(My.Application.Info.AssemblyName, "FormPosition", "Top", Me.Top)

            SaveSetting(My.Application.Info.AssemblyName, "LastSettings", "FileNameSearch", txtFileNameSearch.Text)
            SaveSetting(My.Application.Info.AssemblyName, "LastSettings", "FolderSearch", txtFolderSearch.Text)

            End
        End If
    End Sub

    ''' <summary>
    ''' Link clicks open the folder (column 0) or the file (column 1) with the program Windows
    ''' associates with it.
    ''' </summary>
    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

        If e.RowIndex >= 0 Then
            If btnExit.Text = "Cancel" Then
                MsgBox("The application cannot open files while searching!" & vbCr & "You can press Cancel button or wait for the search to end, " & _
                    "then click on links again to open files or folders.")
                Exit Sub
            End If
            Try
                ' Column positions come from the order in which the constructor added the grid
                ' columns.
                If e.ColumnIndex = 0 Then
                    Dim sSelectedPath As String = DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value.ToString
                    Process.Start(sSelectedPath)
                ElseIf e.ColumnIndex = 1 Then


                    ' Joins the Path cell from column 0 with the file name; this works because
                    ' AddFilesToDS stores every Path ending in a backslash.
                    Dim sSelectedFile As String = DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex - 1).Value.ToString & DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value.ToString
                    Process.Start(sSelectedFile)

                End If
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
        End If
    End Sub

    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        Process.Start("http://www.bluefield-tools.example")
    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        Process.Start("http://www.bluefield-tools.example")
    End Sub

    ''' <summary>
    ''' Accepts only file-list drags; without setting Effect the drop is refused and DragDrop never
    ''' fires.
    ''' </summary>
    Private Sub DataGridView1_DragEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles DataGridView1.DragEnter
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then

            e.Effect = DragDropEffects.All

        End If
    End Sub

    Private Sub DataGridView1_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles DataGridView1.DragDrop
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then

            Dim myFiles() As String

            ' FileDrop data is a string array of full paths; folders are not searched, only passed
            ' to AddFilesToDS as they are.
            myFiles = e.Data.GetData(DataFormats.FileDrop)
            AddFilesToDS(myFiles)
            lblTotalFiles.Text = DataGridView1.RowCount.ToString
        End If
    End Sub

    Private Sub DataGridView1_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataGridView1.DoubleClick

    End Sub


    ''' <summary>
    ''' Exports whatever the grid is currently bound to, so a duplicates or empty-files report is
    ''' exported as shown.
    ''' </summary>
    Private Sub btnExportToExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExportToExcel.Click
        lblStatus.Text = "Please wait!"
        lblStatus.ForeColor = ColorTranslator.FromOle(&HFF)
        Me.DisableInterface()
        btnExit.Enabled = True
        btnExit.Text = "Cancel"
        DataGridView_to_XLS.WriteDataGridViewToXLS(DataGridView1)
        lblStatus.Text = "Ready !"
        lblStatus.ForeColor = ColorTranslator.FromOle(&HC000)
        btnExit.Text = "Exit"
        EnableInterface()

    End Sub

    ''' <summary>
    ''' Shared Click handler for the four report options; whichever option is checked decides how
    ''' the grid is re-bound over the same tbFiles data.
    ''' </summary>
    Private Sub ReportsOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optAllFiles.Click, optDuplicateFileNames.Click, optEmptyFilesOnly.Click, optDuplicateFileNamesAndSizes.Click
        lblStatus.Text = "Please wait. Searching!"
        lblStatus.ForeColor = ColorTranslator.FromOle(&HFF)
        Me.Refresh()
        Me.DisableInterface()
        btnExit.Enabled = True
        btnExit.Text = "Cancel"

        If dsAllFiles.Tables.Count = 0 Then
            MsgBox("There are no files to process. Please search for files first.")
            Exit Sub
        End If
        ' The view sorts and filters tbFiles without changing the table itself.
        Dim dv As New DataView(dsAllFiles.Tables("tbFiles"))
        dv.AllowDelete = True
        dv.AllowEdit = False

        Dim dsDupl As New DataSet
        ' The all-files option binds the table directly, without a BindingSource.
        If optAllFiles.Checked Then
            DataGridView1.DataSource = dsAllFiles.Tables("tbFiles")
        End If

        ' Sorting by name puts equal names next to each other, so one pass comparing each row with
        ' the next finds every group.
        If optDuplicateFileNames.Checked Then
            dv.Sort = "File Name"
            ' Clone copies only the schema, so the report starts empty; the grid is bound before
            ' the loop and shows rows as they are imported.
            dsDuplicates = dsAllFiles.Clone
            DataGridView1.DataSource = dsDuplicates.Tables("tbFiles")
            Dim bDuplicates As Boolean = False
            Dim i As Integer
            ' bDuplicates marks an ongoing run, so the run's first row is imported only once; e.g.
            ' names a, a, a, b import rows 0 and 1 at i = 0, row 2 at i = 1, and the flag resets
            ' at i = 2.
            For i = 0 To dv.Count - 2
                Dim rowOne As DataRowView = dv.Item(i)
                Dim rowTwo As DataRowView = dv.Item(i + 1)

                ' Compared as strings, case-sensitively.
                If rowOne.Item("File Name").ToString = rowTwo.Item("File Name").ToString Then
                    If Not bDuplicates Then
                        bDuplicates = True
                        dsDuplicates.Tables(0).ImportRow(rowOne.Row)
                        dsDuplicates.Tables(0).ImportRow(rowTwo.Row)
                    Else
                        dsDuplicates.Tables(0).ImportRow(rowTwo.Row)
                    End If
                Else
                    bDuplicates = False
                End If
            Next
        End If

        ' Same run detection as above, with the size as a second key.
        If optDuplicateFileNamesAndSizes.Checked Then
            dv.Sort = "File Name,Size (KB)"
            dsDuplicates = dsAllFiles.Clone
            DataGridView1.DataSource = dsDuplicates.Tables("tbFiles")
            Dim bDuplicates As Boolean = False
            Dim i As Integer
            For i = 0 To dv.Count - 2
                Dim rowOne As DataRowView = dv.Item(i)
                Dim rowTwo As DataRowView = dv.Item(i + 1)

                ' Sizes are compared as rounded text, so two files whose sizes round to the same
                ' hundredth of a KB count as equal in size.
                If (rowOne.Item("File Name").ToString = rowTwo.Item("File Name").ToString) AndAlso (rowOne.Item("Size (KB)").ToString = rowTwo.Item("Size (KB)").ToString) Then
                    If Not bDuplicates Then
                        bDuplicates = True
                        dsDuplicates.Tables(0).ImportRow(rowOne.Row)
                        dsDuplicates.Tables(0).ImportRow(rowTwo.Row)
                    Else
                        dsDuplicates.Tables(0).ImportRow(rowTwo.Row)
                    End If
                Else
                    bDuplicates = False
                End If
            Next
        End If

        ' The size column holds text, so this sort orders sizes as strings, e.g. "10" before "9".
        If optEmptyFilesOnly.Checked Then
            dv.Sort = "Size (KB)"
            ' Matches rows whose stored size text is exactly "0".
            dv.RowFilter = "[Size (KB)] = '0'"
            DataGridView1.DataSource = dv
            DataGridView1.DataBindings.Clear()
            DataGridView1.DataSource = dv
        End If

        ' Counts the rows of whichever source the grid was just bound to.
        lblTotalFiles.Text = DataGridView1.RowCount.ToString
        lblStatus.Text = "Ready !"
        lblStatus.ForeColor = ColorTranslator.FromOle(&HC000)
        btnExit.Text = "Exit"
        EnableInterface()
    End Sub

End Class
