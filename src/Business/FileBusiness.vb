Namespace Business
''' <summary>
''' Data access over a characteristic hierarchy: lookup tables tbCar100 through tbCar700, the
''' product table tbProducts and the link table tbIntersect, whose rows tie one ID from each level
''' to a Prod_ID. Every method builds one SQL string and passes it to the inherited GetDataSet, or
''' to ExecuteNonQuery for the delete. The class keeps no state of its own beyond what
''' BusinessObject holds, so the methods can be called in any order.
''' </summary>
Public Class FileBusiness
    Inherits BusinessObject
    ''' <summary>
    ''' The data source string goes straight to the BusinessObject constructor, so connection
    ''' handling lives in the base class. The parameter is ByRef, but nothing here assigns to it, so
    ''' the caller's variable is left as it was.
    ''' </summary>
    Public Sub New(ByRef sDataSource As String)
        MyBase.New(sDataSource)
        ' Clears the inherited TableName. None of the queries below read it; each one names its
        ' tables in its own SQL.
        TableName = ""
    End Sub
    ''' <summary>
    ''' Returns at most one row of the named table. No ORDER BY is given, so the SQL does not say
    ''' which row comes back. An empty table gives a DataSet whose result has no rows.
    ''' </summary>
    Public Function GetTop1(ByRef sTableName As String) As DataSet
        Dim sSQL As String
        ' The table name is appended exactly as passed, with no brackets added, so it must already
        ' be a valid table reference. A name containing spaces must arrive bracketed by the
        ' caller. The missing space in "*FROM" is accepted because SQL treats "*" as a token of
        ' its own.
        sSQL = "SELECT TOP 1 *FROM " & sTableName
        Return GetDataSet(sSQL)
    End Function

#Region "Search Related Functions"
    ''' <summary>
    ''' First step of the search: lists every tbCar100 entry with no filter. The other GetNColumns
    ''' methods each take one more fixed ID than the one before, so level N is offered only after
    ''' levels 1 to N-1 are chosen.
    ''' </summary>
    Public Function Get1Column() As DataSet
        Dim sSQL As String
        ' The description is aliased to the header text "Caractéristique 100"; the same naming
        ' runs through every level below, so grids bound to these DataSets show matching column
        ' titles.
        sSQL = "SELECT [tbCar100].[Car100_ID], [tbCar100].[Description100] AS [Caractéristique 100] FROM tbCar100"
        Return GetDataSet(sSQL)
    End Function
    ''' <summary>
    ''' Returns the level-200 entries that appear in tbIntersect together with the chosen level-100
    ''' ID. Each result row carries both levels' IDs and descriptions. An ID1 that matches nothing
    ''' gives an empty result rather than an error.
    ''' </summary>
    Public Function Get2Columns(ByVal ID1 As Integer) As DataSet
        Dim sSQL As String
        ' DISTINCT is needed because tbIntersect stores one row per full combination. For example,
        ' rows (Car100 4, Car200 9, Car300 1) and (4, 9, 2) would both produce the pair (4, 9)
        ' without it. The inner joins also drop any tbIntersect row whose Car200_ID or Car100_ID
        ' has no row in its lookup table.
        sSQL = "SELECT DISTINCT [tbCar100].[Car100_ID], tbCar100.Description100 AS [Caractéristique 100], [tbCar200].[Car200_ID], tbCar200.Description200 AS [Caractéristique 200] FROM (tbCar200 INNER JOIN tbIntersect ON tbCar200.Car200_ID = tbIntersect.Car200_ID) INNER JOIN tbCar100 ON tbIntersect.Car100_ID = tbCar100.Car100_ID WHERE tbCar100.Car100_ID = " & ID1.ToString
        Return GetDataSet(sSQL)
    End Function
    ''' <summary>
    ''' Fixes levels 100 and 200 and returns the distinct level-300 entries linked to that pair. For
    ''' example, Get3Columns(4, 9) ends its WHERE clause with ((tbCar100.Car100_ID)=4) AND
    ''' ((tbCar200.Car200_ID)=9).
    ''' </summary>
    Public Function Get3Columns(ByVal ID1 As Integer, ByVal ID2 As Integer) As DataSet
        Dim sSQL As String
        ' The joins are nested in parentheses so that each lookup table is joined to the result of
        ' the inner group. tbIntersect sits at the centre, and every ON clause compares a lookup
        ' ID with the matching tbIntersect column. Adding a level means wrapping one more "INNER
        ' JOIN (... ) ON" layer around the outside, as the next methods do.
        sSQL = "SELECT DISTINCT tbCar100.Car100_ID, tbCar100.Description100 AS [Caractéristique 100], " & _
                "tbCar200.Car200_ID, tbCar200.Description200 AS [Caractéristique 200], tbCar300.Car300_ID, " & _
                "tbCar300.Description300 AS [Caractéristique 300] FROM tbCar300 INNER JOIN (tbCar100 " & _
                "INNER JOIN  (tbCar200 INNER JOIN tbIntersect ON tbCar200.Car200_ID = " & _
                "tbIntersect.Car200_ID) ON tbCar100.Car100_ID = tbIntersect.Car100_ID) " & _
                "ON tbCar300.Car300_ID = tbIntersect.Car300_ID WHERE ((tbCar100.Car100_ID)=" & ID1.ToString & _
                ") AND ((tbCar200.Car200_ID)=" & ID2.ToString & ");"
        Return GetDataSet(sSQL)
    End Function
    ''' <summary>
    ''' Same pattern one level deeper: three fixed IDs select the distinct level-400 entries
    ''' reachable from that prefix.
    ''' </summary>
    Public Function Get4Columns(ByVal ID1 As Integer, ByVal ID2 As Integer, ByVal ID3 As Integer) As DataSet
        Dim sSQL As String
        ' Because every join is INNER, a combination appears only if each of its four IDs has a
        ' row in its lookup table. A dangling ID in tbIntersect hides that combination from this
        ' search step.
        sSQL = "SELECT DISTINCT tbCar100.Car100_ID, tbCar100.Description100 AS [Caractéristique 100], " & _
                "tbCar200.Car200_ID, tbCar200.Description200 AS [Caractéristique 200], tbCar300.Car300_ID, " & _
                "tbCar300.Description300 AS [Caractéristique 300], tbCar400.Car400_ID, tbCar400.Description400 AS [Caractéristique 400] " & _
                "FROM tbCar400 INNER JOIN (tbCar300 INNER JOIN (tbCar100 INNER JOIN (tbCar200 " & _
                "INNER JOIN tbIntersect ON tbCar200.Car200_ID = tbIntersect.Car200_ID) " & _
                "ON tbCar100.Car100_ID = tbIntersect.Car100_ID) ON tbCar300.Car300_ID = " & _
                "tbIntersect.Car300_ID ) ON tbCar400.Car400_ID = tbIntersect.Car400_ID " & _
                "WHERE ((tbCar100.Car100_ID)=" & ID1.ToString & _
                ") AND ((tbCar200.Car200_ID)=" & ID2.ToString & _
                ") AND ((tbCar300.Car300_ID)=" & ID3.ToString & ");"
        Return GetDataSet(sSQL)
    End Function
    ''' <summary>
    ''' Four fixed IDs, returning the distinct level-500 choices. Integer parameters are turned into
    ''' text with ToString, so only numeric literals reach the WHERE clause.
    ''' </summary>
    Public Function Get5Columns(ByVal ID1 As Integer, ByVal ID2 As Integer, ByVal ID3 As Integer, ByVal ID4 As Integer) As DataSet
        Dim sSQL As String
        ' Joins tbCar500 as the outermost table around the four-level nest built in Get4Columns
        ' and adds its ID and description to the output.
        sSQL = "SELECT DISTINCT tbCar100.Car100_ID, tbCar100.Description100 AS [Caractéristique 100], " & _
                "tbCar200.Car200_ID, tbCar200.Description200 AS [Caractéristique 200], tbCar300.Car300_ID, " & _
                "tbCar300.Description300 AS [Caractéristique 300], tbCar400.Car400_ID, tbCar400.Description400 AS [Caractéristique 400], " & _
                "tbCar500.Car500_ID, tbCar500.Description500 AS [Caractéristique 500] " & _
                "FROM tbCar500 INNER JOIN ( tbCar400 INNER JOIN (tbCar300 INNER JOIN (tbCar100 INNER JOIN " & _
                "(tbCar200 INNER JOIN tbIntersect ON tbCar200.Car200_ID = tbIntersect.Car200_ID) ON " & _
                "tbCar100.Car100_ID = tbIntersect.Car100_ID) ON tbCar300.Car300_ID = tbIntersect.Car300_ID) " & _
                "ON tbCar400.Car400_ID = tbIntersect.Car400_ID) ON tbCar500.Car500_ID = tbIntersect.Car500_ID " & _
                "WHERE ((tbCar100.Car100_ID)=" & ID1.ToString & _
                ") AND ((tbCar200.Car200_ID)=" & ID2.ToString & _
                ") AND ((tbCar300.Car300_ID)=" & ID3.ToString & _
                ") AND ((tbCar400.Car400_ID)=" & ID4.ToString & ");"
        Return GetDataSet(sSQL)
    End Function
    ''' <summary>
    ''' Five fixed IDs, returning the distinct level-600 choices with all earlier levels repeated in
    ''' each row.
    ''' </summary>
    Public Function Get6Columns(ByVal ID1 As Integer, ByVal ID2 As Integer, ByVal ID3 As Integer, ByVal ID4 As Integer, ByVal ID5 As Integer) As DataSet
        Dim sSQL As String
        sSQL = "SELECT DISTINCT tbCar100.Car100_ID, tbCar100.Description100 AS [Caractéristique 100], " & _
                "tbCar200.Car200_ID, tbCar200.Description200 AS [Caractéristique 200], tbCar300.Car300_ID, " & _
                "tbCar300.Description300 AS [Caractéristique 300], tbCar400.Car400_ID, tbCar400.Description400 AS [Caractéristique 400], " & _
                "tbCar500.Car500_ID, tbCar500.Description500 AS [Caractéristique 500], tbCar600.Car600_ID, " & _
                "tbCar600.Description600 AS [Caractéristique 600] FROM tbCar600 INNER JOIN (tbCar500 " & _
                "INNER JOIN (tbCar400 INNER JOIN (tbCar300 INNER JOIN (tbCar100 INNER JOIN (tbCar200 " & _
                "INNER JOIN tbIntersect ON tbCar200.Car200_ID = tbIntersect.Car200_ID) " & _
                "ON tbCar100.Car100_ID = tbIntersect.Car100_ID) ON tbCar300.Car300_ID = " & _
                "tbIntersect.Car300_ID) ON tbCar400.Car400_ID = tbIntersect.Car400_ID) " & _
                "ON tbCar500.Car500_ID = tbIntersect.Car500_ID) ON tbCar600.Car600_ID = tbIntersect.Car600_ID " & _
                "WHERE ((tbCar100.Car100_ID)=" & ID1.ToString & _
                ") AND ((tbCar200.Car200_ID)=" & ID2.ToString & _
                ") AND ((tbCar300.Car300_ID)=" & ID3.ToString & _
                ") AND ((tbCar400.Car400_ID)=" & ID4.ToString & _
                ") AND ((tbCar500.Car500_ID)=" & ID5.ToString & ");"
        Return GetDataSet(sSQL)
    End Function
    ''' <summary>
    ''' Six fixed IDs, returning the distinct level-700 entries. This is the last level before
    ''' products appear.
    ''' </summary>
    Public Function Get7Columns(ByVal ID1 As Integer, ByVal ID2 As Integer, ByVal ID3 As Integer, ByVal ID4 As Integer, ByVal ID5 As Integer, ByVal ID6 As Integer) As DataSet
        Dim sSQL As String
        sSQL = "SELECT DISTINCT tbCar100.Car100_ID, tbCar100.Description100 AS [Caractéristique 100], " & _
                "tbCar200.Car200_ID, tbCar200.Description200 AS [Caractéristique 200], tbCar300.Car300_ID, " & _
                "tbCar300.Description300 AS [Caractéristique 300], tbCar400.Car400_ID, tbCar400.Description400 AS [Caractéristique 400], " & _
                "tbCar500.Car500_ID, tbCar500.Description500 AS [Caractéristique 500], tbCar600.Car600_ID, " & _
                "tbCar600.Description600 AS [Caractéristique 600], tbCar700.Car700_ID, tbCar700.Description700 AS [Caractéristique 700] " & _
                "FROM tbCar700 INNER JOIN ( tbCar600 INNER JOIN (tbCar500 INNER JOIN (tbCar400 INNER JOIN " & _
                "(tbCar300 INNER JOIN (tbCar100 INNER JOIN (tbCar200 INNER JOIN tbIntersect ON tbCar200.Car200_ID = " & _
                "tbIntersect.Car200_ID) ON tbCar100.Car100_ID = tbIntersect.Car100_ID) ON tbCar300.Car300_ID = " & _
                "tbIntersect.Car300_ID) ON tbCar400.Car400_ID = tbIntersect.Car400_ID) ON tbCar500.Car500_ID = " & _
                "tbIntersect.Car500_ID) ON tbCar600.Car600_ID = tbIntersect.Car600_ID) ON tbCar700.Car700_ID = tbIntersect.Car700_ID " & _
                "WHERE ((tbCar100.Car100_ID)=" & ID1.ToString & _
                ") AND ((tbCar200.Car200_ID)=" & ID2.ToString & _
                ") AND ((tbCar300.Car300_ID)=" & ID3.ToString & _
                ") AND ((tbCar400.Car400_ID)=" & ID4.ToString & _
                ") AND ((tbCar500.Car500_ID)=" & ID5.ToString & _
                ") AND ((tbCar600.Car600_ID)=" & ID6.ToString & ");"
        Return GetDataSet(sSQL)
    End Function
    ''' <summary>
    ''' Final search step: with all seven levels fixed, it returns the matching products. Each row
    ''' repeats the seven level columns and adds Prod_ID, part number, description and date added.
    ''' </summary>
    Public Function Get8Columns(ByVal ID1 As Integer, ByVal ID2 As Integer, ByVal ID3 As Integer, ByVal ID4 As Integer, ByVal ID5 As Integer, ByVal ID6 As Integer, ByVal ID7 As Integer) As DataSet
        Dim sSQL As String
        ' tbProducts is joined outermost on tbIntersect.Prod_ID. A combination whose Prod_ID has
        ' no tbProducts row, or is Null, is therefore left out by the inner join. DISTINCT
        ' collapses duplicate tbIntersect rows for the same product.
        sSQL = "SELECT DISTINCT tbCar100.Car100_ID, tbCar100.Description100 AS [Caractéristique 100], " & _
                "tbCar200.Car200_ID, tbCar200.Description200 AS [Caractéristique 200], tbCar300.Car300_ID, " & _
                "tbCar300.Description300 AS [Caractéristique 300], tbCar400.Car400_ID, tbCar400.Description400 AS [Caractéristique 400], " & _
                "tbCar500.Car500_ID, tbCar500.Description500 AS [Caractéristique 500], tbCar600.Car600_ID, " & _
                "tbCar600.Description600 AS [Caractéristique 600], tbCar700.Car700_ID, tbCar700.Description700 AS [Caractéristique 700], " & _
                "tbProducts.Prod_ID, tbProducts.PartNumber AS [Part Number] , tbProducts.Description " & _
                "AS [Description] , tbProducts.DateAdded AS [Date] FROM tbProducts INNER JOIN (  " & _
                "tbCar700 INNER JOIN ( tbCar600 INNER JOIN (tbCar500 INNER JOIN (tbCar400 INNER JOIN " & _
                "(tbCar300 INNER JOIN (tbCar100 INNER JOIN (tbCar200 INNER JOIN tbIntersect ON tbCar200.Car200_ID = " & _
                "tbIntersect.Car200_ID) ON tbCar100.Car100_ID = tbIntersect.Car100_ID) ON tbCar300.Car300_ID = " & _
                "tbIntersect.Car300_ID) ON tbCar400.Car400_ID = tbIntersect.Car400_ID) ON tbCar500.Car500_ID = " & _
                "tbIntersect.Car500_ID) ON tbCar600.Car600_ID = tbIntersect.Car600_ID) ON tbCar700.Car700_ID = " & _
                "tbIntersect.Car700_ID ) ON tbProducts.Prod_ID = tbIntersect.Prod_ID " & _
                "WHERE ((tbCar100.Car100_ID)=" & ID1.ToString & _
                ") AND ((tbCar200.Car200_ID)=" & ID2.ToString & _
                ") AND ((tbCar300.Car300_ID)=" & ID3.ToString & _
                ") AND ((tbCar400.Car400_ID)=" & ID4.ToString & _
                ") AND ((tbCar500.Car500_ID)=" & ID5.ToString & _
                ") AND ((tbCar600.Car600_ID)=" & ID6.ToString & _
                ") AND ((tbCar700.Car700_ID)=" & ID7.ToString & ");"
        Return GetDataSet(sSQL)
    End Function
    ''' <summary>
    ''' Returns the raw tbIntersect rows whose eight ID columns all equal the given values, so it
    ''' can check whether an exact combination already exists. An empty DataSet means none does.
    ''' </summary>
    Public Function Get10Columns(ByVal ID1 As String, ByVal ID2 As String, ByVal ID3 As String, ByVal ID4 As String, ByVal ID5 As String, ByVal ID6 As String, ByVal ID7 As String, ByVal ID8 As String) As DataSet
        Dim sSQL As String
        ' Unlike the integer methods, these parameters are strings appended after "=" without
        ' quotes. Each one must therefore hold the text of a numeric value, for example "4",
        ' giving "Car100_ID=4". Calling ToString on a String returns the same string.
        sSQL = "SELECT * FROM tbIntersect" & _
                " WHERE Car100_ID=" & ID1.ToString & _
                " AND Car200_ID=" & ID2.ToString & _
                " AND Car300_ID=" & ID3.ToString & _
                " AND Car400_ID=" & ID4.ToString & _
                " AND Car500_ID=" & ID5.ToString & _
                " AND Car600_ID=" & ID6.ToString & _
                " AND Car700_ID=" & ID7.ToString & _
                " AND Prod_ID=" & ID8.ToString
        Return GetDataSet(sSQL)
    End Function
#End Region

    ''' <summary>
    ''' Returns every row and column of the named table. As in GetTop1, the name is appended
    ''' unchanged, so it must be a usable table reference.
    ''' </summary>
    Public Function GetAllRec(ByRef sTableName As String) As DataSet
        Dim sSQL As String
        sSQL = "SELECT * FROM " & sTableName
        Return GetDataSet(sSQL)
    End Function
    ''' <summary>
    ''' Lists every complete combination: seven level descriptions plus the product they lead to.
    ''' This is the same join as Get8Columns with no WHERE filter.
    ''' </summary>
    Public Function GetAllCombinations() As DataSet
        Dim sSQL As String
        ' All joins are INNER, so a tbIntersect row is listed only when each of its seven level
        ' IDs and its Prod_ID match existing rows. Incomplete or orphaned links are left out; the
        ' method below looks for those.
        sSQL = "SELECT DISTINCT tbCar100.Car100_ID, tbCar100.Description100 AS [Caractéristique 100], " & _
                "tbCar200.Car200_ID, tbCar200.Description200 AS [Caractéristique 200], tbCar300.Car300_ID, " & _
                "tbCar300.Description300 AS [Caractéristique 300], tbCar400.Car400_ID, tbCar400.Description400 AS [Caractéristique 400], " & _
                "tbCar500.Car500_ID, tbCar500.Description500 AS [Caractéristique 500], tbCar600.Car600_ID, " & _
                "tbCar600.Description600 AS [Caractéristique 600], tbCar700.Car700_ID, tbCar700.Description700 AS [Caractéristique 700], " & _
                "tbProducts.Prod_ID, tbProducts.PartNumber AS [Part Number] , tbProducts.Description " & _
                "AS [Description] , tbProducts.DateAdded AS [Date] FROM tbProducts INNER JOIN " & _
                "(tbCar700 INNER JOIN (tbCar600 INNER JOIN (tbCar500 INNER JOIN (tbCar400 INNER JOIN " & _
                "(tbCar300 INNER JOIN (tbCar100 INNER JOIN (tbCar200 INNER JOIN tbIntersect ON tbCar200.Car200_ID = " & _
                "tbIntersect.Car200_ID) ON tbCar100.Car100_ID = tbIntersect.Car100_ID) ON tbCar300.Car300_ID = " & _
                "tbIntersect.Car300_ID) ON tbCar400.Car400_ID = tbIntersect.Car400_ID) ON tbCar500.Car500_ID = " & _
                "tbIntersect.Car500_ID) ON tbCar600.Car600_ID = tbIntersect.Car600_ID) ON tbCar700.Car700_ID = " & _
                "tbIntersect.Car700_ID) ON tbProducts.Prod_ID = tbIntersect.Prod_ID ;"
        Return GetDataSet(sSQL)
    End Function
    ''' <summary>
    ''' The query sent to GetDataSet is the one built last, at the end of this method. It finds
    ''' tbIntersect rows that lack a product or leave a level between 300 and 700 empty.
    ''' </summary>
    Public Function GetAllEmptyCombinations() As DataSet
        Dim sSQL As String
        sSQL = "SELECT DISTINCT tbCar100.Car100_ID, tbCar100.Description100 AS [Caractéristique 100], " & _
                "tbCar200.Car200_ID, tbCar200.Description200 AS [Caractéristique 200], tbCar300.Car300_ID, " & _
                "tbCar300.Description300 AS [Caractéristique 300], tbCar400.Car400_ID, tbCar400.Description400 AS [Caractéristique 400], " & _
                "tbCar500.Car500_ID, tbCar500.Description500 AS [Caractéristique 500], tbCar600.Car600_ID, " & _
                "tbCar600.Description600 AS [Caractéristique 600], tbCar700.Car700_ID, tbCar700.Description700 AS [Caractéristique 700] " & _
                "FROM tbCar700 INNER JOIN (tbCar600 INNER JOIN (tbCar500 INNER JOIN (tbCar400 INNER JOIN " & _
                "(tbCar300 INNER JOIN (tbCar100 INNER JOIN (tbCar200 INNER JOIN tbIntersect ON tbCar200.Car200_ID = " & _
                "tbIntersect.Car200_ID) ON tbCar100.Car100_ID = tbIntersect.Car100_ID) ON tbCar300.Car300_ID = " & _
                "tbIntersect.Car300_ID) ON tbCar400.Car400_ID = tbIntersect.Car400_ID) ON tbCar500.Car500_ID = " & _
                "tbIntersect.Car500_ID) ON tbCar600.Car600_ID = tbIntersect.Car600_ID) ON tbCar700.Car700_ID = " & _
                "tbIntersect.Car700_ID WHERE tbIntersect.Prod_ID IS NULL;"

        sSQL = "SELECT tbCar100.Car100_ID, tbCar100.Description100 AS [Caractéristique 100], " & _
                "tbCar200.Car200_ID, tbCar200.Description200 AS [Caractéristique 200], tbCar300.Car300_ID, " & _
                "tbCar300.Description300 AS [Caractéristique 300], tbCar400.Car400_ID, tbCar400.Description400 AS [Caractéristique 400], " & _
                "tbCar500.Car500_ID, tbCar500.Description500 AS [Caractéristique 500], tbCar600.Car600_ID, " & _
                "tbCar600.Description600 AS [Caractéristique 600], tbCar700.Car700_ID, tbCar700.Description700 AS [Caractéristique 700] " & _
                "FROM tbCar700 LEFT JOIN (tbCar600 LEFT JOIN (tbCar500 LEFT JOIN (tbCar400 LEFT JOIN " & _
                "(tbCar300 LEFT JOIN (tbCar100 LEFT JOIN (tbCar200 LEFT JOIN tbIntersect ON tbCar200.Car200_ID = " & _
                "tbIntersect.Car200_ID) ON tbCar100.Car100_ID = tbIntersect.Car100_ID) ON tbCar300.Car300_ID = " & _
                "tbIntersect.Car300_ID) ON tbCar400.Car400_ID = tbIntersect.Car400_ID) ON tbCar500.Car500_ID = " & _
                "tbIntersect.Car500_ID) ON tbCar600.Car600_ID = tbIntersect.Car600_ID) ON tbCar700.Car700_ID = " & _
                "tbIntersect.Car700_ID ;"

        sSQL = "SELECT tbCar300.Car300_ID, tbCar300.Description300 FROM tbCar300 " & _
                "LEFT JOIN tbIntersect ON tbIntersect.Car300_ID = tbCar300.Car300_ID " & _
                "WHERE tbIntersect.Car300_ID IS NULL ;"

        sSQL = "SELECT tbCar300.Car300_ID, tbCar300.Description300 FROM tbIntersect " & _
                "LEFT JOIN tbCar300 ON tbIntersect.Car300_ID = tbCar300.Car300_ID " & _
                "WHERE tbIntersect.Car300_ID IS NULL ;"

        sSQL = "SELECT DISTINCT tbCar100.Car100_ID, tbCar100.Description100 AS [Caractéristique 100], " & _
                "tbCar200.Car200_ID, tbCar200.Description200 AS [Caractéristique 200], tbCar300.Car300_ID, " & _
                "tbCar300.Description300 AS [Caractéristique 300], tbCar400.Car400_ID, tbCar400.Description400 AS [Caractéristique 400], " & _
                "tbCar500.Car500_ID, tbCar500.Description500 AS [Caractéristique 500], tbCar600.Car600_ID, " & _
                "tbCar600.Description600 AS [Caractéristique 600], tbCar700.Car700_ID, tbCar700.Description700 AS [Caractéristique 700], " & _
                "tbProducts.Prod_ID, tbProducts.PartNumber AS [Part Number] , tbProducts.Description AS " & _
                "[Description] , tbProducts.DateAdded AS [Date] FROM tbProducts INNER JOIN (tbCar700 INNER JOIN " & _
                "(tbCar600 INNER JOIN (tbCar500 INNER JOIN (tbCar400 INNER JOIN (tbCar300 INNER JOIN (tbCar100 " & _
                "INNER JOIN (tbCar200 INNER JOIN tbIntersect ON tbCar200.Car200_ID = tbIntersect.Car200_ID) ON " & _
                "tbCar100.Car100_ID = tbIntersect.Car100_ID) ON tbCar300.Car300_ID = tbIntersect.Car300_ID) ON " & _
                "tbCar400.Car400_ID = tbIntersect.Car400_ID) ON tbCar500.Car500_ID = tbIntersect.Car500_ID) ON " & _
                "tbCar600.Car600_ID = tbIntersect.Car600_ID) ON tbCar700.Car700_ID = tbIntersect.Car700_ID) ON " & _
                "tbProducts.Prod_ID = tbIntersect.Prod_ID WHERE tbIntersect.Car100_ID IS NULL OR " & _
                "tbIntersect.Car200_ID IS NULL OR tbIntersect.Car300_ID IS NULL OR tbIntersect.Car400_ID Is NULL Or " & _
                "tbIntersect.Car500_ID IS NULL OR tbIntersect.Car600_ID IS NULL OR tbIntersect.Car700_ID IS NULL " & _
                "OR tbIntersect.Prod_ID = 0 ;"

        sSQL = "SELECT DISTINCT tbCar100.Car100_ID, tbCar100.Description100 AS [Caractéristique 100], " & _
                "tbCar200.Car200_ID, tbCar200.Description200 AS [Caractéristique 200], tbCar300.Car300_ID, " & _
                "tbCar300.Description300 AS [Caractéristique 300], tbCar400.Car400_ID, tbCar400.Description400 AS [Caractéristique 400], " & _
                "tbCar500.Car500_ID, tbCar500.Description500 AS [Caractéristique 500], tbCar600.Car600_ID, " & _
                "tbCar600.Description600 AS [Caractéristique 600], tbCar700.Car700_ID, tbCar700.Description700 AS [Caractéristique 700], " & _
                "tbProducts.Prod_ID, tbProducts.PartNumber AS [Part Number] , tbProducts.Description AS " & _
                "[Description] , tbProducts.DateAdded AS [Date] FROM tbProducts INNER JOIN (tbCar700 INNER JOIN " & _
                "(tbCar600 INNER JOIN (tbCar500 INNER JOIN (tbCar400 INNER JOIN (tbCar300 INNER JOIN (tbCar100 " & _
                "INNER JOIN (tbCar200 INNER JOIN tbIntersect ON tbCar200.Car200_ID = tbIntersect.Car200_ID) " & _
                "ON tbCar100.Car100_ID = tbIntersect.Car100_ID) ON tbCar300.Car300_ID = tbIntersect.Car300_ID) " & _
                "ON tbCar400.Car400_ID = tbIntersect.Car400_ID) ON tbCar500.Car500_ID = tbIntersect.Car500_ID) " & _
                "ON tbCar600.Car600_ID = tbIntersect.Car600_ID) ON tbCar700.Car700_ID = tbIntersect.Car700_ID) " & _
                "ON tbProducts.Prod_ID = tbIntersect.Prod_ID WHERE tbIntersect.Prod_ID IS NULL ;"

        sSQL = "SELECT DISTINCT tbCar100.Car100_ID, tbCar100.Description100 AS [Caractéristique 100], " & _
                "tbCar200.Car200_ID, tbCar200.Description200 AS [Caractéristique 200], tbCar300.Car300_ID, " & _
                "tbCar300.Description300 AS [Caractéristique 300], tbCar400.Car400_ID, tbCar400.Description400 AS [Caractéristique 400], " & _
                "tbCar500.Car500_ID, tbCar500.Description500 AS [Caractéristique 500], tbCar600.Car600_ID, " & _
                "tbCar600.Description600 AS [Caractéristique 600], tbCar700.Car700_ID, tbCar700.Description700 AS [Caractéristique 700], " & _
                "tbProducts.Prod_ID, tbProducts.PartNumber AS [Part Number] , tbProducts.Description AS " & _
                "[Description] , tbProducts.DateAdded AS [Date] FROM tbProducts LEFT OUTER JOIN " & _
                "(tbCar700 LEFT OUTER JOIN (tbCar600 LEFT OUTER JOIN (tbCar500 LEFT OUTER JOIN " & _
                "(tbCar400 LEFT OUTER JOIN (tbCar300 LEFT OUTER JOIN (tbCar200 LEFT OUTER JOIN " & _
                "(tbCar100 LEFT OUTER JOIN tbIntersect ON tbCar100.Car100_ID = " & _
                "tbIntersect.Car100_ID) ON tbCar200.Car200_ID = tbIntersect.Car200_ID) ON " & _
                "tbCar300.Car300_ID = tbIntersect.Car300_ID) ON tbCar400.Car400_ID = tbIntersect.Car400_ID) ON " & _
                "tbCar500.Car500_ID = tbIntersect.Car500_ID) ON tbCar600.Car600_ID = tbIntersect.Car600_ID) ON " & _
                "tbCar700.Car700_ID = tbIntersect.Car700_ID) ON tbProducts.Prod_ID = tbIntersect.Prod_ID ;"

        sSQL = "SELECT DISTINCT tbCar100.Car100_ID, tbCar100.Description100 AS [Caractéristique 100], " & _
                "tbCar200.Car200_ID, tbCar200.Description200 AS [Caractéristique 200], tbCar300.Car300_ID, " & _
                "tbCar300.Description300 AS [Caractéristique 300], tbCar400.Car400_ID, tbCar400.Description400 AS [Caractéristique 400], " & _
                "tbCar500.Car500_ID, tbCar500.Description500 AS [Caractéristique 500], tbCar600.Car600_ID, " & _
                "tbCar600.Description600 AS [Caractéristique 600], tbCar700.Car700_ID, tbCar700.Description700 AS [Caractéristique 700], " & _
                "tbProducts.Prod_ID, tbProducts.PartNumber AS [Part Number] , tbProducts.Description AS " & _
                "[Description] , tbProducts.DateAdded AS [Date] FROM tbProducts LEFT JOIN " & _
                "(tbCar700 LEFT JOIN (tbCar600 LEFT JOIN (tbCar500 LEFT JOIN " & _
                "(tbCar400 LEFT JOIN (tbCar300 LEFT JOIN (tbCar200 LEFT JOIN " & _
                "(tbCar100 LEFT JOIN tbIntersect ON tbCar100.Car100_ID = " & _
                "tbIntersect.Car100_ID))))))) ;"

        sSQL = "SELECT * FROM tbCar600 INNER JOIN (tbCar700 INNER JOIN " & _
                " (tbProducts RIGHT JOIN tbIntersect ON [tbProducts].[Prod_ID]=[tbIntersect].[Prod_ID]) " & _
                " ON [tbCar700].[Car700_ID]=[tbIntersect].[Car700_ID]) ON [tbCar600].[Car600_ID]=[tbIntersect]." & _
                "[Car600_ID] WHERE [tbIntersect].[Prod_ID] Is Null ;"


        sSQL = "SELECT * FROM tbCar300 INNER JOIN ( tbCar400 INNER JOIN ( tbCar500 INNER JOIN ( tbCar600 " & _
                "INNER JOIN (tbCar700 INNER JOIN  (tbProducts RIGHT JOIN tbIntersect ON [tbProducts].[Prod_ID]=" & _
                "[tbIntersect].[Prod_ID])  ON [tbCar700].[Car700_ID]=[tbIntersect].[Car700_ID]) ON [tbCar600]." & _
                "[Car600_ID]=[tbIntersect].[Car600_ID]) ON [tbCar500].[Car500_ID]=[tbIntersect].[Car500_ID]) ON " & _
                "[tbCar400].[Car400_ID]=[tbIntersect].[Car400_ID]) ON [tbCar300].[Car300_ID]=[tbIntersect].[Car300_ID] " & _
                "WHERE [tbIntersect].[Prod_ID] Is Null ;"

        sSQL = "SELECT * FROM tbCar300 INNER JOIN ( tbCar400 INNER JOIN ( tbCar500 INNER JOIN ( tbCar600 " & _
                "INNER JOIN (tbCar700 INNER JOIN  (tbProducts RIGHT JOIN tbIntersect ON [tbProducts].[Prod_ID]=" & _
                "[tbIntersect].[Prod_ID])  ON [tbCar700].[Car700_ID]=[tbIntersect].[Car700_ID]) ON [tbCar600]." & _
                "[Car600_ID]=[tbIntersect].[Car600_ID]) ON [tbCar500].[Car500_ID]=[tbIntersect].[Car500_ID]) ON " & _
                "[tbCar400].[Car400_ID]=[tbIntersect].[Car400_ID]) ON [tbCar300].[Car300_ID]=[tbIntersect].[Car300_ID] " & _
                "WHERE [tbIntersect].[Prod_ID] Is Null ;"

        ' tbIntersect is the right-hand side of every RIGHT JOIN, so each of its rows is kept even
        ' when a lookup table or tbProducts has no match; the missing side's columns come back
        ' Null. For example, a row with all seven levels set but Prod_ID Null is returned with
        ' empty product columns. Car100_ID and Car200_ID are not tested in the WHERE clause. With
        ' no DISTINCT, duplicate tbIntersect rows produce duplicate output rows.
        sSQL = "SELECT tbCar100.Car100_ID, tbCar100.Description100 AS [Caractéristique 100]," & _
                " tbCar200.Car200_ID, tbCar200.Description200 AS [Caractéristique 200], tbCar300.Car300_ID," & _
                " tbCar300.Description300 AS [Caractéristique 300], tbCar400.Car400_ID, tbCar400.Description400" & _
                " AS [Caractéristique 400], tbCar500.Car500_ID, tbCar500.Description500 AS [Caractéristique 500]," & _
                " tbCar600.Car600_ID, tbCar600.Description600 AS [Caractéristique 600], tbCar700.Car700_ID," & _
                " tbCar700.Description700 AS [Caractéristique 700], tbProducts.Prod_ID, tbProducts.PartNumber AS" & _
                " [Part Number], tbProducts.Description AS [Description], tbProducts.DateAdded AS [Date] FROM " & _
                "tbCar100 RIGHT JOIN (tbCar200 RIGHT JOIN (tbCar300 RIGHT JOIN (tbCar400 RIGHT JOIN (tbCar500 " & _
                "RIGHT JOIN (tbCar600 RIGHT JOIN (tbCar700 RIGHT JOIN  (tbProducts RIGHT JOIN tbIntersect ON " & _
                "[tbProducts].[Prod_ID]=[tbIntersect].[Prod_ID])  ON [tbCar700].[Car700_ID]=[tbIntersect].[Car700_ID])" & _
                " ON [tbCar600].[Car600_ID]=[tbIntersect].[Car600_ID]) ON [tbCar500].[Car500_ID]=[tbIntersect]." & _
                "[Car500_ID]) ON [tbCar400].[Car400_ID]=[tbIntersect].[Car400_ID]) ON [tbCar300].[Car300_ID]=" & _
                "[tbIntersect].[Car300_ID]) ON [tbCar200].[Car200_ID]=[tbIntersect].[Car200_ID]) ON [tbCar100]." & _
                "[Car100_ID]=[tbIntersect].[Car100_ID] WHERE [tbIntersect].[Prod_ID] Is Null OR " & _
                "[tbIntersect].[Car700_ID] Is Null OR [tbIntersect].[Car600_ID] Is Null OR [tbIntersect]." & _
                "[Car500_ID] Is Null OR [tbIntersect].[Car400_ID] Is Null OR [tbIntersect].[Car300_ID] " & _
                "Is Null ;"

        ' Only the sSQL value held at this point is executed, so any change to the returned result
        ' has to be made in the query built just above.
        Return GetDataSet(sSQL)
    End Function
    ''' <summary>
    ''' Deletes tbIntersect rows by matching all eight columns and returns the Integer that the
    ''' inherited ExecuteNonQuery gives back.
    ''' </summary>
    Public Function DelCombination(ByVal ID1 As String, ByVal ID2 As String, ByVal ID3 As String, ByVal ID4 As String, ByVal ID5 As String, ByVal ID6 As String, ByVal ID7 As String, ByVal ID8 As String) As Integer
        Dim sSQL As String
        ' Each argument is placed directly after its column name with only a space between them,
        ' so the caller must supply the whole comparison, not just a value. For example, ID1 = "=
        ' 4" gives "Car100_ID = 4", and ID8 = "IS NULL" gives "Prod_ID IS NULL". That form lets
        ' the empty combinations found by GetAllEmptyCombinations be matched. Every condition is
        ' joined with AND, so a row is deleted only when all eight conditions hold.
        sSQL = "DELETE FROM tbIntersect WHERE Car100_ID " & ID1.ToString & _
                " AND Car200_ID " & ID2.ToString & _
                " AND Car300_ID " & ID3.ToString & _
                " AND Car400_ID " & ID4.ToString & _
                " AND Car500_ID " & ID5.ToString & _
                " AND Car600_ID " & ID6.ToString & _
                " AND Car700_ID " & ID7.ToString & _
                " AND Prod_ID " & ID8.ToString & " ;"
        ' ExecuteNonQuery belongs to BusinessObject; its integer result is passed back to the
        ' caller unchanged.
        Return ExecuteNonQuery(sSQL)
    End Function

End Class
End Namespace
