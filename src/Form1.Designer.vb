<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.lblFileName = New System.Windows.Forms.Label
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.btnImportFromExcel = New System.Windows.Forms.Button
        Me.btnSelectSearchReplaceTextExcelFile = New System.Windows.Forms.Button
        Me.txtSearchReplaceTextExcelFile = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtReadTextSheetNumber = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtFileNameSearch = New System.Windows.Forms.TextBox
        Me.txtFolderSearch = New System.Windows.Forms.TextBox
        Me.btnSearch = New System.Windows.Forms.Button
        Me.btnSelectFolder = New System.Windows.Forms.Button
        Me.chkUseSubFolders = New System.Windows.Forms.CheckBox
        Me.btnExit = New System.Windows.Forms.Button
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnHelp = New System.Windows.Forms.Button
        Me.lblStatus = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.chkCaseSensitive = New System.Windows.Forms.CheckBox
        Me.DataGridView1 = New System.Windows.Forms.DataGridView
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.lblTimeSearch = New System.Windows.Forms.Label
        Me.lblTotalFiles = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.btnClearList = New System.Windows.Forms.Button
        Me.btnr = New System.Windows.Forms.Button
        Me.btnExportToExcel = New System.Windows.Forms.Button
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.optEmptyFilesOnly = New System.Windows.Forms.RadioButton
        Me.optDuplicateFileNamesAndSizes = New System.Windows.Forms.RadioButton
        Me.optDuplicateFileNames = New System.Windows.Forms.RadioButton
        Me.optAllFiles = New System.Windows.Forms.RadioButton
        Me.GroupBox8 = New System.Windows.Forms.GroupBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblFileName
        '
        Me.lblFileName.AutoSize = True
        Me.lblFileName.Location = New System.Drawing.Point(100, 19)
        Me.lblFileName.Name = "lblFileName"
        Me.lblFileName.Size = New System.Drawing.Size(11, 13)
        Me.lblFileName.TabIndex = 0
        Me.lblFileName.Text = "-"
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.Controls.Add(Me.btnImportFromExcel)
        Me.GroupBox3.Controls.Add(Me.btnSelectSearchReplaceTextExcelFile)
        Me.GroupBox3.Controls.Add(Me.txtSearchReplaceTextExcelFile)
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Controls.Add(Me.txtReadTextSheetNumber)
        Me.GroupBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(398, 510)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(378, 118)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Change file names and dates based on data from Excel file:"
        '
        'btnImportFromExcel
        '
        Me.btnImportFromExcel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnImportFromExcel.FlatAppearance.MouseOverBackColor = System.Drawing.SystemColors.Info
        Me.btnImportFromExcel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnImportFromExcel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnImportFromExcel.Location = New System.Drawing.Point(240, 68)
        Me.btnImportFromExcel.Name = "btnImportFromExcel"
        Me.btnImportFromExcel.Size = New System.Drawing.Size(132, 23)
        Me.btnImportFromExcel.TabIndex = 1
        Me.btnImportFromExcel.Text = "Start Changing Files"
        Me.btnImportFromExcel.UseVisualStyleBackColor = True
        '
        'btnSelectSearchReplaceTextExcelFile
        '
        Me.btnSelectSearchReplaceTextExcelFile.FlatAppearance.MouseOverBackColor = System.Drawing.SystemColors.Info
        Me.btnSelectSearchReplaceTextExcelFile.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSelectSearchReplaceTextExcelFile.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSelectSearchReplaceTextExcelFile.Location = New System.Drawing.Point(240, 17)
        Me.btnSelectSearchReplaceTextExcelFile.Name = "btnSelectSearchReplaceTextExcelFile"
        Me.btnSelectSearchReplaceTextExcelFile.Size = New System.Drawing.Size(132, 23)
        Me.btnSelectSearchReplaceTextExcelFile.TabIndex = 0
        Me.btnSelectSearchReplaceTextExcelFile.Text = "Select Excel File"
        Me.btnSelectSearchReplaceTextExcelFile.UseVisualStyleBackColor = True
        '
        'txtSearchReplaceTextExcelFile
        '
        Me.txtSearchReplaceTextExcelFile.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSearchReplaceTextExcelFile.Location = New System.Drawing.Point(6, 19)
        Me.txtSearchReplaceTextExcelFile.Name = "txtSearchReplaceTextExcelFile"
        Me.txtSearchReplaceTextExcelFile.Size = New System.Drawing.Size(228, 20)
        Me.txtSearchReplaceTextExcelFile.TabIndex = 5
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(6, 52)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(78, 13)
        Me.Label1.TabIndex = 20
        Me.Label1.Text = "Sheet Number:"
        '
        'txtReadTextSheetNumber
        '
        Me.txtReadTextSheetNumber.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtReadTextSheetNumber.Location = New System.Drawing.Point(90, 47)
        Me.txtReadTextSheetNumber.Name = "txtReadTextSheetNumber"
        Me.txtReadTextSheetNumber.Size = New System.Drawing.Size(27, 20)
        Me.txtReadTextSheetNumber.TabIndex = 0
        Me.txtReadTextSheetNumber.Text = "1"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(11, 48)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(46, 13)
        Me.Label11.TabIndex = 20
        Me.Label11.Text = "Folder:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(11, 22)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(67, 13)
        Me.Label6.TabIndex = 20
        Me.Label6.Text = "File Name:"
        '
        'txtFileNameSearch
        '
        Me.txtFileNameSearch.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFileNameSearch.Location = New System.Drawing.Point(84, 19)
        Me.txtFileNameSearch.Name = "txtFileNameSearch"
        Me.txtFileNameSearch.Size = New System.Drawing.Size(538, 20)
        Me.txtFileNameSearch.TabIndex = 1
        '
        'txtFolderSearch
        '
        Me.txtFolderSearch.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFolderSearch.Location = New System.Drawing.Point(84, 45)
        Me.txtFolderSearch.Name = "txtFolderSearch"
        Me.txtFolderSearch.Size = New System.Drawing.Size(538, 20)
        Me.txtFolderSearch.TabIndex = 2
        '
        'btnSearch
        '
        Me.btnSearch.FlatAppearance.MouseOverBackColor = System.Drawing.SystemColors.Info
        Me.btnSearch.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSearch.Location = New System.Drawing.Point(628, 17)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(92, 23)
        Me.btnSearch.TabIndex = 0
        Me.btnSearch.Text = "Search"
        Me.btnSearch.UseVisualStyleBackColor = True
        '
        'btnSelectFolder
        '
        Me.btnSelectFolder.FlatAppearance.MouseOverBackColor = System.Drawing.SystemColors.Info
        Me.btnSelectFolder.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSelectFolder.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSelectFolder.Location = New System.Drawing.Point(628, 43)
        Me.btnSelectFolder.Name = "btnSelectFolder"
        Me.btnSelectFolder.Size = New System.Drawing.Size(92, 23)
        Me.btnSelectFolder.TabIndex = 2
        Me.btnSelectFolder.Text = "Change folder"
        Me.btnSelectFolder.UseVisualStyleBackColor = True
        '
        'chkUseSubFolders
        '
        Me.chkUseSubFolders.AutoSize = True
        Me.chkUseSubFolders.Checked = True
        Me.chkUseSubFolders.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkUseSubFolders.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkUseSubFolders.Location = New System.Drawing.Point(726, 47)
        Me.chkUseSubFolders.Name = "chkUseSubFolders"
        Me.chkUseSubFolders.Size = New System.Drawing.Size(117, 17)
        Me.chkUseSubFolders.TabIndex = 3
        Me.chkUseSubFolders.Text = "Include SubFolders"
        Me.chkUseSubFolders.UseVisualStyleBackColor = True
        '
        'btnExit
        '
        Me.btnExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnExit.FlatAppearance.MouseOverBackColor = System.Drawing.SystemColors.Info
        Me.btnExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnExit.Location = New System.Drawing.Point(872, 593)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(108, 23)
        Me.btnExit.TabIndex = 3
        Me.btnExit.Text = "Exit"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'btnHelp
        '
        Me.btnHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnHelp.FlatAppearance.MouseOverBackColor = System.Drawing.SystemColors.Info
        Me.btnHelp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnHelp.Location = New System.Drawing.Point(872, 550)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(108, 23)
        Me.btnHelp.TabIndex = 1
        Me.btnHelp.Text = "Help"
        Me.btnHelp.UseVisualStyleBackColor = True
        '
        'lblStatus
        '
        Me.lblStatus.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblStatus.AutoSize = True
        Me.lblStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatus.ForeColor = System.Drawing.Color.Red
        Me.lblStatus.Location = New System.Drawing.Point(9, 638)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(76, 13)
        Me.lblStatus.TabIndex = 22
        Me.lblStatus.Text = "Please wait!"
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.chkCaseSensitive)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(768, 601)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(106, 94)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Text Option:"
        '
        'chkCaseSensitive
        '
        Me.chkCaseSensitive.AutoSize = True
        Me.chkCaseSensitive.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkCaseSensitive.Location = New System.Drawing.Point(6, 35)
        Me.chkCaseSensitive.Name = "chkCaseSensitive"
        Me.chkCaseSensitive.Size = New System.Drawing.Size(97, 30)
        Me.chkCaseSensitive.TabIndex = 0
        Me.chkCaseSensitive.Text = "Case sensitive " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "comparison"
        Me.chkCaseSensitive.UseVisualStyleBackColor = True
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowDrop = True
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToOrderColumns = True
        Me.DataGridView1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridView1.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Location = New System.Drawing.Point(6, 62)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.Size = New System.Drawing.Size(956, 340)
        Me.DataGridView1.TabIndex = 11
        '
        'GroupBox5
        '
        Me.GroupBox5.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox5.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox5.Controls.Add(Me.DataGridView1)
        Me.GroupBox5.Controls.Add(Me.lblFileName)
        Me.GroupBox5.Controls.Add(Me.Label10)
        Me.GroupBox5.Controls.Add(Me.lblTimeSearch)
        Me.GroupBox5.Controls.Add(Me.lblTotalFiles)
        Me.GroupBox5.Controls.Add(Me.Label9)
        Me.GroupBox5.Controls.Add(Me.btnClearList)
        Me.GroupBox5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBox5.Location = New System.Drawing.Point(12, 96)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(968, 408)
        Me.GroupBox5.TabIndex = 4
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Search results"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(6, 19)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(78, 13)
        Me.Label10.TabIndex = 8
        Me.Label10.Text = "Processing file:"
        '
        'lblTimeSearch
        '
        Me.lblTimeSearch.AutoSize = True
        Me.lblTimeSearch.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTimeSearch.Location = New System.Drawing.Point(6, 49)
        Me.lblTimeSearch.Name = "lblTimeSearch"
        Me.lblTimeSearch.Size = New System.Drawing.Size(10, 13)
        Me.lblTimeSearch.TabIndex = 7
        Me.lblTimeSearch.Text = "-"
        '
        'lblTotalFiles
        '
        Me.lblTotalFiles.AutoSize = True
        Me.lblTotalFiles.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalFiles.Location = New System.Drawing.Point(97, 34)
        Me.lblTotalFiles.Name = "lblTotalFiles"
        Me.lblTotalFiles.Size = New System.Drawing.Size(13, 13)
        Me.lblTotalFiles.TabIndex = 6
        Me.lblTotalFiles.Text = "0"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(6, 34)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(60, 13)
        Me.Label9.TabIndex = 5
        Me.Label9.Text = "Totals files:"
        '
        'btnClearList
        '
        Me.btnClearList.FlatAppearance.MouseOverBackColor = System.Drawing.SystemColors.Info
        Me.btnClearList.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClearList.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClearList.Location = New System.Drawing.Point(157, 29)
        Me.btnClearList.Name = "btnClearList"
        Me.btnClearList.Size = New System.Drawing.Size(92, 23)
        Me.btnClearList.TabIndex = 17
        Me.btnClearList.Text = "Clear List"
        Me.btnClearList.UseVisualStyleBackColor = True
        '
        'btnr
        '
        Me.btnr.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnr.FlatAppearance.MouseOverBackColor = System.Drawing.SystemColors.Info
        Me.btnr.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnr.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnr.Location = New System.Drawing.Point(872, 514)
        Me.btnr.Name = "btnr"
        Me.btnr.Size = New System.Drawing.Size(108, 23)
        Me.btnr.TabIndex = 26
        Me.btnr.Text = "Register"
        Me.btnr.UseVisualStyleBackColor = True
        '
        'btnExportToExcel
        '
        Me.btnExportToExcel.FlatAppearance.MouseOverBackColor = System.Drawing.SystemColors.Info
        Me.btnExportToExcel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnExportToExcel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnExportToExcel.Location = New System.Drawing.Point(9, 85)
        Me.btnExportToExcel.Name = "btnExportToExcel"
        Me.btnExportToExcel.Size = New System.Drawing.Size(114, 23)
        Me.btnExportToExcel.TabIndex = 0
        Me.btnExportToExcel.Text = "Export to Excel"
        Me.btnExportToExcel.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox6.Controls.Add(Me.btnExportToExcel)
        Me.GroupBox6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox6.Location = New System.Drawing.Point(263, 510)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(129, 118)
        Me.GroupBox6.TabIndex = 1
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Report:"
        '
        'GroupBox7
        '
        Me.GroupBox7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox7.Controls.Add(Me.optEmptyFilesOnly)
        Me.GroupBox7.Controls.Add(Me.optDuplicateFileNamesAndSizes)
        Me.GroupBox7.Controls.Add(Me.optDuplicateFileNames)
        Me.GroupBox7.Controls.Add(Me.optAllFiles)
        Me.GroupBox7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox7.Location = New System.Drawing.Point(12, 510)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(245, 118)
        Me.GroupBox7.TabIndex = 1
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Show:"
        '
        'optEmptyFilesOnly
        '
        Me.optEmptyFilesOnly.AutoSize = True
        Me.optEmptyFilesOnly.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optEmptyFilesOnly.Location = New System.Drawing.Point(6, 88)
        Me.optEmptyFilesOnly.Name = "optEmptyFilesOnly"
        Me.optEmptyFilesOnly.Size = New System.Drawing.Size(102, 17)
        Me.optEmptyFilesOnly.TabIndex = 1
        Me.optEmptyFilesOnly.Text = "Empty Files Only"
        Me.optEmptyFilesOnly.UseVisualStyleBackColor = True
        '
        'optDuplicateFileNamesAndSizes
        '
        Me.optDuplicateFileNamesAndSizes.AutoSize = True
        Me.optDuplicateFileNamesAndSizes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optDuplicateFileNamesAndSizes.Location = New System.Drawing.Point(6, 65)
        Me.optDuplicateFileNamesAndSizes.Name = "optDuplicateFileNamesAndSizes"
        Me.optDuplicateFileNamesAndSizes.Size = New System.Drawing.Size(198, 17)
        Me.optDuplicateFileNamesAndSizes.TabIndex = 1
        Me.optDuplicateFileNamesAndSizes.Text = "Duplicate File Names and Sizes Only"
        Me.optDuplicateFileNamesAndSizes.UseVisualStyleBackColor = True
        '
        'optDuplicateFileNames
        '
        Me.optDuplicateFileNames.AutoSize = True
        Me.optDuplicateFileNames.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optDuplicateFileNames.Location = New System.Drawing.Point(6, 42)
        Me.optDuplicateFileNames.Name = "optDuplicateFileNames"
        Me.optDuplicateFileNames.Size = New System.Drawing.Size(149, 17)
        Me.optDuplicateFileNames.TabIndex = 1
        Me.optDuplicateFileNames.Text = "Duplicate File Names Only"
        Me.optDuplicateFileNames.UseVisualStyleBackColor = True
        '
        'optAllFiles
        '
        Me.optAllFiles.AutoSize = True
        Me.optAllFiles.Checked = True
        Me.optAllFiles.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optAllFiles.Location = New System.Drawing.Point(6, 19)
        Me.optAllFiles.Name = "optAllFiles"
        Me.optAllFiles.Size = New System.Drawing.Size(60, 17)
        Me.optAllFiles.TabIndex = 0
        Me.optAllFiles.TabStop = True
        Me.optAllFiles.Text = "All Files"
        Me.optAllFiles.UseVisualStyleBackColor = True
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.txtFileNameSearch)
        Me.GroupBox8.Controls.Add(Me.Label11)
        Me.GroupBox8.Controls.Add(Me.Label6)
        Me.GroupBox8.Controls.Add(Me.txtFolderSearch)
        Me.GroupBox8.Controls.Add(Me.btnSelectFolder)
        Me.GroupBox8.Controls.Add(Me.btnSearch)
        Me.GroupBox8.Controls.Add(Me.chkUseSubFolders)
        Me.GroupBox8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox8.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(968, 78)
        Me.GroupBox8.TabIndex = 0
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Search Options:"
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox1.Cursor = System.Windows.Forms.Cursors.Default
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(930, 6)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(56, 33)
        Me.PictureBox1.TabIndex = 25
        Me.PictureBox1.TabStop = False
        '
        'Form1
        '
        Me.AcceptButton = Me.btnSearch
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(992, 655)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.btnr)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox7)
        Me.Controls.Add(Me.GroupBox6)
        Me.Controls.Add(Me.GroupBox8)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.btnHelp)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form1"
        Me.Text = "Form1"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblFileName As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btnHelp As System.Windows.Forms.Button
    Friend WithEvents chkUseSubFolders As System.Windows.Forms.CheckBox
    Friend WithEvents btnSelectFolder As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents chkCaseSensitive As System.Windows.Forms.CheckBox
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents lblTimeSearch As System.Windows.Forms.Label
    Friend WithEvents lblTotalFiles As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents btnImportFromExcel As System.Windows.Forms.Button
    Friend WithEvents btnr As System.Windows.Forms.Button
    Friend WithEvents btnExportToExcel As System.Windows.Forms.Button
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents optDuplicateFileNames As System.Windows.Forms.RadioButton
    Friend WithEvents optAllFiles As System.Windows.Forms.RadioButton
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtFileNameSearch As System.Windows.Forms.TextBox
    Friend WithEvents txtFolderSearch As System.Windows.Forms.TextBox
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents optEmptyFilesOnly As System.Windows.Forms.RadioButton
    Friend WithEvents btnSelectSearchReplaceTextExcelFile As System.Windows.Forms.Button
    Friend WithEvents txtSearchReplaceTextExcelFile As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtReadTextSheetNumber As System.Windows.Forms.TextBox
    Friend WithEvents btnClearList As System.Windows.Forms.Button
    Friend WithEvents optDuplicateFileNamesAndSizes As System.Windows.Forms.RadioButton
    Public WithEvents PictureBox1 As System.Windows.Forms.PictureBox

End Class
