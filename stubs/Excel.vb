' Stand-in for Microsoft Excel, which these machines lack: only the members that Form1 calls, doing
' the work on the real workbook file through ClosedXML.
Imports System.Runtime.InteropServices
Imports ClosedXML.Excel

Public Enum XlSortOrder
    xlAscending = 1
End Enum

Public Class Application
    Public Property DisplayAlerts As Boolean = True
    Public ReadOnly Property Workbooks As New Workbooks
    Public ReadOnly Property WorksheetFunction As New WorksheetFunction

    Public ReadOnly Property Application As Application
        Get
            Return Me
        End Get
    End Property

    Public Sub Quit()
        For Each book In Workbooks.Books
            book.Close()
        Next
    End Sub
End Class

Public Class Workbooks
    Friend ReadOnly Books As New List(Of Workbook)

    Public Function Open(Filename As String) As Workbook
        Dim book As New Workbook(Filename)
        Books.Add(book)
        Return book
    End Function
End Class

Public Class Workbook
    ' The workbooks open in this process, which GetObject looks up by file.
    Friend Shared ReadOnly Opened As New List(Of Workbook)
    Friend ReadOnly FullName As String
    Private ReadOnly file As FileStream
    Private ReadOnly book As XLWorkbook

    Friend Sub New(Filename As String)
        FullName = FullPath(Filename)
        ' Like Excel, hold the file exclusively until Close.
        file = New FileStream(Filename, FileMode.Open, FileAccess.ReadWrite, FileShare.None)
        book = New XLWorkbook(file)
        Opened.Add(Me)
    End Sub

    Friend Shared Function FullPath(Filename As String) As String
        Return Path.GetFullPath(Filename.Replace("\"c, Path.DirectorySeparatorChar))
    End Function

    Public ReadOnly Property Worksheets(Index As Integer) As Worksheet
        Get
            Return New Worksheet(book.Worksheet(Index))
        End Get
    End Property

    Public Sub Save()
        book.Save()
    End Sub

    Public Sub Close(Optional SaveChanges As Boolean = False)
        If SaveChanges Then Save()
        file.Dispose()
        Opened.Remove(Me)
    End Sub
End Class

Public Class Worksheet
    Private ReadOnly sheet As IXLWorksheet

    Friend Sub New(sheet As IXLWorksheet)
        Me.sheet = sheet
    End Sub

    Public ReadOnly Property Cells(RowIndex As Integer, ColumnIndex As Integer) As Range
        Get
            Return New Range(sheet.Cell(RowIndex, ColumnIndex).AsRange())
        End Get
    End Property

    Public Function Range(Cell1 As String) As Range
        Return New Range(sheet.Range(Cell1))
    End Function

    Public Function Columns(Index As String) As Range
        Return New Range(sheet.Range(Index))
    End Function

    Public Function Rows(Index As Integer) As Range
        Return New Range(sheet.Row(Index).AsRange())
    End Function
End Class

Public Class Range
    Friend ReadOnly Cells As IXLRange

    Friend Sub New(cells As IXLRange)
        Me.Cells = cells
    End Sub

    ' An empty cell reads Nothing, and an empty string leaves the cell empty, as in Excel.
    Public Property Value As Object
        Get
            Dim cell = Cells.FirstCell()
            Return If(cell.IsEmpty(), Nothing, cell.Value)
        End Get
        Set(value As Object)
            Cells.FirstCell().Value = If(value, "")
        End Set
    End Property

    ' Sorts the rows by the key's column, ignoring case, with no header row; blanks go last.
    Public Sub Sort(Key1 As Range, Order1 As XlSortOrder)
        Dim column = Key1.Cells.RangeAddress.FirstAddress.ColumnNumber - Cells.RangeAddress.FirstAddress.ColumnNumber + 1
        Cells.Sort(column, ClosedXML.Excel.XLSortOrder.Ascending, False, True)
    End Sub

    ' The cells below move up.
    Public Sub Delete()
        Cells.Delete(XLShiftDeletedCells.ShiftCellsUp)
    End Sub
End Class

Public Class WorksheetFunction
    Public Function CountA(Arg1 As Range) As Double
        Return Arg1.Cells.CellsUsed().Count(Function(cell) Not cell.IsEmpty())
    End Function

    ' Form1 asks for an exact match (Arg3 = 0): the 1-based position of the first cell equal to
    ' Arg1, ignoring case; like Excel's, it throws when there is none.
    Public Function Match(Arg1 As Object, Arg2 As Range, Arg3 As Object) As Double
        Dim first = Arg2.Cells.RangeAddress.FirstAddress.RowNumber
        For Each cell In Arg2.Cells.CellsUsed()
            If String.Equals(cell.GetString(), CStr(Arg1), StringComparison.OrdinalIgnoreCase) Then
                Return cell.Address.RowNumber - first + 1
            End If
        Next
        Throw New COMException("Unable to get the Match property of the WorksheetFunction class")
    End Function
End Class
