' Stand-in for GemBox.Spreadsheet: a workbook of named sheets of cells, saved as CSV or, through NPOI, as .xls.
Namespace GemBox.Spreadsheet
    Public Enum CsvType
        CommaDelimited
    End Enum

    Public Class ExcelFile
        Public ReadOnly Property Worksheets As New ExcelWorksheetCollection

        ''' <summary>Writes the first sheet, one line a row from column A to the last column used.</summary>
        Public Sub SaveCsv(ByVal fileName As String, ByVal csvType As CsvType)
            Dim grid(,) As String = Worksheets.Items(0).Grid()
            Dim text As New System.Text.StringBuilder
            For row As Integer = 0 To grid.GetUpperBound(0)
                Dim values As New List(Of String)
                For column As Integer = 0 To grid.GetUpperBound(1)
                    Dim value As String = If(grid(row, column), "")
                    If value.IndexOfAny(New Char() {","c, """"c, ControlChars.Cr, ControlChars.Lf}) >= 0 Then
                        value = """" & value.Replace("""", """""") & """"
                    End If
                    values.Add(value)
                Next
                text.Append(String.Join(",", values)).Append(vbCrLf)
            Next
            IO.File.WriteAllText(fileName, text.ToString())
        End Sub

        ''' <summary>Writes every sheet, with its name and cells, to a binary .xls workbook.</summary>
        Public Sub SaveXls(ByVal fileName As String)
            Dim book As New NPOI.HSSF.UserModel.HSSFWorkbook
            For Each sheet As ExcelWorksheet In Worksheets.Items
                Dim xlssheet = book.CreateSheet(sheet.Name)
                For Each cell As KeyValuePair(Of String, ExcelCell) In sheet.CellsByName
                    Dim position() As Integer = ExcelWorksheet.Position(cell.Key)
                    Dim xlsrow = If(xlssheet.GetRow(position(0)), xlssheet.CreateRow(position(0)))
                    xlsrow.CreateCell(position(1)).SetCellValue(Convert.ToString(cell.Value.Value))
                Next
            Next
            Using stream As New IO.FileStream(fileName, IO.FileMode.Create)
                book.Write(stream)
            End Using
        End Sub
    End Class

    Public Class ExcelWorksheetCollection
        Friend ReadOnly Items As New List(Of ExcelWorksheet)

        Public Function Add(ByVal name As String) As ExcelWorksheet
            Dim sheet As New ExcelWorksheet(name)
            Items.Add(sheet)
            Return sheet
        End Function
    End Class

    Public Class ExcelWorksheet
        Public ReadOnly Property Name As String
        Friend ReadOnly CellsByName As New Dictionary(Of String, ExcelCell)

        Friend Sub New(ByVal name As String)
            Me.Name = name
        End Sub

        ''' <summary>The cell at a reference such as "A1".</summary>
        Public ReadOnly Property Cells(ByVal reference As String) As ExcelCell
            Get
                reference = reference.ToUpperInvariant()
                If Not CellsByName.ContainsKey(reference) Then CellsByName(reference) = New ExcelCell
                Return CellsByName(reference)
            End Get
        End Property

        ''' <summary>Zero-based row and column of a reference such as "B12".</summary>
        Friend Shared Function Position(ByVal reference As String) As Integer()
            Dim column As Integer = 0
            Dim i As Integer = 0
            Do While Char.IsLetter(reference(i))
                column = column * 26 + (AscW(reference(i)) - AscW("A"c) + 1)
                i += 1
            Loop
            Return New Integer() {CInt(reference.Substring(i)) - 1, column - 1}
        End Function

        ''' <summary>The cells' text by row and column, from A1 to the last row and column used.</summary>
        Friend Function Grid() As String(,)
            Dim positions = CellsByName.ToDictionary(Function(c) c.Key, Function(c) Position(c.Key))
            Dim rows As Integer = If(positions.Count = 0, 0, positions.Values.Max(Function(p) p(0)) + 1)
            Dim columns As Integer = If(positions.Count = 0, 0, positions.Values.Max(Function(p) p(1)) + 1)
            Dim cells(rows - 1, columns - 1) As String
            For Each cell As KeyValuePair(Of String, ExcelCell) In CellsByName
                cells(positions(cell.Key)(0), positions(cell.Key)(1)) = Convert.ToString(cell.Value.Value)
            Next
            Return cells
        End Function
    End Class

    Public Class ExcelCell
        Public Property Value As Object
    End Class
End Namespace
