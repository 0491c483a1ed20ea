Imports System.Data

''' <summary>
''' When built with a DataSet, every table produced by SelectDistinct is also added to it.
''' </summary>
Public Class DataSetHelper
    Public ds As DataSet
    Public Sub New(ByVal DataSet As DataSet)
        ds = DataSet
    End Sub

    Public Sub New()
        ds = Nothing
    End Sub

    ''' <summary>
    ''' DBNull equals only DBNull; other values use VB's late-bound "=".
    ''' </summary>
    Private Function ColumnEqual(ByVal A As Object, ByVal B As Object) As Boolean

        'Compares two values to see if they are equal, also compares DBNULL.Value

        ' Compares two values to see if they are equal. Also compares DBNULL.Value.
        If A Is DBNull.Value And B Is DBNull.Value Then
            ' Both are DBNull.Value
            Return True
        End If
        If A Is DBNull.Value Or B Is DBNull.Value Then
            Return False
        End If
        Return (A = B)
    End Function

    Public Function SelectDistinct(ByVal TableName As String, ByVal SourceTable As DataTable, ByVal FieldName As String) _
        As DataTable
        Dim dt As New DataTable(TableName)
        dt.Columns.Add(FieldName, SourceTable.Columns(FieldName).DataType)
        Dim LastValue As Object = Nothing
        ' Sorting by FieldName puts equal values next to each other, so comparing with the last
        ' kept value drops duplicates, e.g. 3, 1, 3 gives 1, 3.
        For Each dr As DataRow In SourceTable.[Select]("", FieldName)
            If LastValue Is Nothing OrElse Not (ColumnEqual(LastValue, dr(FieldName))) Then
                LastValue = dr(FieldName)
                dt.Rows.Add(New Object() {LastValue})
            End If
        Next

        If ds IsNot Nothing Then
            ' A table with the same name already in ds makes Add throw.
            ds.Tables.Add(dt)
        End If
        Return dt
    End Function
End Class
