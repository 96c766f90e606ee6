' A stand-in for the MSFlexGrid ActiveX control (AxMSFlexGridLib.AxMSFlexGrid and the
' MSFlexGridLib enum), which can't be had here. It has only the members ALNENOR calls and is
' built on a DataGridView. Sizes (ColWidth, RowHeight) are in twips, as in VB6.
Option Strict On

Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Namespace Global.MSFlexGridLib

    Public Enum MergeCellsSettings
        flexMergeNever = 0
        flexMergeFree = 1
        flexMergeRestrictRows = 2
        flexMergeRestrictColumns = 3
        flexMergeRestrictAll = 4
    End Enum

End Namespace

Namespace Global.AxMSFlexGridLib

    Public Class DMSFlexGridEvents_KeyDownEvent
        Public keyCode As Short
        Public shift As Short

        Public Sub New(ByVal keyCode As Short, ByVal shift As Short)
            Me.keyCode = keyCode
            Me.shift = shift
        End Sub
    End Class

    Public Delegate Sub DMSFlexGridEvents_KeyDownEventHandler(ByVal sender As Object, ByVal e As DMSFlexGridEvents_KeyDownEvent)

    ''' <summary>
    ''' The indexed properties. A VB class cannot have both a property TextMatrix and a Sub
    ''' set_TextMatrix, so the properties live here and AxMSFlexGrid adds the set_ Subs; callers
    ''' can use either form. The grid grows when a cell beyond its size is written.
    ''' </summary>
    Public Class FlexGridCore
        Inherits DataGridView

        Protected ReadOnly mergedCols As New HashSet(Of Integer)
        Protected ReadOnly mergedRows As New HashSet(Of Integer)

        Protected Sub Grow(ByVal row As Integer, ByVal col As Integer)
            If col >= ColumnCount Then ColumnCount = col + 1
            If row >= RowCount Then RowCount = row + 1
        End Sub

        Public Property TextMatrix(ByVal row As Integer, ByVal col As Integer) As String
            Get
                ' Reading a cell outside Rows and Cols gives an empty string in this stub, while
                ' MSFlexGrid raises a subscript-out-of-range error.
                If row >= RowCount OrElse col >= ColumnCount Then Return ""
                Dim value As Object = Rows(row).Cells(col).Value
                If value Is Nothing Then Return ""
                Return value.ToString()
            End Get
            Set(ByVal value As String)
                ' Writing outside the grid adds the rows and columns needed here, whereas
                ' MSFlexGrid raises an error and leaves its size as it was.
                Grow(row, col)
                Rows(row).Cells(col).Value = value
            End Set
        End Property

        Public Property ColWidth(ByVal index As Integer) As Integer
            Get
                Return CInt(VB6.PixelsToTwipsX(Columns(index).Width))
            End Get
            Set(ByVal value As Integer)
                Grow(0, index)
                ' A width of 0 hides a column in MSFlexGrid, but in this stub the column always
                ' keeps at least one pixel.
                Columns(index).Width = Math.Max(1, CInt(VB6.TwipsToPixelsX(value)))
            End Set
        End Property

        Public Property RowHeight(ByVal index As Integer) As Integer
            Get
                Return CInt(VB6.PixelsToTwipsY(Rows(index).Height))
            End Get
            Set(ByVal value As Integer)
                Grow(index, 0)
                ' A height of 0 hides a row in MSFlexGrid, but in this stub the row always keeps
                ' at least two pixels.
                Rows(index).Height = Math.Max(2, CInt(VB6.TwipsToPixelsY(value)))
            End Set
        End Property

        Public Property MergeCol(ByVal index As Integer) As Boolean
            Get
                Return mergedCols.Contains(index)
            End Get
            Set(ByVal value As Boolean)
                If value Then mergedCols.Add(index) Else mergedCols.Remove(index)
                Invalidate()
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Row and Col name the current cell, which CellBackColor colours. FixedRows and FixedCols
    ''' are drawn grey. With MergeCells on, equal neighbouring texts in a MergeCol column or a
    ''' MergeRow row are drawn as one cell.
    ''' </summary>
    Public Class AxMSFlexGrid
        Inherits FlexGridCore

        Private flexRow As Integer
        Private flexCol As Integer
        Private selRow As Integer
        Private selCol As Integer
        Private fixedRowCount As Integer = 1
        Private fixedColCount As Integer = 1
        Private mergeSetting As MSFlexGridLib.MergeCellsSettings = MSFlexGridLib.MergeCellsSettings.flexMergeNever
        Private redrawOn As Boolean = True
        Private savedState As AxHost.State

        Public Event KeyDownEvent As DMSFlexGridEvents_KeyDownEventHandler

        Public Sub New()
            AllowUserToAddRows = False
            AllowUserToDeleteRows = False
            AllowUserToResizeRows = False
            RowHeadersVisible = False
            ColumnHeadersVisible = False
            [ReadOnly] = True
            MultiSelect = False
            SelectionMode = DataGridViewSelectionMode.CellSelect
            DefaultCellStyle.WrapMode = DataGridViewTriState.True
            RowTemplate.Height = CInt(VB6.TwipsToPixelsY(240))   ' MSFlexGrid's default row height
            ColumnCount = 2
            RowCount = 2
        End Sub

        Public Shadows Sub set_TextMatrix(ByVal row As Integer, ByVal col As Integer, ByVal value As String)
            TextMatrix(row, col) = value
        End Sub

        Public Shadows Sub set_ColWidth(ByVal index As Integer, ByVal value As Integer)
            ColWidth(index) = value
        End Sub

        Public Shadows Sub set_RowHeight(ByVal index As Integer, ByVal value As Integer)
            RowHeight(index) = value
        End Sub

        Public Shadows Sub set_MergeCol(ByVal index As Integer, ByVal value As Boolean)
            MergeCol(index) = value
        End Sub

        Public Sub set_MergeRow(ByVal index As Integer, ByVal value As Boolean)
            If value Then mergedRows.Add(index) Else mergedRows.Remove(index)
            Invalidate()
        End Sub

        ''' <summary>0-8 go left/centre/right in threes, each top/middle/bottom; 9 is the default.</summary>
        Public Sub set_ColAlignment(ByVal index As Integer, ByVal value As Short)
            Grow(0, index)
            If value >= 0 AndAlso value <= 8 Then
                Columns(index).DefaultCellStyle.Alignment = CType(1 << ((value \ 3) + 4 * (value Mod 3)), DataGridViewContentAlignment)
            Else
                ' In MSFlexGrid, 9 is general alignment, which puts numbers to the right and text
                ' to the left. This stub leaves the column's alignment unset, so numbers are not
                ' moved right.
                Columns(index).DefaultCellStyle.Alignment = DataGridViewContentAlignment.NotSet
            End If
        End Sub

        Public Shadows Property Rows() As Integer
            Get
                Return RowCount
            End Get
            Set(ByVal value As Integer)
                RowCount = value
            End Set
        End Property

        Public Property Cols() As Integer
            Get
                Return ColumnCount
            End Get
            Set(ByVal value As Integer)
                ColumnCount = value
            End Set
        End Property

        Public Property FixedRows() As Integer
            Get
                Return fixedRowCount
            End Get
            Set(ByVal value As Integer)
                fixedRowCount = value
                Invalidate()
            End Set
        End Property

        Public Property FixedCols() As Integer
            Get
                Return fixedColCount
            End Get
            Set(ByVal value As Integer)
                fixedColCount = value
                Invalidate()
            End Set
        End Property

        Public Property Row() As Integer
            Get
                Return flexRow
            End Get
            Set(ByVal value As Integer)
                ' A row past the grid's size grows the grid here, unlike MSFlexGrid, which raises
                ' an invalid-value error. Also, neither Row nor Col moves the DataGridView's own
                ' CurrentCell, so the focus box the user sees stays where it was, while MSFlexGrid
                ' moves it.
                Grow(value, 0)
                flexRow = value
                selRow = value
            End Set
        End Property

        Public Property Col() As Integer
            Get
                Return flexCol
            End Get
            Set(ByVal value As Integer)
                ' As with Row, the grid grows instead of raising an error, and CurrentCell does
                ' not move.
                Grow(0, value)
                flexCol = value
                selCol = value
            End Set
        End Property

        Public Property RowSel() As Integer
            Get
                Return selRow
            End Get
            Set(ByVal value As Integer)
                ' RowSel and ColSel only store a number in this stub and no block of cells is
                ' highlighted, while MSFlexGrid highlights the cells from Row, Col to RowSel,
                ' ColSel.
                selRow = value
            End Set
        End Property

        Public Property ColSel() As Integer
            Get
                Return selCol
            End Get
            Set(ByVal value As Integer)
                selCol = value
            End Set
        End Property

        ''' <summary>The back colour of the current cell (Row, Col).</summary>
        Public Property CellBackColor() As Color
            Get
                Return MyBase.Rows(flexRow).Cells(flexCol).Style.BackColor
            End Get
            Set(ByVal value As Color)
                Grow(flexRow, flexCol)
                MyBase.Rows(flexRow).Cells(flexCol).Style.BackColor = value
            End Set
        End Property

        ''' <summary>Every setting other than flexMergeNever merges freely here.</summary>
        Public Property MergeCells() As MSFlexGridLib.MergeCellsSettings
            Get
                Return mergeSetting
            End Get
            Set(ByVal value As MSFlexGridLib.MergeCellsSettings)
                mergeSetting = value
                Invalidate()
            End Set
        End Property

        ''' <summary>False stops painting until it is set True again.</summary>
        Public Property Redraw() As Boolean
            Get
                Return redrawOn
            End Get
            Set(ByVal value As Boolean)
                redrawOn = value
                If value Then Invalidate()
            End Set
        End Property

        ''' <summary>The ActiveX design-time state; kept but not used.</summary>
        Public Property OcxState() As AxHost.State
            Get
                Return savedState
            End Get
            Set(ByVal value As AxHost.State)
                savedState = value
            End Set
        End Property

        ''' <summary>Empties every cell's text and colour; sizes, fixed counts and merging stay.</summary>
        Public Sub Clear()
            For r As Integer = 0 To RowCount - 1
                Dim cells As DataGridViewCellCollection = MyBase.Rows(r).Cells
                For c As Integer = 0 To ColumnCount - 1
                    cells(c).Value = Nothing
                    cells(c).Style.BackColor = Color.Empty
                Next
            Next
            Invalidate()
        End Sub

        Private Function IsFixed(ByVal row As Integer, ByVal col As Integer) As Boolean
            Return row < fixedRowCount OrElse col < fixedColCount
        End Function

        ''' <summary>True when (row2, col2), the cell below or right of (row1, col1), is drawn as part of it.</summary>
        Private Function Joins(ByVal row1 As Integer, ByVal col1 As Integer, ByVal row2 As Integer, ByVal col2 As Integer) As Boolean
            If mergeSetting = MSFlexGridLib.MergeCellsSettings.flexMergeNever Then Return False
            If row2 >= RowCount OrElse col2 >= ColumnCount Then Return False
            If row1 = row2 AndAlso Not mergedRows.Contains(row1) Then Return False
            If col1 = col2 AndAlso Not mergedCols.Contains(col1) Then Return False
            Dim text As String = TextMatrix(row1, col1)
            Return text <> "" AndAlso text = TextMatrix(row2, col2)
        End Function

        Protected Overrides Sub OnCellPainting(ByVal e As DataGridViewCellPaintingEventArgs)
            MyBase.OnCellPainting(e)
            If e.Handled OrElse e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Return
            Dim r As Integer = e.RowIndex
            Dim c As Integer = e.ColumnIndex
            If IsFixed(r, c) Then
                If MyBase.Rows(r).Cells(c).Style.BackColor.IsEmpty Then e.CellStyle.BackColor = SystemColors.Control
                e.CellStyle.SelectionBackColor = e.CellStyle.BackColor
                e.CellStyle.SelectionForeColor = e.CellStyle.ForeColor
            End If
            If Joins(r, c, r + 1, c) Then e.AdvancedBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
            If Joins(r, c, r, c + 1) Then e.AdvancedBorderStyle.Right = DataGridViewAdvancedCellBorderStyle.None
            e.Paint(e.ClipBounds, DataGridViewPaintParts.All And Not DataGridViewPaintParts.ContentForeground)
            If Not ((r > 0 AndAlso Joins(r - 1, c, r, c)) OrElse (c > 0 AndAlso Joins(r, c - 1, r, c))) Then DrawText(e)
            e.Handled = True
        End Sub

        ''' <summary>Draws the cell's text within the whole cell: DataGridView under Mono leaves out a
        ''' line taller than the cell less its borders, as in rows of MSFlexGrid's default height.</summary>
        Private Shared Sub DrawText(ByVal e As DataGridViewCellPaintingEventArgs)
            Dim align As Integer = CInt(e.CellStyle.Alignment)
            Dim flags As TextFormatFlags = TextFormatFlags.WordBreak Or TextFormatFlags.NoPrefix
            If (align And &H222) <> 0 Then flags = flags Or TextFormatFlags.HorizontalCenter
            If (align And &H444) <> 0 Then flags = flags Or TextFormatFlags.Right
            If align = 0 OrElse (align And &H70) <> 0 Then flags = flags Or TextFormatFlags.VerticalCenter
            If (align And &H700) <> 0 Then flags = flags Or TextFormatFlags.Bottom
            Dim selected As Boolean = (e.State And DataGridViewElementStates.Selected) <> 0
            TextRenderer.DrawText(e.Graphics, CStr(e.FormattedValue), e.CellStyle.Font, e.CellBounds, If(selected, e.CellStyle.SelectionForeColor, e.CellStyle.ForeColor), flags)
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            If redrawOn Then MyBase.OnPaint(e)
        End Sub

        ''' <summary>A mouse click makes the clicked cell the current one.</summary>
        Protected Overrides Sub OnCellMouseDown(ByVal e As DataGridViewCellMouseEventArgs)
            MyBase.OnCellMouseDown(e)
            If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then
                flexRow = e.RowIndex : selRow = e.RowIndex
                flexCol = e.ColumnIndex : selCol = e.ColumnIndex
            End If
        End Sub

        ''' <summary>Raises KeyDownEvent with the VB6 key code and shift state (1 Shift, 2 Ctrl, 4 Alt).
        ''' Enter does not move to the next row; arrow keys move the current cell.</summary>
        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            Dim shift As Short = 0
            If e.Shift Then shift = shift Or 1S
            If e.Control Then shift = shift Or 2S
            If e.Alt Then shift = shift Or 4S
            RaiseEvent KeyDownEvent(Me, New DMSFlexGridEvents_KeyDownEvent(CShort(e.KeyCode), shift))
            If e.KeyCode = Keys.Enter Then
                e.Handled = True
                Return
            End If
            MyBase.OnKeyDown(e)
            Select Case e.KeyCode
                Case Keys.Up, Keys.Down, Keys.Left, Keys.Right, Keys.PageUp, Keys.PageDown, Keys.Home, Keys.End
                    If CurrentCell IsNot Nothing Then
                        flexRow = CurrentCell.RowIndex : selRow = flexRow
                        flexCol = CurrentCell.ColumnIndex : selCol = flexCol
                    End If
            End Select
        End Sub

        Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
            If (keyData And Keys.KeyCode) = Keys.Enter Then
                OnKeyDown(New KeyEventArgs(keyData))
                Return True
            End If
            Return MyBase.ProcessDialogKey(keyData)
        End Function

    End Class

End Namespace
