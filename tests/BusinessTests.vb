''' <summary>The rules of the business and data classes, which the window does not reach.</summary>
Public Class BusinessTests
    ''' <summary>A rule with no checks beyond its required fields.</summary>
    Private Class RequiredFields
        Inherits Business.BusinessRule
    End Class

    ''' <summary>Keeps the command of a query in place of a database.</summary>
    Private Class Recorder
        Inherits Data.DataAccessBase
        ''' <summary>
        ''' Holds the command text of the last GetDataSet call, for the test to compare.
        ''' </summary>
        Public Command As String

        Public Overrides Function GetDataSet(ByVal command As String, ByVal tableName As String) As DataSet
            ' Me is needed because the parameter command has the same name as this field, and
            ' Visual Basic does not tell names apart by case.
            Me.Command = command
            Return New DataSet
        End Function

        ''' <summary>
        ''' The members the tests should not reach throw, so a test that strays onto them fails
        ''' instead of passing quietly.
        ''' </summary>
        Public Overrides Function OpenConnection() As IDbConnection
            Throw New NotSupportedException
        End Function

        Public Overrides Function CreateCommand(ByVal cmdText As String, ByVal connection As IDbConnection) As IDbCommand
            Throw New NotSupportedException
        End Function

        Public Overrides Function SaveDataSet(ByVal ds As DataSet) As Integer
            Throw New NotSupportedException
        End Function

        Public Overrides Function ExecuteNonQuery(ByVal sSQL As String) As Integer
            Throw New NotSupportedException
        End Function

        Public Overrides Function ExecuteScalar(ByVal sSQL As String) As Long
            Throw New NotSupportedException
        End Function
    End Class

    <Fact>
    Sub A_save_is_refused_while_a_required_field_is_empty_or_null_with_no_table_name_set()
        Dim oBusiness As New Business.BusinessObject("files.mdb")
        oBusiness.BusinessRuleObject = New RequiredFields
        ' The assertion below expects the broken-rule message to use the text after the comma.
        oBusiness.BusinessRuleObject.RequiredFields.Add("File Name, File name")
        Dim ds As New DataSet
        ds.Tables.Add("tbFiles").Columns.Add("File Name")
        For Each oValue As Object In {"", DBNull.Value}
            ' Clearing the rows keeps exactly one row in each pass, and the single-message
            ' assertion shows that the second pass does not add to the first pass's broken rules.
            ds.Tables(0).Rows.Clear()
            ds.Tables(0).Rows.Add(oValue)
            Assert.Equal(-1, oBusiness.SaveDataSet(ds))
            Assert.Equal({"File name is a required field"}, oBusiness.BusinessRuleObject.BrokenRules.Cast(Of String))
        Next
    End Sub

    <Fact>
    Sub Get10Columns_asks_for_the_IDs_it_is_given()
        Dim oFiles As New Business.FileBusiness("files.mdb")
        Dim oRecorder As New Recorder
        ' The field is looked up on BusinessObject, where it is declared, and set by reflection so
        ' that Get10Columns sends its query to the Recorder.
        GetType(Business.BusinessObject).GetField("DataAccessObject", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(oFiles, oRecorder)
        oFiles.Get10Columns("1", "2", "3", "4", "5", "6", "7", "8")
        ' The eight IDs fill, in order, the seven Car columns and then Prod_ID.
        Assert.Equal("SELECT * FROM tbIntersect WHERE Car100_ID=1 AND Car200_ID=2 AND Car300_ID=3 AND Car400_ID=4 AND Car500_ID=5 AND Car600_ID=6 AND Car700_ID=7 AND Prod_ID=8", oRecorder.Command)
    End Sub

    <Fact>
    Sub A_failed_statement_returns_minus_1_and_not_0_rows()
        ' An empty connection string makes the statement fail, and the test expects -1 for that
        ' failure, not 0.
        Assert.Equal(-1, New Data.DataAccessSql With {.ConnectionString = ""}.ExecuteNonQuery("DELETE FROM tbIntersect"))
    End Sub
End Class
