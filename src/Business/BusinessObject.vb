' Wraps a data access object to read tables and save datasets, and can gate each save on a
' business rule object. The constructor picks the data access class, and every query and save is
' then forwarded to it. SaveDataSet reruns the rule checks and writes only when none are broken.
Namespace Business
    Public Class BusinessObject
        Private DataAccessObject As Data.DataAccessBase
        ''' <summary>
        ''' The constructor reads this to choose the data access class; the field initializer has
        ''' already run by then.
        ''' </summary>
        Private DataAccessClass As String = "DataAccessOleDb"
        Private _businessRuleObject As BusinessRule = Nothing
        Private _tableName As String
        Private _fieldList As String = "*"

        Public Property BusinessRuleObject() As BusinessRule
            Get
                Return _businessRuleObject
            End Get
            Set(ByVal value As BusinessRule)
                _businessRuleObject = value
            End Set
        End Property

        ''' <summary>
        ''' Forwards straight to the data access object created in the constructor.
        ''' </summary>
        Public WriteOnly Property SetConnectionString() As String
            Set(ByVal value As String)
                DataAccessObject.ConnectionString = value
            End Set
        End Property

        Public Property TableName() As String
            Get
                Return _tableName
            End Get
            Set(ByVal value As String)
                _tableName = value
            End Set
        End Property

        Public Property FieldList() As String
            Get
                Return _fieldList
            End Get
            Set(ByVal value As String)
                _fieldList = value
            End Set
        End Property

        ''' <summary>
        ''' sDataSource is passed on only to the OleDb class; the Sql class is built without it.
        ''' </summary>
        Public Sub New(ByRef sDataSource As String)

            If DataAccessClass = "DataAccessSql" Then
                DataAccessObject = New Data.DataAccessSql
            ElseIf DataAccessClass = "DataAccessOleDb" Then
                DataAccessObject = New Data.DataAccessOleDb(sDataSource)
            End If

        End Sub

        Protected Function GetDataSet() As DataSet
            ' With the default FieldList and TableName set to Orders, this gives SELECT * FROM
            ' Orders; an unset TableName leaves nothing after FROM.
            Dim command As String = "SELECT " & FieldList & " FROM " & TableName

            Return GetDataSet(command)

        End Function

        Protected Function GetDataSet(ByVal command As String) As DataSet
            Return DataAccessObject.GetDataSet(command, TableName)

        End Function

        Public Function SaveDataSet(ByVal ds As DataSet) As Integer
            Dim bAllRulesPassed As Boolean = True
            Dim sTable As String

            If Not BusinessRuleObject Is Nothing Then
                ' A blank or unset TableName falls back to the first table in the dataset.
                If Trim(TableName) = "" Then
                    sTable = ds.Tables(0).ToString
                Else
                    sTable = TableName
                End If
                ' The list is cleared first so that rules broken on an earlier save cannot block
                ' this one; the hook runs after the required-field check, and both add to the same
                ' list.
                BusinessRuleObject.ClearBrokenRules()
                BusinessRuleObject.CheckRequiredFields(ds, sTable)
                BusinessRuleObject.CheckRulesHook(ds, sTable)
                bAllRulesPassed = (BusinessRuleObject.BrokenRuleCount = 0)
            End If
            If bAllRulesPassed Then
                Return DataAccessObject.SaveDataSet(ds)
            Else
                ' -1 means rules failed and nothing was written; the broken messages stay in
                ' BusinessRuleObject.
                Return -1
            End If

        End Function

        Public Function ExecuteNonQuery(ByVal sSQL As String) As Integer
            Return DataAccessObject.ExecuteNonQuery(sSQL)
        End Function

        Public Function ExecuteScalar(ByVal sSQL As String) As Long
            Return DataAccessObject.ExecuteScalar(sSQL)
        End Function

    End Class

End Namespace
