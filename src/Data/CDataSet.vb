' A DataSet that also holds the adapter that filled it, so SaveDataSet can later build write
' commands from that adapter's select command.
Imports System.Data
Imports System.Data.OleDb
Imports System.Data.SqlClient


Namespace Data
Public Class CDataSet
    Inherits DataSet

    Private _dataAdapter As System.Data.Common.DbDataAdapter

    Public Property DataAdapter() As System.Data.Common.DbDataAdapter
        Get
            Return _dataAdapter
        End Get
        Set(ByVal Value As System.Data.Common.DbDataAdapter)
            _dataAdapter = Value
        End Set
    End Property

End Class
End Namespace
