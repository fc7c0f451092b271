' Stand-in for Microsoft Excel (a host program, reached through Microsoft.Office.Interop.Excel),
' which can't run here. Only the members that Module1.GridAExcel calls. It keeps the values and
' formats written to each sheet and, when the application is made visible, prints each sheet to
' standard output: its name, then a line a row, the cells tab-separated and the formats set on
' that row in brackets.
Namespace Global.Microsoft.Office.Interop.Excel

    Public Class Application
        Public ReadOnly Property Workbooks As New Workbooks

        Public ReadOnly Property Application As Application
            Get
                Return Me
            End Get
        End Property

        Public WriteOnly Property Visible As Boolean
            Set(value As Boolean)
                If Not value Then Return
                For Each book As Workbook In Workbooks.Books
                    For Each sheet As Worksheet In book.Worksheets.Sheets
                        sheet.Print()
                    Next
                Next
            End Set
        End Property

        Public Property DisplayAlerts As Boolean = True

        ' Closing the application drops its workbooks unsaved.
        Public Sub Quit()
            Workbooks.Books.Clear()
        End Sub
    End Class

    Public Class Workbooks
        Friend ReadOnly Books As New List(Of Workbook)

        Public Function Add() As Workbook
            Books.Add(New Workbook)
            Return Books(Books.Count - 1)
        End Function
    End Class

    Public Class Workbook
        Public ReadOnly Property Worksheets As New Sheets
    End Class

    Public Class Sheets
        Friend ReadOnly Sheets As New List(Of Worksheet)

        Public Function Add() As Worksheet
            Sheets.Add(New Worksheet With {.Name = "Sheet" & (Sheets.Count + 1)})
            Return Sheets(Sheets.Count - 1)
        End Function
    End Class

    Public Class Worksheet
        Friend Name As String
        Friend ReadOnly Values As New Dictionary(Of Tuple(Of Integer, Integer), Object)
        Friend ReadOnly Formats As New Dictionary(Of Integer, List(Of String))

        ' Cells, Rows and Columns all span the sheet; Item picks a cell or a row within it.
        Public ReadOnly Property Cells As Range
            Get
                Return New Range(Me, 0)
            End Get
        End Property

        Public ReadOnly Property Rows As Range
            Get
                Return New Range(Me, 0)
            End Get
        End Property

        Public ReadOnly Property Columns As Range
            Get
                Return New Range(Me, 0)
            End Get
        End Property

        Friend Sub Format(row As Integer, setting As String)
            If Not Formats.ContainsKey(row) Then Formats(row) = New List(Of String)
            Formats(row).Add(setting)
        End Sub

        Friend Sub Print()
            Console.WriteLine(Name)
            Dim lastRow As Integer = 0, lastColumn As Integer = 0
            For Each cell As Tuple(Of Integer, Integer) In Values.Keys
                lastRow = Math.Max(lastRow, cell.Item1)
                lastColumn = Math.Max(lastColumn, cell.Item2)
            Next
            For row As Integer = 1 To lastRow
                Dim line As New List(Of String)
                For column As Integer = 1 To lastColumn
                    Dim value As Object = Nothing
                    Values.TryGetValue(Tuple.Create(row, column), value)
                    line.Add(Convert.ToString(value))
                Next
                If Formats.ContainsKey(row) Then line.Add("[" & String.Join(", ", Formats(row)) & "]")
                Console.WriteLine(String.Join(vbTab, line))
            Next
        End Sub
    End Class

    Public Class Range
        Private ReadOnly sheet As Worksheet
        Private ReadOnly row As Integer

        Friend Sub New(sheet As Worksheet, row As Integer)
            Me.sheet = sheet
            Me.row = row
        End Sub

        ' Item(row) is a whole row, Item(row, column) a cell; setting it writes the cell's value.
        Default Public Property Item(RowIndex As Integer, Optional ColumnIndex As Integer = 0) As Object
            Get
                Return New Range(sheet, RowIndex)
            End Get
            Set(value As Object)
                sheet.Values(Tuple.Create(RowIndex, ColumnIndex)) = value
            End Set
        End Property

        ' The range stands for its own font: Bold, the one font setting called, is kept on its row.
        Public ReadOnly Property Font As Range
            Get
                Return Me
            End Get
        End Property

        Public WriteOnly Property Bold As Object
            Set(value As Object)
                sheet.Format(row, "Bold=" & Convert.ToString(value))
            End Set
        End Property

        Public WriteOnly Property HorizontalAlignment As Object
            Set(value As Object)
                sheet.Format(row, "HorizontalAlignment=" & Convert.ToString(value))
            End Set
        End Property

        ' Column widths don't show in the printed text, so fitting them changes nothing.
        Public Function AutoFit() As Object
            Return True
        End Function
    End Class
End Namespace
