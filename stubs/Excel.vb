' Stand-in for Excel's automation objects (CreateObject("Excel.Application")) that
' countrytemperature and exceltable drive. It reads and writes real .xls workbooks through NPOI.

Namespace Excel

    Public Enum XlDirection
        xlDown = -4121
        xlToRight = -4161
    End Enum

    <ProgId("Excel.Application")>
    Public Class Application
        Friend ReadOnly books As New List(Of Workbook)
        Friend current As Workbook

        ''' <summary>
        ''' DisplayAlerts is never read: this stub never prompts, so overwriting a file, deleting a
        ''' sheet or quitting with unsaved books goes ahead silently, as Excel does only when it is
        ''' False.
        ''' </summary>
        Public Property DisplayAlerts As Boolean = True
        Public Property ActiveCell As Range

        Public ReadOnly Property Workbooks As Workbooks
            Get
                Return New Workbooks(Me)
            End Get
        End Property

        Public ReadOnly Property ActiveWorkbook As Workbook
            Get
                Return current
            End Get
        End Property

        Public ReadOnly Property ActiveSheet As Worksheet
            Get
                Return current.ActiveSheet
            End Get
        End Property

        Public Sub Quit()
            books.Clear()
            current = Nothing
        End Sub
    End Class

    Public Class Workbooks
        Private ReadOnly app As Application

        Friend Sub New(ByVal owner As Application)
            app = owner
        End Sub

        ''' <summary>A new workbook with one sheet.</summary>
        Public Function Add() As Workbook
            Dim book As New HSSFWorkbook
            book.CreateSheet("Sheet1")
            Return Track(New Workbook(app, book, ""))
        End Function

        Public Function Open(ByVal Filename As String, Optional ByVal UpdateLinks As Object = Nothing, Optional ByVal [ReadOnly] As Object = Nothing) As Workbook
            Using file As New FileStream(Filename.Replace("\", "/"), FileMode.Open, FileAccess.Read)
                Dim book As Workbook = Track(New Workbook(app, New HSSFWorkbook(file), Filename))
                book.openedreadonly = [ReadOnly] IsNot Nothing AndAlso CBool([ReadOnly])
                Return book
            End Using
        End Function

        ''' <summary>An open workbook by its file name without the folder.</summary>
        Default Public ReadOnly Property Item(ByVal name As Object) As Workbook
            Get
                ' Any argument is matched as a file name, so an index such as 1 is looked up as
                ' the text "1" and fails, whereas Excel's Workbooks(1) gives the first open
                ' workbook.
                For Each book As Workbook In app.books
                    If String.Equals(Path.GetFileName(book.FullName.Replace("\", "/")), CStr(name), StringComparison.OrdinalIgnoreCase) Then Return book
                Next
                Throw New COMException("No workbook " & CStr(name))
            End Get
        End Property

        Private Function Track(ByVal book As Workbook) As Workbook
            app.books.Add(book)
            app.current = book
            Return book
        End Function
    End Class

    Public Class Workbook
        Friend ReadOnly app As Application
        Friend ReadOnly book As HSSFWorkbook
        Friend FullName As String
        Friend active As ISheet
        Friend openedreadonly As Boolean
        Private ReadOnly fills As New Dictionary(Of Short, ICellStyle)

        Friend Sub New(ByVal owner As Application, ByVal workbook As HSSFWorkbook, ByVal filename As String)
            app = owner
            book = workbook
            FullName = filename
            active = book.GetSheetAt(book.ActiveSheetIndex)
        End Sub

        Public ReadOnly Property Worksheets As Sheets
            Get
                Return New Sheets(Me)
            End Get
        End Property

        Public ReadOnly Property ActiveSheet As Worksheet
            Get
                Return New Worksheet(Me, active)
            End Get
        End Property

        ''' <summary>
        ''' Always written in the .xls binary format through HSSF, whatever the extension; Excel
        ''' picks the format from its defaults or the FileFormat argument.
        ''' </summary>
        Public Sub SaveAs(ByVal Filename As Object)
            FullName = CStr(Filename)
            book.SetActiveSheet(book.GetSheetIndex(active))
            book.SetSelectedTab(book.GetSheetIndex(active))
            Using file As New FileStream(FullName.Replace("\", "/"), FileMode.Create, FileAccess.Write)
                book.Write(file)
            End Using
        End Sub

        Public Sub Close(Optional ByVal SaveChanges As Object = Nothing, Optional ByVal Filename As Object = Nothing)
            ' A workbook opened read-only is never written.
            If SaveChanges IsNot Nothing AndAlso CBool(SaveChanges) AndAlso Not openedreadonly Then
                SaveAs(If(Filename Is Nothing, FullName, Filename))
            End If
            app.books.Remove(Me)
            If app.current Is Me Then app.current = If(app.books.Count > 0, app.books(app.books.Count - 1), Nothing)
        End Sub

        ''' <summary>One cell style per fill colour, as a workbook holds only a few thousand styles.</summary>
        Friend Function FillStyle(ByVal colorIndex As Short) As ICellStyle
            If Not fills.ContainsKey(colorIndex) Then
                Dim style As ICellStyle = book.CreateCellStyle()
                ' Excel's ColorIndex n is entry n + 7 of the file's palette.
                style.FillForegroundColor = CShort(colorIndex + 7)
                style.FillPattern = FillPattern.SolidForeground
                fills(colorIndex) = style
            End If
            Return fills(colorIndex)
        End Function
    End Class

    Public Class Sheets
        Implements IEnumerable

        Private ReadOnly owner As Workbook

        Friend Sub New(ByVal book As Workbook)
            owner = book
        End Sub

        ''' <summary>A sheet by name, or by its 1-based position.</summary>
        Default Public ReadOnly Property Item(ByVal index As Object) As Worksheet
            Get
                Dim sheet As ISheet
                If TypeOf index Is String Then
                    sheet = owner.book.GetSheet(CStr(index))
                Else
                    sheet = owner.book.GetSheetAt(CInt(index) - 1)
                End If
                If sheet Is Nothing Then Throw New COMException("No sheet " & CStr(index))
                Return New Worksheet(owner, sheet)
            End Get
        End Property

        ''' <summary>A new sheet after After (or before Before), made the active one.</summary>
        Public Function Add(Optional ByVal Before As Object = Nothing, Optional ByVal After As Object = Nothing) As Worksheet
            Dim n As Integer = owner.book.NumberOfSheets + 1
            While owner.book.GetSheet("Sheet" & n) IsNot Nothing
                n += 1
            End While
            Dim sheet As ISheet = owner.book.CreateSheet("Sheet" & n)
            Dim position As Integer = owner.book.GetSheetIndex(owner.active)
            If After IsNot Nothing Then
                position = owner.book.GetSheetIndex(CType(After, Worksheet).sheet) + 1
            ElseIf Before IsNot Nothing Then
                position = owner.book.GetSheetIndex(CType(Before, Worksheet).sheet)
            End If
            owner.book.SetSheetOrder(sheet.SheetName, position)
            owner.active = sheet
            owner.app.current = owner
            Return New Worksheet(owner, sheet)
        End Function

        ''' <summary>Walks a copy, so a sheet can be deleted on the way.</summary>
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Dim list As New List(Of Worksheet)
            For i As Integer = 0 To owner.book.NumberOfSheets - 1
                list.Add(New Worksheet(owner, owner.book.GetSheetAt(i)))
            Next
            Return list.GetEnumerator()
        End Function
    End Class

    Public Interface _Worksheet
        Sub Activate()
    End Interface

    Public Class Worksheet
        Implements _Worksheet

        Friend ReadOnly owner As Workbook
        Friend ReadOnly sheet As ISheet

        Friend Sub New(ByVal book As Workbook, ByVal xlsSheet As ISheet)
            owner = book
            sheet = xlsSheet
        End Sub

        Public Property Name As String
            Get
                Return sheet.SheetName
            End Get
            Set(ByVal value As String)
                owner.book.SetSheetName(owner.book.GetSheetIndex(sheet), value)
            End Set
        End Property

        ''' <summary>Every cell of the sheet, counted from A1.</summary>
        Public ReadOnly Property Cells As Range
            Get
                Return New Range(Me, 1, 1, 65536, 256)
            End Get
        End Property

        ''' <summary>A range by its A1 address, such as "B4" or "A2:C9".</summary>
        Public Function Range(ByVal address As Object) As Range
            Dim parts() As String = CStr(address).Trim().Split(":"c)
            Dim first As NPOI.SS.Util.CellReference = New NPOI.SS.Util.CellReference(parts(0).Trim().ToUpperInvariant())
            Dim last As NPOI.SS.Util.CellReference = New NPOI.SS.Util.CellReference(parts(parts.Length - 1).Trim().ToUpperInvariant())
            Return New Range(Me, first.Row + 1, first.Col + 1, last.Row + 1, last.Col + 1)
        End Function

        Public Sub Delete()
            Dim index As Integer = owner.book.GetSheetIndex(sheet)
            owner.book.RemoveSheetAt(index)
            If owner.active Is sheet Then owner.active = owner.book.GetSheetAt(Math.Max(0, index - 1))
        End Sub

        Public Sub Activate() Implements _Worksheet.Activate
            owner.active = sheet
        End Sub

        ''' <summary>Places the image held by the Clipboard stand-in with its top-left at Destination.</summary>
        Public Sub Paste(Optional ByVal Destination As Object = Nothing)
            Dim picture As Image = Global.Clipboard.GetImage()
            If picture Is Nothing Then Return
            Dim at As Range = If(Destination, owner.app.ActiveCell)
            Dim bytes() As Byte
            Using buffer As New MemoryStream
                picture.Save(buffer, Imaging.ImageFormat.Png)
                bytes = buffer.ToArray()
            End Using
            Dim index As Integer = owner.book.AddPicture(bytes, PictureType.PNG)
            Dim drawing As IDrawing = If(sheet.DrawingPatriarch, sheet.CreateDrawingPatriarch())
            ' Default cells are 64 by 20 pixels.
            Dim anchor As New HSSFClientAnchor(0, 0, 0, 0, at.Column - 1, at.Row - 1, at.Column - 1 + CInt(Math.Ceiling(picture.Width / 64.0)), at.Row - 1 + CInt(Math.Ceiling(picture.Height / 20.0)))
            ' The picture is stretched over whole default-sized cells, its pixel size rounded up,
            ' whatever the real column widths; Excel pastes it at its own size.
            drawing.CreatePicture(anchor, index)
        End Sub
    End Class

    Public Class Range
        Private ReadOnly owner As Worksheet
        Private ReadOnly row1, col1, row2, col2 As Integer

        Friend Sub New(ByVal sheet As Worksheet, ByVal firstRow As Integer, ByVal firstColumn As Integer, ByVal lastRow As Integer, ByVal lastColumn As Integer)
            owner = sheet
            row1 = firstRow
            col1 = firstColumn
            row2 = lastRow
            col2 = lastColumn
        End Sub

        ''' <summary>One cell, counted from the range's top-left cell (1, 1).</summary>
        Default Public ReadOnly Property Item(ByVal rowIndex As Object, ByVal columnIndex As Object) As Range
            Get
                Dim r As Integer = row1 + CInt(rowIndex) - 1
                Dim c As Integer = col1 + CInt(columnIndex) - 1
                Return New Range(owner, r, c, r, c)
            End Get
        End Property

        Public ReadOnly Property Row As Integer
            Get
                Return row1
            End Get
        End Property

        Public ReadOnly Property Column As Integer
            Get
                Return col1
            End Get
        End Property

        Public ReadOnly Property Interior As Interior
            Get
                Return New Interior(Me)
            End Get
        End Property

        ''' <summary>One cell's value; a 1-based Object(,) for several cells. Set: an array fills the
        ''' cells it covers, a single value fills every cell.</summary>
        Public Property Value As Object
            Get
                ' Numbers come back as Double even when date-formatted, where Excel's Value gives
                ' a Date; empty text and error cells give Nothing, where Excel gives "" and an
                ' error value.
                If row1 = row2 AndAlso col1 = col2 Then Return CellValue(row1, col1)
                Dim values As Array = Array.CreateInstance(GetType(Object), New Integer() {row2 - row1 + 1, col2 - col1 + 1}, New Integer() {1, 1})
                For r As Integer = row1 To row2
                    For c As Integer = col1 To col2
                        values.SetValue(CellValue(r, c), r - row1 + 1, c - col1 + 1)
                    Next
                Next
                Return values
            End Get
            Set(ByVal newValue As Object)
                Dim values As Array = TryCast(newValue, Array)
                If values IsNot Nothing AndAlso values.Rank = 2 Then
                    ' Cells past a smaller array keep their old values, where Excel writes #N/A
                    ' into them; a one-dimensional array is not spread along a row as in Excel but
                    ' goes to the single-value branch.
                    Dim lastRow As Integer = Math.Min(row2, row1 + values.GetLength(0) - 1)
                    Dim lastColumn As Integer = Math.Min(col2, col1 + values.GetLength(1) - 1)
                    For r As Integer = row1 To lastRow
                        For c As Integer = col1 To lastColumn
                            SetCell(r, c, values.GetValue(values.GetLowerBound(0) + r - row1, values.GetLowerBound(1) + c - col1))
                        Next
                    Next
                Else
                    For r As Integer = row1 To row2
                        For c As Integer = col1 To col2
                            SetCell(r, c, newValue)
                        Next
                    Next
                End If
            End Set
        End Property

        ''' <summary>Excel's rule: the last filled cell before a blank, or the next filled cell past
        ''' blanks, or the sheet's edge.</summary>
        Public Function [End](ByVal Direction As XlDirection) As Range
            Dim dr As Integer = 0, dc As Integer = 0
            Select Case Direction
                Case XlDirection.xlDown : dr = 1
                Case XlDirection.xlToRight : dc = 1
            End Select
            Dim r As Integer = row1, c As Integer = col1
            Dim inside = Function(rr As Integer, cc As Integer) rr >= 1 AndAlso rr <= 65536 AndAlso cc >= 1 AndAlso cc <= 256
            If inside(r + dr, c + dc) AndAlso Filled(r, c) AndAlso Filled(r + dr, c + dc) Then
                While inside(r + dr, c + dc) AndAlso Filled(r + dr, c + dc)
                    r += dr
                    c += dc
                End While
            Else
                Do While inside(r + dr, c + dc)
                    r += dr
                    c += dc
                    If Filled(r, c) Then Exit Do
                Loop
            End If
            Return New Range(owner, r, c, r, c)
        End Function

        Public Sub [Select]()
            owner.owner.app.ActiveCell = Me
        End Sub

        Friend Function GetCell(ByVal r As Integer, ByVal c As Integer) As ICell
            Dim xlsRow As IRow = If(owner.sheet.GetRow(r - 1), owner.sheet.CreateRow(r - 1))
            Return If(xlsRow.GetCell(c - 1), xlsRow.CreateCell(c - 1))
        End Function

        Friend Sub FillAll(ByVal colorIndex As Short)
            For r As Integer = row1 To row2
                For c As Integer = col1 To col2
                    ' The shared style replaces the cell's whole style, so its font, borders and
                    ' number format are lost; Excel's Interior changes only the fill.
                    GetCell(r, c).CellStyle = owner.owner.FillStyle(colorIndex)
                Next
            Next
        End Sub

        Private Function Filled(ByVal r As Integer, ByVal c As Integer) As Boolean
            Return CellValue(r, c) IsNot Nothing
        End Function

        Private Function CellValue(ByVal r As Integer, ByVal c As Integer) As Object
            Dim xlsRow As IRow = owner.sheet.GetRow(r - 1)
            If xlsRow Is Nothing Then Return Nothing
            Dim cell As ICell = xlsRow.GetCell(c - 1)
            If cell Is Nothing Then Return Nothing
            Dim kind As CellType = cell.CellType
            If kind = CellType.Formula Then kind = cell.CachedFormulaResultType
            Select Case kind
                Case CellType.Numeric
                    Return cell.NumericCellValue
                Case CellType.String
                    If cell.StringCellValue = "" Then Return Nothing
                    Return cell.StringCellValue
                Case CellType.Boolean
                    Return cell.BooleanCellValue
                Case Else
                    Return Nothing
            End Select
        End Function

        Private Sub SetCell(ByVal r As Integer, ByVal c As Integer, ByVal newValue As Object)
            Dim cell As ICell = GetCell(r, c)
            If newValue Is Nothing Then
                cell.SetCellType(CellType.Blank)
            ElseIf TypeOf newValue Is String Then
                cell.SetCellValue(CStr(newValue))
            ElseIf TypeOf newValue Is Boolean Then
                cell.SetCellValue(CBool(newValue))
            ElseIf IsNumeric(newValue) Then
                cell.SetCellValue(CDbl(newValue))
            Else
                cell.SetCellValue(newValue.ToString())
            End If
        End Sub
    End Class

    Public Class Interior
        Private ReadOnly cells As Range
        Private index As Object

        Friend Sub New(ByVal owner As Range)
            cells = owner
        End Sub

        ''' <summary>The cells' solid fill, by Excel's colour index.</summary>
        Public Property ColorIndex As Object
            Get
                ' Each Range.Interior call makes a new Interior, so reading ColorIndex gives
                ' Nothing unless it was set on this same object; Excel reads the cells' actual
                ' fill.
                Return index
            End Get
            Set(ByVal value As Object)
                index = value
                cells.FillAll(CShort(value))
            End Set
        End Property
    End Class

End Namespace
