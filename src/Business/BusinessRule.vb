' Holds the broken rule messages for a dataset save and checks required columns on the first row
' of a table. Subclasses add their own checks by overriding CheckRulesHook and calling
' AddBrokenRule. BusinessObject.SaveDataSet clears the list, runs the required-field check and
' then the hook, and saves only if the list is empty.
Namespace Business
    Public MustInherit Class BusinessRule
        ''' <summary>
        ''' AddBrokenRule keeps the messages unique, but this public field can also be changed
        ''' directly.
        ''' </summary>
        Public BrokenRules As New Specialized.StringCollection
        Private _requiredFields As New Specialized.StringCollection

        Public Overloads Property RequiredFields() As Specialized.StringCollection
            Get
                Return _requiredFields
            End Get
            Set(ByVal value As Specialized.StringCollection)
                _requiredFields = value
            End Set
        End Property

        Public ReadOnly Property BrokenRuleCount() As Integer
            Get
                Return BrokenRules.Count
            End Get
        End Property

        Public Overloads Sub AddBrokenRule(ByVal brokenRule As String)
            ' The duplicate check is case-sensitive, so a message is stored once however many
            ' times it is added.
            If Not BrokenRules.Contains(brokenRule) Then
                BrokenRules.Add(brokenRule)
            End If
        End Sub

        Public Function CheckRequiredFields(ByVal ds As DataSet, ByVal tableName As String) As Boolean

            ' Only the first row is checked; a table with no rows, or an unknown table name,
            ' throws here.
            Dim currentRow As DataRow = ds.Tables(tableName).Rows(0)
            Dim tableAndField As String
            Dim iSeparator As Integer
            Dim tableSrc As String
            Dim tableDst As String
            Dim typeString As String
            Dim bFailed As Boolean

            For Each tableAndField In RequiredFields

                tableSrc = ""
                tableDst = ""

                ' Entries take the form column, label: for "cust_name, Customer Name" the
                ' cust_name value is tested and the message reads Customer Name is a required
                ' field. A comma at position 0, or no comma at all, uses the untrimmed entry for
                ' both.
                iSeparator = tableAndField.IndexOf(",")
                If iSeparator > 0 Then
                    tableSrc = tableAndField.Substring(0, iSeparator).Trim
                    tableDst = tableAndField.Substring(iSeparator + 1).Trim
                Else
                    tableSrc = tableAndField
                    tableDst = tableAndField
                End If

                typeString = currentRow(tableSrc).GetType().ToString
                ' Nulls, empty strings and Int32 or Decimal zero fail. Any other column type never
                ' fails.
                Select Case typeString
                    Case "System.DBNull"
                        bFailed = True
                    Case "System.String"
                        bFailed = (currentRow(tableSrc).ToString = "")
                    Case "System.Int32"
                        bFailed = (CInt(currentRow(tableSrc)) = 0)
                    Case "System.DateTime"
                        bFailed = (currentRow(tableSrc).ToString = "")
                    Case "System.Decimal"
                        bFailed = (CDec(currentRow(tableSrc)) = 0)
                    Case Else
                        bFailed = False
                End Select
                If bFailed Then
                    AddBrokenRule(tableDst.ToString & " is a required field")
                End If
            Next tableAndField

            ' Counts every message in the list, including ones added before this call, not just
            ' the failures found here.
            Return (BrokenRuleCount = 0)
        End Function

        ''' <summary>
        ''' Empty by default; overrides record failures with AddBrokenRule.
        ''' </summary>
        Public Overridable Sub CheckRulesHook(ByVal ds As DataSet, ByVal tableName As String)
        End Sub

        Public Sub ClearBrokenRules()
            BrokenRules.Clear()
        End Sub

        Public Sub ClearRule(ByVal brokenRule As String)
            ' Removes the first matching message; a message that is absent is ignored.
            BrokenRules.Remove(brokenRule)
        End Sub

        Public Function GetBrokenRule(ByVal index As Integer) As String
            Return BrokenRules.Item(index)
        End Function
    End Class
End Namespace
