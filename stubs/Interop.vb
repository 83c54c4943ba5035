' Stand-in for Excel's interop Range, which no registry serves: a block of cells of the sheet
' that the stand-in Excel (Excel.vb) read from a tab-separated file.
Namespace Microsoft.Office.Interop.Excel

    Public Class Range
        Implements IEnumerable

        Private ReadOnly _sheet As IList(Of String())
        Private ReadOnly _row, _column, _rows, _columns As Integer

        ''' <summary>The block of rows by columns whose top-left cell is (row, column), counted from 1.</summary>
        Public Sub New(ByVal sheet As IList(Of String()), ByVal row As Integer, ByVal column As Integer, ByVal rows As Integer, ByVal columns As Integer)
            _sheet = sheet
            _row = row
            _column = column
            _rows = rows
            _columns = columns
        End Sub

        ''' <summary>The top-left cell's text; Nothing where the cell is empty, as in Excel.</summary>
        Public ReadOnly Property Value() As Object
            Get
                If _row > _sheet.Count OrElse _column > _sheet(_row - 1).Length Then Return Nothing
                Dim text As String = _sheet(_row - 1)(_column - 1)
                If text = "" Then Return Nothing
                Return text
            End Get
        End Property

        ''' <summary>The block of the same size moved by the given rows and columns.</summary>
        Public Function Offset(ByVal RowOffset As Integer, ByVal ColumnOffset As Integer) As Range
            Return New Range(_sheet, _row + RowOffset, _column + ColumnOffset, _rows, _columns)
        End Function

        ''' <summary>Each cell of the block, row by row.</summary>
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Dim cells As New List(Of Range)
            For r As Integer = 0 To _rows - 1
                For c As Integer = 0 To _columns - 1
                    cells.Add(New Range(_sheet, _row + r, _column + c, 1, 1))
                Next
            Next
            Return cells.GetEnumerator()
        End Function
    End Class

End Namespace
