' Stand-in for Microsoft Excel, which these machines lack: only the members that the program calls
' by late binding. A workbook file is tab-separated text, a line a row, holding one sheet. While a
' process named EXCEL runs (stubs/ExcelSession), a new Application attaches to it and opens the
' workbooks named on its command line.
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text.RegularExpressions

Namespace Excel

    <ProgId("Excel.Application")>
    Public Class Application
        Public Property Visible As Boolean
        Public Property DisplayAlerts As Boolean = True
        Public ReadOnly Property Workbooks As New Workbooks

        Public Sub New()
            ' Unlike Excel, where a new Application is a fresh instance with no workbooks open,
            ' this one opens, as workbooks of its own, every file named on the command line of
            ' each running EXCEL process; with no such process it starts empty.
            For Each oProcess As Process In Process.GetProcessesByName("EXCEL")
                Dim sArgs As String() = File.ReadAllText("/proc/" & oProcess.Id & "/cmdline").Split(ChrW(0))
                For i As Integer = 1 To sArgs.Length - 1
                    If sArgs(i) <> "" Then Workbooks.Add().Load(sArgs(i))
                Next
            Next
        End Sub

        Public ReadOnly Property ActiveWorkbook As Workbook
            Get
                Return Workbooks.Active
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Workbooks or sheets: an item by number (from 1) or by name, Nothing when it is not there.
    ''' </summary>
    Public Class Items(Of T As Named)
        Implements IEnumerable
        Protected ReadOnly m_Items As New List(Of T)
        Friend Active As T

        Default Public ReadOnly Property Item(ByVal Index As Object) As T
            Get
                If TypeOf Index Is String Then Return m_Items.Find(Function(o) String.Equals(o.Name, Index, StringComparison.OrdinalIgnoreCase))
                If CInt(Index) >= 1 And CInt(Index) <= m_Items.Count Then Return m_Items(CInt(Index) - 1)
                ' A name or number that is not found gives Nothing in this stub, unlike Excel,
                ' which raises a subscript out of range error.
                Return Nothing
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return m_Items.GetEnumerator()
        End Function
    End Class

    Public MustInherit Class Named
        Public Property Name As String
    End Class

    Public Class Workbooks
        Inherits Items(Of Workbook)

        ''' <summary>A new workbook has one empty sheet and becomes the active one.</summary>
        Public Function Add() As Workbook
            Active = New Workbook(Me, "Book" & (m_Items.Count + 1))
            m_Items.Add(Active)
            Return Active
        End Function

        Friend Sub Remove(ByVal oBook As Workbook)
            m_Items.Remove(oBook)
            If Active Is oBook Then Active = m_Items.LastOrDefault()
        End Sub
    End Class

    Public Class Workbook
        Inherits Named
        Private ReadOnly m_Owner As Workbooks
        Public Property Path As String = ""
        Public ReadOnly Property Sheets As New Sheets

        Friend Sub New(ByVal oOwner As Workbooks, ByVal sName As String)
            m_Owner = oOwner
            Name = sName
            Sheets.Add()
        End Sub

        Public ReadOnly Property Worksheets As Sheets
            Get
                Return Sheets
            End Get
        End Property

        Public ReadOnly Property ActiveSheet As Worksheet
            Get
                Return Sheets.Active
            End Get
        End Property

        Friend Sub Load(ByVal sFile As String)
            SetFile(sFile)
            Sheets(1).Name = IO.Path.GetFileNameWithoutExtension(sFile)
            Dim sLines As String() = File.ReadAllLines(sFile)
            For iRow As Integer = 1 To sLines.Length
                Dim sCells As String() = sLines(iRow - 1).Split(ControlChars.Tab)
                For iColumn As Integer = 1 To sCells.Length
                    If sCells(iColumn - 1) <> "" Then Sheets(1).Cells(iRow, iColumn) = sCells(iColumn - 1)
                Next
            Next
        End Sub

        Private Sub SetFile(ByVal sFile As String)
            Name = IO.Path.GetFileName(sFile)
            Path = IO.Path.GetDirectoryName(IO.Path.GetFullPath(sFile))
        End Sub

        ''' <summary>Writes the first sheet as tab-separated text; the other arguments change nothing.</summary>
        Public Sub SaveAs(ByVal Filename As String, Optional ByVal FileFormat As Object = Nothing, Optional ByVal Password As Object = Nothing, Optional ByVal WriteResPassword As Object = Nothing, Optional ByVal ReadOnlyRecommended As Object = Nothing, Optional ByVal CreateBackup As Object = Nothing)
            Dim oSheet As Worksheet = Sheets(1)
            Dim sLines As New List(Of String)
            For iRow As Integer = 1 To oSheet.LastRow
                Dim sCells As New List(Of String)
                For iColumn As Integer = 1 To oSheet.LastColumn
                    sCells.Add(CStr(oSheet.Cells(iRow, iColumn)))
                Next
                sLines.Add(String.Join(ControlChars.Tab, sCells))
            Next
            File.WriteAllLines(Filename, sLines)
            SetFile(Filename)
        End Sub

        Public Sub Close(Optional ByVal SaveChanges As Boolean = False)
            ' A workbook that was never saved has no Path here, so SaveChanges True closes it
            ' without saving, where Excel would ask for a file name.
            If SaveChanges And Path <> "" Then SaveAs(IO.Path.Combine(Path, Name))
            m_Owner.Remove(Me)
        End Sub
    End Class

    Public Class Sheets
        Inherits Items(Of Worksheet)

        ''' <summary>The new sheet goes before the one given, or last, and becomes the active one.</summary>
        Public Function Add(Optional ByVal Before As Worksheet = Nothing) As Worksheet
            Active = New Worksheet With {.Name = "Sheet" & (m_Items.Count + 1)}
            ' With no Before the sheet goes last in this stub, unlike Excel, which inserts a new
            ' sheet before the active one when no position is given.
            m_Items.Insert(If(Before Is Nothing, m_Items.Count, m_Items.IndexOf(Before)), Active)
            Return Active
        End Function
    End Class

    Public Class Worksheet
        Inherits Named
        Private ReadOnly m_Values As New Dictionary(Of Tuple(Of Integer, Integer), Object)
        Private ReadOnly m_Interiors As New Dictionary(Of Tuple(Of Integer, Integer), Interior)

        ''' <summary>A cell's value; with no row and column, all cells, for SpecialCells.</summary>
        Public Property Cells(Optional ByVal Row As Integer = 0, Optional ByVal Column As Integer = 0) As Object
            Get
                If Row = 0 Then Return New Range(Me, 0, 0)
                Dim oValue As Object = Nothing
                m_Values.TryGetValue(Tuple.Create(Row, Column), oValue)
                Return oValue
            End Get
            Set(ByVal value As Object)
                m_Values(Tuple.Create(Row, Column)) = value
            End Set
        End Property

        ''' <summary>One cell by its address, such as "B7" or "AB2".</summary>
        Public Function Range(ByVal Address As String) As Range
            Dim oMatch As Match = Regex.Match(Address.ToUpper(), "^([A-Z]+)([0-9]+)$")
            Dim iColumn As Integer = 0
            For Each cLetter As Char In oMatch.Groups(1).Value
                iColumn = iColumn * 26 + AscW(cLetter) - 64
            Next
            Return New Range(Me, CInt(oMatch.Groups(2).Value), iColumn)
        End Function

        Public ReadOnly Property UsedRange As Range
            Get
                Return New Range(Me, LastRow, LastColumn)
            End Get
        End Property

        Friend ReadOnly Property LastRow As Integer
            Get
                Return m_Values.Keys.Select(Function(k) k.Item1).DefaultIfEmpty(1).Max()
            End Get
        End Property

        Friend ReadOnly Property LastColumn As Integer
            Get
                Return m_Values.Keys.Select(Function(k) k.Item2).DefaultIfEmpty(1).Max()
            End Get
        End Property

        Friend Function InteriorAt(ByVal Row As Integer, ByVal Column As Integer) As Interior
            Dim oKey As Tuple(Of Integer, Integer) = Tuple.Create(Row, Column)
            If Not m_Interiors.ContainsKey(oKey) Then m_Interiors(oKey) = New Interior
            Return m_Interiors(oKey)
        End Function
    End Class

    Public Class Range
        Private ReadOnly m_Sheet As Worksheet
        Public ReadOnly Property Row As Integer
        Public ReadOnly Property Column As Integer

        Friend Sub New(ByVal oSheet As Worksheet, ByVal iRow As Integer, ByVal iColumn As Integer)
            m_Sheet = oSheet
            Row = iRow
            Column = iColumn
        End Sub

        ''' <summary>The last used cell; 11 (xlLastCell) is the only type asked for.</summary>
        Public Function SpecialCells(ByVal CellType As Integer) As Range
            Return m_Sheet.UsedRange
        End Function

        Public ReadOnly Property Value2 As Object
            Get
                Return m_Sheet.Cells(Row, Column)
            End Get
        End Property

        Public ReadOnly Property Interior As Interior
            Get
                Return m_Sheet.InteriorAt(Row, Column)
            End Get
        End Property
    End Class

    Public Class Interior
        Public Property ColorIndex As Object
        Public Property Pattern As Object
    End Class

End Namespace
