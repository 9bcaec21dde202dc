' Stand-in for Excel, written from OutputData's calls: CreateObject / GetObject(, "Excel.Application"),
' Visible, Workbooks.Add().Worksheets(1), ActiveWorkbook.Worksheets.Add(), Cells(row, col).Value.
' Mono's runtime finds Application by its ProgId in the DLLs of the program's folder and makes a new
' object for each call; the workbooks are Shared, so there is one Excel per process. Each sheet keeps
' its cells in memory (tests read them back here through Application.Books) and after each write is
' also saved as <book>-<sheet>.csv (e.g. Book1-Sheet1.csv) in the working directory.
<Runtime.InteropServices.ProgId("Excel.Application")>
Public Class Application
    Public Shared ReadOnly Books As New Workbooks
    Public Visible As Boolean

    Public ReadOnly Property Workbooks As Workbooks
        Get
            Return Books
        End Get
    End Property

    Public ReadOnly Property ActiveWorkbook As Workbook
        Get
            Return Books(Books.Count)
        End Get
    End Property
End Class

' Excel's collections count from 1.
Public Class Items(Of T)
    Protected ReadOnly List As New List(Of T)

    Default Public ReadOnly Property Item(index As Integer) As T
        Get
            Return List(index - 1)
        End Get
    End Property

    Public ReadOnly Property Count As Integer
        Get
            Return List.Count
        End Get
    End Property
End Class

Public Class Workbooks
    Inherits Items(Of Workbook)

    Public Function Add() As Workbook
        List.Add(New Workbook("Book" & (Count + 1)))
        Return Me(Count)
    End Function
End Class

Public Class Workbook
    Public ReadOnly Worksheets As Worksheets

    Public Sub New(name As String)
        Worksheets = New Worksheets(name)
        Worksheets.Add()
    End Sub
End Class

Public Class Worksheets
    Inherits Items(Of Worksheet)
    Private ReadOnly bookName As String

    Public Sub New(bookName As String)
        Me.bookName = bookName
    End Sub

    Public Function Add() As Worksheet
        List.Add(New Worksheet(bookName & "-Sheet" & (Count + 1) & ".csv"))
        Return Me(Count)
    End Function
End Class

Public Class Worksheet
    Friend ReadOnly Lines As New List(Of List(Of String))
    Private ReadOnly path As String

    Public Sub New(path As String)
        Me.path = path
    End Sub

    Public Function Cells(row As Integer, column As Integer) As Range
        Return New Range With {.Sheet = Me, .Row = row, .Column = column}
    End Function

    Friend Sub Save()
        IO.File.WriteAllLines(path, Lines.Select(Function(cells) String.Join(",", cells)))
    End Sub
End Class

Public Class Range
    Friend Sheet As Worksheet, Row, Column As Integer

    Public Property Value As Object
        Get
            If Row > Sheet.Lines.Count OrElse Column > Sheet.Lines(Row - 1).Count Then Return Nothing
            Return Sheet.Lines(Row - 1)(Column - 1)
        End Get
        Set(text As Object)
            While Sheet.Lines.Count < Row
                Sheet.Lines.Add(New List(Of String))
            End While
            While Sheet.Lines(Row - 1).Count < Column
                Sheet.Lines(Row - 1).Add("")
            End While
            Sheet.Lines(Row - 1)(Column - 1) = CStr(text)
            Sheet.Save()
        End Set
    End Property
End Class
