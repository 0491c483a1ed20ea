' Defines a provider-neutral data access contract and two implementations of it, one using the SQL
' Server client classes and one using OLE DB. GetDataSet turns a SQL string into a command through
' OpenConnection and CreateCommand. It then fills a CDataSet that keeps its adapter, and
' SaveDataSet lets a command builder derive delete, update and insert commands from that adapter's
' select command. In both classes, ExecuteNonQuery and ExecuteScalar report errors by returning -1
' and 0 rather than throwing. The SQL class's OpenConnection returns an already opened connection,
' while the OLE DB class returns an unopened one and opens it only where needed.
Imports System.Data
Imports System.Data.OleDb
Imports System.Data.SqlClient


Namespace Data
    Public MustInherit Class DataAccessBase
        ''' <summary>
        ''' Set by each subclass constructor and read by OpenConnection every time a new connection
        ''' is created.
        ''' </summary>
        Public ConnectionString As String

        Public MustOverride Function OpenConnection() As IDbConnection

        Public MustOverride Function CreateCommand(ByVal cmdText As String, ByVal connection As IDbConnection) As IDbCommand

        ''' <summary>
        ''' Fills a table named tableName; SaveDataSet later writes back only the first table of the
        ''' returned set.
        ''' </summary>
        Public MustOverride Function GetDataSet(ByVal command As String, ByVal tableName As String) As System.Data.DataSet

        Public MustOverride Function SaveDataSet(ByVal ds As System.Data.DataSet) As Integer
        Public MustOverride Function ExecuteNonQuery(ByVal sSQL As String) As Integer
        ''' <summary>
        ''' The scalar is converted to Long inside the Try, so an empty result or a value that
        ''' cannot be converted comes back as 0, the same as any error.
        ''' </summary>
        Public MustOverride Function ExecuteScalar(ByVal sSQL As String) As Long

     End Class

    Public Class DataAccessSql
        Inherits DataAccessBase

        Private DataAdapter As SqlDataAdapter

        Public Sub New()
            ' The fixed default is used unless a caller assigns the public ConnectionString field
            ' before opening a connection.
            ConnectionString = "server=(local);uid=sa;pwd=;database=NorthWind;"
        End Sub

        Public Overrides Function CreateCommand(ByVal cmdText As String, ByVal connection As System.Data.IDbConnection) As System.Data.IDbCommand
            Return New SqlCommand(cmdText, connection)
        End Function

        Public Overrides Function OpenConnection() As IDbConnection
            Dim cnn As IDbConnection = New SqlConnection(ConnectionString)
            cnn.Open()
            Return cnn
        End Function

        Public Overrides Function GetDataSet(ByVal command As String, ByVal tableName As String) As System.Data.DataSet
            Dim connection As IDbConnection = OpenConnection()
            Dim cmd As IDbCommand = CreateCommand(command, connection)
            Dim ds As CDataSet
            ds = New CDataSet()
            ' The adapter is kept on the dataset so SaveDataSet can rebuild write commands from
            ' this select command. Fill leaves the connection open because it was already open on
            ' entry.
            ds.DataAdapter = New SqlDataAdapter(CType(cmd, SqlClient.SqlCommand))
            ds.DataAdapter.Fill(ds, tableName)
            Return ds
        End Function


        Public Overrides Function SaveDataSet(ByVal ds As System.Data.DataSet) As Integer
            Dim adapter As SqlDataAdapter
            Dim i As Integer ' Changes accepted....


            ' Only a CDataSet returned by GetDataSet carries an adapter whose select command the
            ' builder can read; any other DataSet gets a fresh adapter with no select command.
            If TypeOf ds Is CDataSet Then
                Dim d As CDataSet = ds
                adapter = d.DataAdapter
            Else
                adapter = New SqlDataAdapter()
            End If

            ' The builder reads the adapter's select command and the table's key columns to
            ' generate the three commands. Assigning them to the adapter makes Update use them.
            Dim builder As New SqlCommandBuilder(adapter)

            adapter.DeleteCommand = builder.GetDeleteCommand()
            adapter.UpdateCommand = builder.GetUpdateCommand()
            adapter.InsertCommand = builder.GetInsertCommand()

            ' Save the changes. Note that calling the Update method for the adapter...
            i = adapter.Update(ds, ds.Tables(0).ToString())
            SaveDataSet = i

        End Function
        Public Overrides Function ExecuteNonQuery(ByVal sSQL As String) As Integer
            Dim cmd As SqlCommand
            Dim iResult As Integer
            Try
                ' OpenConnection already returns an open connection, so the command can run at
                ' once.
                cmd = New SqlCommand(sSQL, OpenConnection())
                iResult = cmd.ExecuteNonQuery()
            Catch ex As Exception
                ' A failed statement returns -1, which no INSERT, UPDATE or DELETE returns.
                iResult = -1
            End Try
            Return iResult
        End Function
        Public Overrides Function ExecuteScalar(ByVal sSQL As String) As Long
            Dim dbConnection As SqlConnection = OpenConnection()
            Try
                Dim cmd As New SqlCommand(sSQL, dbConnection)
                Return cmd.ExecuteScalar
            Catch ex As Exception
                Return 0
            Finally
                ' Finally runs after the return value has been computed, so the connection is
                ' closed on both success and failure.
                dbConnection.Close()
            End Try

        End Function
    End Class

    Public Class DataAccessOleDb
        Inherits DataAccessBase


        ''' <summary>
        ''' sDataSource is placed as the Data Source of the Jet provider connection string.
        ''' </summary>
        Public Sub New(ByRef sDataSource As String)
            ConnectionString = "PROVIDER=Microsoft.Jet.OLEDB.4.0;" & "Data Source=" & sDataSource & ";Mode=Share Deny None; " & "Jet OLEDB:Database Password=<DB_PASSWORD>"
        End Sub

        Public Overrides Function CreateCommand(ByVal cmdText As String, ByVal connection As System.Data.IDbConnection) As System.Data.IDbCommand
            Return New OleDbCommand(cmdText, connection)
        End Function

        Public Overrides Function OpenConnection() As IDbConnection
            ' The connection is returned closed. Fill opens and closes it on its own, while
            ' ExecuteNonQuery and ExecuteScalar open it explicitly.
            Dim cnn As OleDbConnection = New OleDbConnection(ConnectionString)
            Return cnn
        End Function

        Public Overrides Function GetDataSet(ByVal command As String, ByVal tableName As String) As System.Data.DataSet
            Try
                Dim connection As IDbConnection = OpenConnection()
                Dim cmd As IDbCommand = CreateCommand(command, connection)
                Dim ds As CDataSet
                ds = New CDataSet
                ds.DataAdapter = New OleDbDataAdapter(CType(cmd, OleDb.OleDbCommand))
                ds.DataAdapter.Fill(ds, tableName)
                Return ds
            Catch ex As Exception
                ' On error Nothing is returned instead of a dataset, so callers must check for
                ' Nothing before using the result.
                clsError.FormatErrorText(ex, "")
                Return Nothing
            End Try
        End Function


        Public Overrides Function SaveDataSet(ByVal ds As System.Data.DataSet) As Integer
            Dim adapter As OleDbDataAdapter
            Dim i As Integer ' Changes accepted....


            If TypeOf ds Is CDataSet Then
                Dim d As CDataSet = ds
                adapter = d.DataAdapter
            Else
                adapter = New OleDbDataAdapter()
            End If

            Dim builder As New OleDbCommandBuilder(adapter)

            adapter.DeleteCommand = builder.GetDeleteCommand()
            adapter.UpdateCommand = builder.GetUpdateCommand()
            adapter.InsertCommand = builder.GetInsertCommand()

            ' Save the changes. Note that calling the Update method for the adapter...
            Try
                ' ds.Tables(0).ToString() gives the first table's name, which matches the
                ' tableName passed to Fill, so only that table's changed rows are written.
                i = adapter.Update(ds, ds.Tables(0).ToString())
                Return i
            Catch ex As Exception
                ' Update never returns a negative count, so -1 marks a failed save, as in
                ' ExecuteNonQuery.
                Return -1
            End Try

        End Function

        Public Overrides Function ExecuteNonQuery(ByVal sSQL As String) As Integer
            Dim dbConnection As OleDbConnection = OpenConnection()
            Try
                ' OpenConnection hands back a closed connection, so it is opened here before the
                ' command runs.
                dbConnection.Open()
                Dim cmd As New OleDbCommand(sSQL, dbConnection)
                Return cmd.ExecuteNonQuery
            Catch ex As Exception
                Return -1
            Finally
                dbConnection.Close()
            End Try
        End Function

        Public Overrides Function ExecuteScalar(ByVal sSQL As String) As Long
            Dim dbConnection As OleDbConnection = OpenConnection()
            Try
                dbConnection.Open()
                Dim cmd As New OleDbCommand(sSQL, dbConnection)
                Return cmd.ExecuteScalar
            Catch ex As Exception
                Return 0
            Finally
                dbConnection.Close()
            End Try
        End Function
    End Class

End Namespace
