' Exports the file rows of a DataGridView into a new .xls workbook and then opens that workbook.
' WriteDataGridViewToXLS asks for a path and uses clsExcel to create and save a workbook whose
' sheets, named "1", "2" and so on, each carry a header row. It then reopens the file through the
' ODBC Excel driver and inserts six columns per grid row, up to 50,000 rows per sheet.
' RoundToValue sizes the sheet count, and OpenConnection supplies the unopened connection that the
' insert loop opens and closes.
Option Explicit On

Imports System.Data.Odbc
Imports System.IO
Imports File_Search_Report.Form1

Module DataGridView_to_XLS

    Public Sub WriteDataGridViewToXLS(ByRef dgv As DataGridView)
        Dim strHEADER As String
        Dim strCS As String
        Dim strUID As String
        Dim strPSD As String
        Dim strDSN As String
        Dim strDriver As String
        Dim strDriverID As String
        Dim strRO As String
        Dim strDBQ As String
        Dim saveFileDialog1 As New SaveFileDialog()
        Dim TableName As String

        saveFileDialog1.Filter = "xls files (*.xls)|*.xls|All files (*.*)|*.*"
        ' Index 2 selects "All files", so the extension check below appends ".xls" to any name
        ' typed without it; for example, "report" becomes "report.xls".
        saveFileDialog1.FilterIndex = 2
        saveFileDialog1.RestoreDirectory = True

        If saveFileDialog1.ShowDialog() = DialogResult.OK Then
            If Len(saveFileDialog1.FileName) < 1 Then
                Return
            Else
                If System.IO.Path.GetExtension(saveFileDialog1.FileName).ToLower() <> ".xls" Then
                    saveFileDialog1.FileName = saveFileDialog1.FileName & ".xls"
                End If
            End If

            Dim objXL1 As New clsExcel
            Dim strCmd As String
            Dim CNX As OdbcConnection
            Dim CMD As OdbcCommand
            Dim sql As String
            Dim lngMaxSheets As Integer
            Dim ix As Integer

            With objXL1
                ' An existing Excel instance is reused when GetExcel reports "OK"; only otherwise
                ' is a new one started.
                If .GetExcel(True) <> "OK" Then
                    If objXL1.StartExcel = False Then
                        MsgBox("Cannot start Excel!")
                        Exit Sub
                    End If
                End If

                If objXL1.AddWorkbook = False Then
                    MsgBox("Cannot create new Excel file!")
                    Exit Sub
                End If

                ' The sheet count is the row count divided by 50,000, rounded up; for example,
                ' 120,001 rows gives 120,000 / 50,000 = 2.4, which RoundToValue turns into 3.
                lngMaxSheets = RoundToValue((dgv.Rows.Count - 1) / 50000, 1)
                If lngMaxSheets < 1 Then
                    lngMaxSheets = 1
                End If

                ' Sheets are added from the highest number down. Each header row becomes the
                ' column names the ODBC driver uses for that sheet's table, so the bracketed names
                ' in strHEADER must match this text exactly.
                For ix = lngMaxSheets To 1 Step -1
                    .AddSheet(CStr(ix))
                    .oMyWorkBook.Sheets(CStr(ix)).Cells(1, 1) = "Path"
                    .oMyWorkBook.Sheets(CStr(ix)).Cells(1, 2) = "File Name"
                    .oMyWorkBook.Sheets(CStr(ix)).Cells(1, 3) = "New File Name"
                    .oMyWorkBook.Sheets(CStr(ix)).Cells(1, 4) = "Size (KB)"
                    .oMyWorkBook.Sheets(CStr(ix)).Cells(1, 5) = "Last Write Time"
                    .oMyWorkBook.Sheets(CStr(ix)).Cells(1, 6) = "New Last Write Time"
                    .oMyWorkBook.Sheets(CStr(ix)).Cells(1, 7) = "Last Access Time"
                    .oMyWorkBook.Sheets(CStr(ix)).Cells(1, 8) = "New Last Access Time"
                    .oMyWorkBook.Sheets(CStr(ix)).Cells(1, 9) = "Creation Time"
                    .oMyWorkBook.Sheets(CStr(ix)).Cells(1, 10) = "New Creation Time"
                Next
                ' The workbook must exist on disk before the ODBC connection below can open it.
                If .SaveAs(saveFileDialog1.FileName) = False Then Exit Sub

                objXL1.GetSheet(0, "") ' pass empty args to fetch the first sheet
                TableName = objXL1.oMySheet.Name ' get the name of the first sheet
                objXL1.CloseWorkbook(False)
            End With

            strDBQ = saveFileDialog1.FileName
            strUID = "UID=;"
            strPSD = "PWD=;"
            strDriver = "DRIVER={Microsoft Excel Driver (*.xls)};"
            strRO = "ReadOnly=FALSE;"
            strDBQ = "DBQ=" & strDBQ
            strCS = "Provider=MSDASQL.1;" & strUID & strPSD & strDSN & strDriver & strDriverID & strRO & strDBQ
            Dim x As Long

            strCmd = TableName
            strHEADER = "[Path],[File Name],[Size (KB)],[Last Write Time],[Last Access Time],[Creation Time]"
            x = 0
            ' The connection comes back closed; it is opened inside the Try so that an open
            ' failure is reported by the Catch.
            CNX = CType(OpenConnection(strCS), OdbcConnection)

            Try
                Const strInsertTemplate As String = "INSERT INTO [TABLE_NAME$] (COLUMNS) VALUES (?, ?, ?, ?, ?, ?)"
                CMD = New OdbcCommand()
                CNX.Open()
                For Each Row As DataGridViewRow In dgv.Rows

                    System.Windows.Forms.Application.DoEvents()

                    ' Allows form to be repainted & updated
                    My.Forms.Form1.lblStatus.Text = "Writing item number: " & x.ToString

                    If My.Forms.Form1.btnExit.Text = "Exit" Then
                        ' Exiting here still runs the Finally block, which closes the connection,
                        ' but the file is not opened.
                        Exit Sub ' Hit Exit button
                    End If

                    x = x + 1

                    ' Insert data into first worksheet until there is over 50,000 items being written
                    strCmd = CInt(System.Math.Ceiling(x / 50000)).ToString

                    ' strCmd holds the sheet number: rows 1 to 50,000 go to [1$], while row 50,001
                    ' gives Ceiling(1.00002) = 2 and goes to [2$].
                    sql = Replace(strInsertTemplate, "TABLE_NAME", strCmd)
                    sql = Replace(sql, "COLUMNS", strHEADER)
                    CMD.CommandText = sql
                    CMD.Connection = CNX
                    ' ODBC binds "?" placeholders by position, so parameters must be added in the
                    ' same order as strHEADER, and their names do not matter. A cell whose Value
                    ' is Nothing throws on ToString and ends the export through the Catch.
                    CMD.Parameters.Clear()
                    CMD.Parameters.AddWithValue("Path", Row.Cells("Path").Value.ToString)
                    CMD.Parameters.AddWithValue("FileName", Row.Cells("File Name").Value.ToString)
                    CMD.Parameters.AddWithValue("SizeKB", Row.Cells("Size (KB)").Value.ToString)
                    CMD.Parameters.AddWithValue("LastWriteTime", Row.Cells("Last Write Time").Value.ToString)
                    CMD.Parameters.AddWithValue("LastAccessTime", Row.Cells("Last Access Time").Value.ToString)
                    CMD.Parameters.AddWithValue("CreationTime", Row.Cells("Creation Time").Value.ToString)
                    CMD.ExecuteNonQuery()

                Next

            Catch ex As Exception
                CNX.Close()
                ' A failed export is reported, and the incomplete file is not opened.
                MsgBox("Cannot write to the Excel file! " & ex.Message)
                Exit Sub
            Finally
                CNX.Close()
            End Try

            ' Opens the saved file with the program associated with its extension.
            Process.Start(saveFileDialog1.FileName)

        End If
    End Sub

    Public Function CreateCommand(cmdText As String, connection As IDbConnection) As IDbCommand
        Return New OdbcCommand(cmdText, CType(connection, OdbcConnection))
    End Function

    ''' <summary>
    ''' The caller is responsible for opening and closing the returned connection.
    ''' </summary>
    Public Function OpenConnection(sConnectionString As String) As IDbConnection
        Dim rtnCMD As OdbcConnection
        rtnCMD = New OdbcConnection(sConnectionString)
        Return rtnCMD
    End Function

    ''' <summary>
    ''' Returns the affected-row count, or -1 on any exception; the connection is closed in either
    ''' case.
    ''' </summary>
    Public Function ExecuteNonQueryNotUSED(sConnectionString As String, sSQL As String) As Integer
        Dim oConn As OdbcConnection
        Dim oCmd As OdbcCommand
        Dim nResult As Integer

        oConn = CType(OpenConnection(sConnectionString), OdbcConnection)

        Try
            oConn.Open()
            oCmd = New OdbcCommand(sSQL, oConn)
            nResult = oCmd.ExecuteNonQuery
            Return nResult

        Catch ex As Exception
            Return -1
        Finally
            oConn.Close()
        End Try

    End Function

    Public Function RoundToValue(nValue As Double, _
                   nCeiling As Double, _
                   Optional RoundUp As Boolean = True) As Double

        If Not IsNumeric(nValue) Then
            Exit Function
        End If

        Dim nMod As Integer

        nValue = CDbl(nValue)

        'determine if there is some remainder
        Dim nRemainder As Object = nValue / nCeiling + (-0.5 + (-RoundUp And 1))
        ' With RoundUp True, 0.5 was added above, so 2.4 becomes 2.9; Fix gives 2, CInt of the 0.9
        ' fraction gives 1, and the result is 3. With RoundUp False, 0.5 is subtracted instead.
        ' CInt rounds halves to even, so an exact 2.0 becomes 2.5, Fix gives 2, CInt(0.5) gives 0,
        ' and the result stays 2.
        nMod = Fix(nRemainder)
        'strip it out, since this is integer math
        nRemainder = CInt((nRemainder - nMod) * 1.0)
        nValue = nMod + (nRemainder / 1.0)
        'round it to the nearest factor
        Return nValue * nCeiling

    End Function

End Module
