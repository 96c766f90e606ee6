' A stand-in for Office's Excel interop (Microsoft.Office.Interop.Excel), which can't be had here.
' It has only the members ALNENOR calls (ExportToExcel, TimetableForm.ExcelExport.vb), and it writes a real
' .xlsx workbook through ClosedXML. Enum members keep Excel's values; margins are in points, as in
' Excel.
Option Strict On

Imports ClosedXML.Excel

Namespace Global.Microsoft.Office.Interop.Excel

    Public Enum Constants
        xlCenter = -4108
        xlLeft = -4131
        xlRight = -4152
    End Enum

    Public Enum XlPageOrientation
        xlLandscape = 2
    End Enum

    Public Enum XlLineStyle
        xlContinuous = 1
    End Enum

    Public Enum XlBorderWeight
        xlThin = 2
        xlMedium = -4138
    End Enum

    Public Enum XlColorIndex
        xlColorIndexAutomatic = -4105
    End Enum

    Public Class Application
        Private ReadOnly _workbooks As New Workbooks()

        Public ReadOnly Property Workbooks As Workbooks
            Get
                Return _workbooks
            End Get
        End Property

        ' Closes every workbook still open, without saving.
        Public Sub Quit()
            For Each book As Workbook In _workbooks.Open.ToArray()
                book.Close()
            Next
        End Sub
    End Class

    Public Class Workbooks
        Friend ReadOnly Open As New List(Of Workbook)

        ' A new workbook starts with one blank sheet, as Excel's default workbook does.
        Public Function Add(Optional Template As Object = Nothing) As Workbook
            ' The Template argument is ignored in this stub. In Excel, it makes the new workbook
            ' from the file it names or with one sheet of the type it gives.
            Dim book As New Workbook(Me, New XLWorkbook())
            book.Book.Worksheets.Add("Sheet1")
            Open.Add(book)
            Return book
        End Function
    End Class

    Public Class Workbook
        Private ReadOnly _owner As Workbooks
        Friend ReadOnly Book As XLWorkbook

        Friend Sub New(owner As Workbooks, book As XLWorkbook)
            _owner = owner
            Me.Book = book
        End Sub

        Public ReadOnly Property Worksheets As Sheets
            Get
                Return New Sheets(Book)
            End Get
        End Property

        Public ReadOnly Property Sheets As Sheets
            Get
                Return New Sheets(Book)
            End Get
        End Property

        ' Closes without saving; SaveAs has already written the file.
        Public Sub Close(Optional SaveChanges As Object = Nothing, Optional Filename As Object = Nothing, Optional RouteWorkbook As Object = Nothing)
            ' SaveChanges, Filename and RouteWorkbook are ignored here, while in Excel SaveChanges
            ' True saves the workbook before it closes.
            If _owner.Open.Remove(Me) Then Book.Dispose()
        End Sub
    End Class

    Public Class Sheets
        Private ReadOnly _book As XLWorkbook

        Friend Sub New(book As XLWorkbook)
            _book = book
        End Sub

        ' A sheet by its 1-based position or by its name.
        Default Public ReadOnly Property Item(Index As Object) As Object
            Get
                If TypeOf Index Is String Then Return New Worksheet(_book.Worksheet(CStr(Index)))
                Return New Worksheet(_book.Worksheet(CInt(Index)))
            End Get
        End Property

        ' Adds one blank sheet named like Excel's ("Sheet2", "Sheet3", ...), before the sheet given
        ' as Before, or else before sheet 1 (the active sheet, since nothing here activates
        ' another).
        Public Function Add(Optional Before As Object = Nothing, Optional After As Object = Nothing, Optional Count As Object = Nothing, Optional Type As Object = Nothing) As Object
            ' After, Count and Type are ignored in this stub, which always adds one worksheet.
            ' Excel places the sheet after After and adds Count sheets.
            Dim position As Integer = 1
            If TypeOf Before Is Worksheet Then position = DirectCast(Before, Worksheet).Sheet.Position
            Dim n As Integer = _book.Worksheets.Count + 1
            While _book.Worksheets.Contains("Sheet" & n)
                n += 1
            End While
            Return New Worksheet(_book.Worksheets.Add("Sheet" & n, position))
        End Function
    End Class

    Public Class Worksheet
        Friend ReadOnly Sheet As IXLWorksheet

        Friend Sub New(sheet As IXLWorksheet)
            Me.Sheet = sheet
        End Sub

        ' ClosedXML, like Excel, refuses a name another sheet already has.
        Public Property Name As String
            Get
                Return Sheet.Name
            End Get
            Set(value As String)
                Sheet.Name = value
            End Set
        End Property

        Public ReadOnly Property PageSetup As PageSetup
            Get
                Return New PageSetup(Sheet.PageSetup)
            End Get
        End Property

        ' All cells of the sheet; Cells(r, c) counts from A1.
        Public ReadOnly Property Cells As Range
            Get
                Return New Range(Sheet, 1, 1, XLHelper.MaxRowNumber, XLHelper.MaxColumnNumber)
            End Get
        End Property

        ' Range("b2") or Range("b2", "g2"): the rectangle spanning both corners.
        Public ReadOnly Property Range(Cell1 As Object, Optional Cell2 As Object = Nothing) As Range
            Get
                Dim a As IXLRangeAddress = Sheet.Range(CStr(Cell1)).RangeAddress
                Dim r1 As Integer = a.FirstAddress.RowNumber, c1 As Integer = a.FirstAddress.ColumnNumber
                Dim r2 As Integer = a.LastAddress.RowNumber, c2 As Integer = a.LastAddress.ColumnNumber
                If Cell2 IsNot Nothing Then
                    Dim b As IXLRangeAddress = Sheet.Range(CStr(Cell2)).RangeAddress
                    r1 = Math.Min(r1, b.FirstAddress.RowNumber) : c1 = Math.Min(c1, b.FirstAddress.ColumnNumber)
                    r2 = Math.Max(r2, b.LastAddress.RowNumber) : c2 = Math.Max(c2, b.LastAddress.ColumnNumber)
                End If
                Return New Range(Sheet, r1, c1, r2, c2)
            End Get
        End Property

        ' The rectangle of cells that hold a value or a format (merged areas included); A1 on an
        ' empty sheet. Column widths and row heights do not count, as in Excel.
        Public ReadOnly Property UsedRange As Range
            Get
                Dim used As IXLRange = Sheet.RangeUsed(XLCellsUsedOptions.All)
                If used Is Nothing Then Return New Range(Sheet, 1, 1, 1, 1)
                Return New Range(Sheet, used.RangeAddress.FirstAddress.RowNumber, used.RangeAddress.FirstAddress.ColumnNumber,
                                 used.RangeAddress.LastAddress.RowNumber, used.RangeAddress.LastAddress.ColumnNumber)
            End Get
        End Property

        ' Saves the whole workbook as .xlsx, as Excel's Worksheet.SaveAs does.
        Public Sub SaveAs(Filename As String)
            Sheet.Workbook.SaveAs(Filename)
        End Sub
    End Class

    Public Class PageSetup
        Private ReadOnly _setup As IXLPageSetup

        Friend Sub New(setup As IXLPageSetup)
            _setup = setup
        End Sub

        Public Property Orientation As XlPageOrientation
            Get
                Return If(_setup.PageOrientation = Global.ClosedXML.Excel.XLPageOrientation.Landscape, XlPageOrientation.xlLandscape, CType(1, XlPageOrientation))
            End Get
            Set(value As XlPageOrientation)
                _setup.PageOrientation = If(value = XlPageOrientation.xlLandscape, Global.ClosedXML.Excel.XLPageOrientation.Landscape, Global.ClosedXML.Excel.XLPageOrientation.Portrait)
            End Set
        End Property

        ' Margins are in points here and in inches in ClosedXML.
        Public Property TopMargin As Double
            Get
                Return _setup.Margins.Top * 72
            End Get
            Set(value As Double)
                _setup.Margins.Top = value / 72
            End Set
        End Property

        Public Property BottomMargin As Double
            Get
                Return _setup.Margins.Bottom * 72
            End Get
            Set(value As Double)
                _setup.Margins.Bottom = value / 72
            End Set
        End Property

        Public Property LeftMargin As Double
            Get
                Return _setup.Margins.Left * 72
            End Get
            Set(value As Double)
                _setup.Margins.Left = value / 72
            End Set
        End Property

        Public Property RightMargin As Double
            Get
                Return _setup.Margins.Right * 72
            End Get
            Set(value As Double)
                _setup.Margins.Right = value / 72
            End Set
        End Property

        ' False means fit to pages (one page wide and tall, Excel's defaults); a number is a
        ' percentage scale.
        Public Property Zoom As Object
            Get
                If _setup.PagesWide > 0 OrElse _setup.PagesTall > 0 Then Return False
                Return _setup.Scale
            End Get
            Set(value As Object)
                If TypeOf value Is Boolean AndAlso Not CBool(value) Then
                    _setup.FitToPages(1, 1)
                Else
                    _setup.Scale = CInt(value)
                End If
            End Set
        End Property
    End Class

    Public Class Range
        Private ReadOnly _sheet As IXLWorksheet
        Private ReadOnly _r1, _c1, _r2, _c2 As Integer

        Friend Sub New(sheet As IXLWorksheet, r1 As Integer, c1 As Integer, r2 As Integer, c2 As Integer)
            _sheet = sheet
            _r1 = r1 : _c1 = c1 : _r2 = r2 : _c2 = c2
        End Sub

        Friend ReadOnly Property XL As IXLRange
            Get
                Return _sheet.Range(_r1, _c1, _r2, _c2)
            End Get
        End Property

        Friend ReadOnly Property FirstCell As IXLCell
            Get
                Return _sheet.Cell(_r1, _c1)
            End Get
        End Property

        ' Cells(r, c) counts from the range's top-left cell, which is (1, 1); 0 is the row or
        ' column before it. Reading gives that cell as a Range; assigning writes its value.
        Default Public Property Item(RowIndex As Object, ColumnIndex As Object) As Object
            Get
                Dim r As Integer = _r1 + CInt(RowIndex) - 1, c As Integer = _c1 + CInt(ColumnIndex) - 1
                Return New Range(_sheet, r, c, r, c)
            End Get
            Set(value As Object)
                _sheet.Cell(_r1 + CInt(RowIndex) - 1, _c1 + CInt(ColumnIndex) - 1).Value = XLCellValue.FromObject(value)
            End Set
        End Property

        Public ReadOnly Property Cells As Range
            Get
                Return Me
            End Get
        End Property

        Public ReadOnly Property Rows As Range
            Get
                ' In Excel, Rows is the range seen as a collection of whole rows, so indexing it
                ' picks a row. Here it is the range itself, so indexing it still picks single
                ' cells.
                Return Me
            End Get
        End Property

        Public ReadOnly Property Worksheet As Worksheet
            Get
                Return New Worksheet(_sheet)
            End Get
        End Property

        Public ReadOnly Property Font As Font
            Get
                Return New Font(Me)
            End Get
        End Property

        Public ReadOnly Property Interior As Interior
            Get
                Return New Interior(Me)
            End Get
        End Property

        Public ReadOnly Property Borders As Borders
            Get
                Return New Borders(Me)
            End Get
        End Property

        Public Property HorizontalAlignment As Object
            Get
                Select Case FirstCell.Style.Alignment.Horizontal
                    Case XLAlignmentHorizontalValues.Center : Return Constants.xlCenter
                    Case XLAlignmentHorizontalValues.Left : Return Constants.xlLeft
                    Case XLAlignmentHorizontalValues.Right : Return Constants.xlRight
                End Select
                ' Reads look only at the first cell here. Excel gives Null when the cells differ,
                ' and gives xlGeneral rather than Nothing for general alignment.
                Return Nothing
            End Get
            Set(value As Object)
                Select Case CType(CInt(value), Constants)
                    Case Constants.xlCenter : XL.Style.Alignment.Horizontal = XLAlignmentHorizontalValues.Center
                    Case Constants.xlLeft : XL.Style.Alignment.Horizontal = XLAlignmentHorizontalValues.Left
                    Case Constants.xlRight : XL.Style.Alignment.Horizontal = XLAlignmentHorizontalValues.Right
                    ' Excel also takes general, justify, fill and other alignments, which throw in
                    ' this stub.
                    Case Else : Throw New NotSupportedException("HorizontalAlignment " & CStr(value))
                End Select
            End Set
        End Property

        Public Property VerticalAlignment As Object
            Get
                If FirstCell.Style.Alignment.Vertical = XLAlignmentVerticalValues.Center Then Return Constants.xlCenter
                Return Nothing
            End Get
            Set(value As Object)
                ' Only xlCenter is accepted here, while Excel also takes top, bottom, justify and
                ' distributed. Excel's default bottom alignment also reads as Nothing in this
                ' stub, not as xlBottom.
                If CType(CInt(value), Constants) <> Constants.xlCenter Then Throw New NotSupportedException("VerticalAlignment " & CStr(value))
                XL.Style.Alignment.Vertical = XLAlignmentVerticalValues.Center
            End Set
        End Property

        ' Degrees, as in Excel: 90 reads upwards, negative values downwards.
        Public Property Orientation As Object
            Get
                Dim rotation As Integer = FirstCell.Style.Alignment.TextRotation
                Return If(rotation > 90, 90 - rotation, rotation)
            End Get
            Set(value As Object)
                ' This stub takes every value as degrees, while Excel also accepts its
                ' xlHorizontal, xlUpward, xlDownward and xlVertical constants here.
                Dim degrees As Integer = CInt(value)
                XL.Style.Alignment.TextRotation = If(degrees >= 0, degrees, 90 - degrees)
            End Set
        End Property

        Public Property WrapText As Object
            Get
                Return FirstCell.Style.Alignment.WrapText
            End Get
            Set(value As Object)
                XL.Style.Alignment.WrapText = CBool(value)
            End Set
        End Property

        ' The width of every column of the range, in characters as in Excel.
        Public Property ColumnWidth As Object
            Get
                Return _sheet.Column(_c1).Width
            End Get
            Set(value As Object)
                _sheet.Columns(_c1, _c2).Width = CDbl(value)
            End Set
        End Property

        ' The height of every row of the range, in points.
        Public Property RowHeight As Object
            Get
                Return _sheet.Row(_r1).Height
            End Get
            Set(value As Object)
                _sheet.Rows(_r1, _r2).Height = CDbl(value)
            End Set
        End Property

        ' Merging a single cell changes nothing, as in Excel.
        Public Sub Merge(Optional Across As Object = Nothing)
            ' Across is ignored in this stub, while in Excel Across True merges each row of the
            ' range separately.
            If _r1 = _r2 AndAlso _c1 = _c2 Then Return
            XL.Merge()
        End Sub

        ' A border around the outside edges of the range only. The automatic colour is ClosedXML's
        ' default (black).
        Public Function BorderAround(Optional LineStyle As Object = Nothing, Optional Weight As XlBorderWeight = XlBorderWeight.xlThin, Optional ColorIndex As XlColorIndex = XlColorIndex.xlColorIndexAutomatic, Optional Color As Object = Nothing) As Object
            XL.Style.Border.OutsideBorder = Borders.ToClosedXml(LineStyle, Weight)
            ' A ColorIndex other than automatic throws here, while Excel colours the border from
            ' the workbook's palette.
            If ColorIndex <> XlColorIndex.xlColorIndexAutomatic Then Throw New NotSupportedException("ColorIndex " & CStr(ColorIndex))
            If Color IsNot Nothing AndAlso CInt(Color) <> XlColorIndex.xlColorIndexAutomatic Then
                XL.Style.Border.OutsideBorderColor = XLColor.FromColor(System.Drawing.ColorTranslator.FromOle(CInt(Color)))
            End If
            Return True
        End Function
    End Class

    Public Class Font
        Private ReadOnly _range As Range

        Friend Sub New(range As Range)
            _range = range
        End Sub

        Public Property Size As Object
            Get
                Return _range.FirstCell.Style.Font.FontSize
            End Get
            Set(value As Object)
                _range.XL.Style.Font.FontSize = CDbl(value)
            End Set
        End Property

        Public Property Bold As Object
            Get
                Return _range.FirstCell.Style.Font.Bold
            End Get
            Set(value As Object)
                _range.XL.Style.Font.Bold = CBool(value)
            End Set
        End Property

        ' An OLE colour (0x00BBGGRR), as ColorTranslator.ToOle gives.
        Public Property Color As Object
            Get
                Return System.Drawing.ColorTranslator.ToOle(_range.FirstCell.Style.Font.FontColor.Color)
            End Get
            Set(value As Object)
                _range.XL.Style.Font.FontColor = XLColor.FromColor(System.Drawing.ColorTranslator.FromOle(CInt(value)))
            End Set
        End Property
    End Class

    Public Class Interior
        Private ReadOnly _range As Range

        Friend Sub New(range As Range)
            _range = range
        End Sub

        ' An OLE colour (0x00BBGGRR); the cells get a solid fill of it.
        Public Property Color As Object
            Get
                Return System.Drawing.ColorTranslator.ToOle(_range.FirstCell.Style.Fill.BackgroundColor.Color)
            End Get
            Set(value As Object)
                _range.XL.Style.Fill.PatternType = XLFillPatternValues.Solid
                _range.XL.Style.Fill.BackgroundColor = XLColor.FromColor(System.Drawing.ColorTranslator.FromOle(CInt(value)))
            End Set
        End Property
    End Class

    ' All borders of the range, the outside edges and the lines between its cells. Setting
    ' LineStyle or Weight redraws them with both.
    Public Class Borders
        Private ReadOnly _range As Range

        Friend Sub New(range As Range)
            _range = range
        End Sub

        Friend Shared Function ToClosedXml(lineStyle As Object, weight As XlBorderWeight) As XLBorderStyleValues
            If lineStyle IsNot Nothing AndAlso CInt(lineStyle) <> XlLineStyle.xlContinuous Then Throw New NotSupportedException("LineStyle " & CStr(lineStyle))
            Select Case weight
                Case XlBorderWeight.xlThin : Return XLBorderStyleValues.Thin
                Case XlBorderWeight.xlMedium : Return XLBorderStyleValues.Medium
                ' Excel also has hairline and thick weights, which throw in this stub.
                Case Else : Throw New NotSupportedException("Weight " & CStr(weight))
            End Select
        End Function

        Private Shared Function FromClosedXml(style As XLBorderStyleValues) As XlBorderWeight
            Return If(style = XLBorderStyleValues.Medium, XlBorderWeight.xlMedium, XlBorderWeight.xlThin)
        End Function

        Private Sub Draw(style As XLBorderStyleValues)
            _range.XL.Style.Border.OutsideBorder = style
            _range.XL.Style.Border.InsideBorder = style
        End Sub

        ' A continuous line keeps the weight already there (thin for a cell without a border).
        Public Property LineStyle As Object
            Get
                If _range.FirstCell.Style.Border.TopBorder = XLBorderStyleValues.None Then Return Nothing
                Return XlLineStyle.xlContinuous
            End Get
            Set(value As Object)
                ' Excel removes the borders when LineStyle is xlLineStyleNone, but this stub
                ' throws for every line style except xlContinuous, as ToClosedXml does.
                Draw(ToClosedXml(value, FromClosedXml(_range.FirstCell.Style.Border.TopBorder)))
            End Set
        End Property

        Public Property Weight As Object
            Get
                Return FromClosedXml(_range.FirstCell.Style.Border.TopBorder)
            End Get
            Set(value As Object)
                Draw(ToClosedXml(XlLineStyle.xlContinuous, CType(CInt(value), XlBorderWeight)))
            End Set
        End Property
    End Class

End Namespace
