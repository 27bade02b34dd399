' Stand-in for the C1FlexGridClassic grid control (not the real control), written from the
' program's calls. It keeps a text matrix with per-cell alignment and back colour, paints it with
' one fixed row, fixed columns and vertical merging, scrolls, and reports the cell under the mouse.
Option Strict On
Imports System.Collections.Generic
Imports System.ComponentModel
Imports C1.Win.C1FlexGrid

Namespace C1.Win.C1FlexGrid.Classic

    Public Enum MergeSettings
        flexMergeNever = 0
        flexMergeFixedOnly = 1
        flexMergeRestrictRows = 2
    End Enum

    Public Enum AlignmentSettings
        flexAlignGeneral = 0
        flexAlignCenterCenter = 4
    End Enum

    Public Enum AllowUserResizeSettings
        flexResizeNone = 0
        flexResizeColumns = 1
    End Enum

    Public Enum ExplorerBarSettings
        flexExNone = 0
        flexExSortShowAndMove = 1
    End Enum

    Public Enum OutlineBarSettings
        flexOutlineBarNone = 0
        flexOutlineBarSimple = 1
    End Enum

    Public Class C1FlexGridClassic
        Inherits Control
        Implements ISupportInitialize

        ''' <summary>
        ''' The number of fixed rows is always one here, with no property to change it, unlike
        ''' C1FlexGridClassic, where FixedRows is a settable property.
        ''' </summary>
        Private Const FixedRows As Integer = 1
        Private Const Pad As Integer = 3

        Private Structure Cell
            Public Text As String
            Public Align As AlignmentSettings
            Public Back As Color        ' Color.Empty = not set
        End Structure

        Private ReadOnly cells As New List(Of Cell())
        Private columns As New ColumnCollection(10, 1, 0, 0, 0, 75, "")
        Private ReadOnly mergeCols As New HashSet(Of Integer)
        Private ReadOnly hBar As New HScrollBar()
        Private ReadOnly vBar As New VScrollBar()
        Private needH, needV, inLayout As Boolean
        Private mRow, mCol As Integer
        Private mFixedCols As Integer = 1
        Private mTopRow As Integer = FixedRows
        Private mLeftCol As Integer = 1
        Private mMouseRow, mMouseCol, downRow, downCol As Integer
        Private mMergeCells As MergeSettings
        Private ReadOnly mTree As New GridTree()

        Public Sub New()
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or
                     ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
            DoubleBuffered = True
            BackColor = SystemColors.Window
            ForeColor = SystemColors.WindowText
            hBar.Visible = False
            vBar.Visible = False
            AddHandler hBar.ValueChanged, Sub() If Not inLayout Then LeftCol = hBar.Value
            AddHandler vBar.ValueChanged, Sub() If Not inLayout Then TopRow = vBar.Value
            Controls.Add(hBar)
            Controls.Add(vBar)
            Rows = 50
            mRow = 1 : mCol = 1
            mMouseRow = -1 : mMouseCol = -1 : downRow = -1 : downCol = -1
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            Relayout()
        End Sub

#Region "Stored-only settings"
        ''' <summary>
        ''' These settings are only stored and never read in this stub: no selection is highlighted,
        ''' text never wraps, column borders cannot be dragged, header clicks neither sort nor move
        ''' columns, and no outline tree is drawn. C1FlexGridClassic applies BackColorSel,
        ''' ForeColorSel, WordWrap, AllowUserResizing, ExplorerBar and the outline settings when it
        ''' draws and handles input.
        ''' </summary>
        Public Property AllowBigSelection As Boolean = True
        Public Property AllowSelection As Boolean = True
        Public Property AllowUserResizing As AllowUserResizeSettings
        Public Property BackColorAlternate As Color = SystemColors.Window
        Public Property BackColorSel As Color = SystemColors.Highlight
        Public Property ForeColorSel As Color = SystemColors.HighlightText
        Public Property GridColorFixed As Color = SystemColors.ControlDark
        Public Property ExplorerBar As ExplorerBarSettings
        Public Property NodeClosedPicture As Image
        Public Property NodeOpenPicture As Image
        Public Property OutlineBar As OutlineBarSettings
        Public Property OutlineCol As Integer
        Public Property SheetBorder As Color = SystemColors.WindowText
        Public Property TreeColor As Color = Color.DarkGray
        Public Property WallPaper As Image
        Public Property WordWrap As Boolean

        Public ReadOnly Property Tree As GridTree
            Get
                Return mTree
            End Get
        End Property
#End Region

#Region "Painted colours and merging"
        Public Property BackColorFixed As Color = SystemColors.Control
        Public Property ForeColorFixed As Color = SystemColors.ControlText
        Public Property GridColor As Color = SystemColors.ControlDark
        ''' <summary>Colour of the area right of and below the cells.</summary>
        Public Property BackColorBkg As Color = SystemColors.AppWorkspace

        ''' <summary>Never: no merging. FixedOnly: only fixed cells merge. Otherwise any cell of a merge column.</summary>
        Public Property MergeCells As MergeSettings
            Get
                Return mMergeCells
            End Get
            Set(value As MergeSettings)
                mMergeCells = value : Invalidate()
            End Set
        End Property

        ''' <summary>True lets vertically neighbouring equal texts in this column paint as one cell.</summary>
        Public Sub set_MergeCol(col As Integer, value As Boolean)
            If value Then mergeCols.Add(col) Else mergeCols.Remove(col)
            Invalidate()
        End Sub

#End Region

#Region "Shape and cell contents"
        Public Property Rows As Integer
            Get
                Return cells.Count
            End Get
            Set(value As Integer)
                If value < 0 Then Throw New ArgumentOutOfRangeException(NameOf(Rows))
                Do While cells.Count < value
                    cells.Add(New Cell(Cols - 1) {})
                Loop
                If cells.Count > value Then cells.RemoveRange(value, cells.Count - value)
                mRow = Math.Min(mRow, value - 1)
                Relayout()
            End Set
        End Property

        Public Property Cols As Integer
            Get
                Return columns.Count
            End Get
            Set(value As Integer)
                If value < 0 Then Throw New ArgumentOutOfRangeException(NameOf(Cols))
                columns.Resize(value)
                FitRowsToCols()
            End Set
        End Property

        ''' <summary>The live column list; assigning one adopts its columns, widths and fixed count.</summary>
        Public Property ColumnCollection As ColumnCollection
            Get
                Return columns
            End Get
            Set(value As ColumnCollection)
                If value Is Nothing Then Return
                columns = value
                mFixedCols = Math.Min(value.FixedCount, value.Count)
                FitRowsToCols()
            End Set
        End Property

        Private Sub FitRowsToCols()
            For i As Integer = 0 To cells.Count - 1
                Dim a As Cell() = cells(i)
                Array.Resize(a, Cols)
                cells(i) = a
            Next
            mCol = Math.Min(mCol, Cols - 1)
            mFixedCols = Math.Min(mFixedCols, Cols)
            Relayout()
        End Sub

        Public Property FixedCols As Integer
            Get
                Return mFixedCols
            End Get
            Set(value As Integer)
                mFixedCols = Math.Max(0, Math.Min(value, Cols))
                Relayout()
            End Set
        End Property

        ''' <summary>Column width in pixels; 0 hides the column.</summary>
        Public Sub set_ColWidth(col As Integer, value As Integer)
            columns(col).Width = value
            Relayout()
        End Sub

        Public Function get_ColWidth(col As Integer) As Integer
            Return columns(col).Width
        End Function

        Public Sub set_TextMatrix(row As Integer, col As Integer, value As String)
            cells(row)(col).Text = value
            Invalidate()
        End Sub

        Public Function get_TextMatrix(row As Integer, col As Integer) As String
            Return If(cells(row)(col).Text, "")
        End Function

        ''' <summary>Inserts a row at index (Rows appends); tab-separated fields fill it from column 0.</summary>
        Public Sub AddItem(text As String, index As Integer)
            If index < 0 OrElse index > Rows Then Throw New ArgumentOutOfRangeException(NameOf(index))
            Dim row(Cols - 1) As Cell
            Dim fields As String() = If(text, "").Split(ChrW(9))
            For c As Integer = 0 To Math.Min(fields.Length, Cols) - 1
                row(c).Text = fields(c)
            Next
            cells.Insert(index, row)
            Relayout()
        End Sub

        Public Sub RemoveItem(index As Integer)
            cells.RemoveAt(index)
            mRow = Math.Min(mRow, Rows - 1)
            Relayout()
        End Sub

        Public Sub AutoSizeCols(col1 As Integer, col2 As Integer, extra As Integer)
            Using bmp As New Bitmap(1, 1), g As Graphics = Graphics.FromImage(bmp), sf As StringFormat = CellFormat(False)
                For c As Integer = col1 To col2
                    Dim w As Single = 0
                    For r As Integer = 0 To Rows - 1
                        w = Math.Max(w, g.MeasureString(get_TextMatrix(r, c), Font, PointF.Empty, sf).Width)
                    Next
                    columns(c).Width = CInt(Math.Ceiling(w)) + 2 * Pad + 1 + extra
                Next
            End Using
            Relayout()
        End Sub

        Public Sub AutoSizeCol(col As Integer, extra As Integer)
            AutoSizeCols(col, col, extra)
        End Sub
#End Region

#Region "Current cell"
        ''' <summary>Current row; -1 for none.</summary>
        Public Property Row As Integer
            Get
                Return mRow
            End Get
            Set(value As Integer)
                ' Only code changes the current cell in this stub, because neither clicks nor
                ' arrow keys move it. In C1FlexGridClassic, clicking a cell or pressing an arrow
                ' key makes that cell current.
                If value < -1 OrElse value >= Rows Then Throw New ArgumentOutOfRangeException(NameOf(Row))
                mRow = value
            End Set
        End Property

        ''' <summary>Current column; -1 for none.</summary>
        Public Property Col As Integer
            Get
                Return mCol
            End Get
            Set(value As Integer)
                If value < -1 OrElse value >= Cols Then Throw New ArgumentOutOfRangeException(NameOf(Col))
                mCol = value
            End Set
        End Property

        Private ReadOnly Property HasCurrent As Boolean
            Get
                Return mRow >= 0 AndAlso mCol >= 0
            End Get
        End Property

        ''' <summary>Text of the current cell ("" and ignored when there is none).</summary>
        Public Shadows Property Text As String
            Get
                Return If(HasCurrent, get_TextMatrix(mRow, mCol), "")
            End Get
            Set(value As String)
                If HasCurrent Then set_TextMatrix(mRow, mCol, value)
            End Set
        End Property

        Public Property CellAlignment As AlignmentSettings
            Get
                Return If(HasCurrent, cells(mRow)(mCol).Align, AlignmentSettings.flexAlignGeneral)
            End Get
            Set(value As AlignmentSettings)
                If HasCurrent Then cells(mRow)(mCol).Align = value : Invalidate()
            End Set
        End Property

        ''' <summary>Back colour of the current cell; Color.Empty when never set (painted in the default colour).</summary>
        Public Property CellBackColor As Color
            Get
                Return If(HasCurrent, cells(mRow)(mCol).Back, Color.Empty)
            End Get
            Set(value As Color)
                If HasCurrent Then cells(mRow)(mCol).Back = value : Invalidate()
            End Set
        End Property
#End Region

#Region "Geometry and scrolling"
        Private ReadOnly Property RowHeight As Integer
            Get
                Return Font.Height + 4
            End Get
        End Property

        Private ReadOnly Property CellArea As Size
            Get
                Return New Size(ClientSize.Width - If(needV, vBar.Width, 0), ClientSize.Height - If(needH, hBar.Height, 0))
            End Get
        End Property

        ''' <summary>Y of a row, relative to the control; scrolled-off rows get off-pane values.</summary>
        Private Function RowY(r As Integer) As Integer
            Return If(r < FixedRows, r, FixedRows + r - mTopRow) * RowHeight
        End Function

        ''' <summary>X of a displayed column (fixed, or LeftCol and after).</summary>
        Private Function ColX(c As Integer) As Integer
            Dim x As Integer = 0
            For i As Integer = 0 To c - 1
                If i < mFixedCols OrElse i >= mLeftCol Then x += columns(i).Width
            Next
            Return x
        End Function

        Private Function FixedWidth() As Integer
            Return ColX(mFixedCols)
        End Function

        Private Function MaxTopRow() As Integer
            Dim fullRows As Integer = Math.Max(1, (CellArea.Height - FixedRows * RowHeight) \ RowHeight)
            Return Math.Max(FixedRows, Rows - fullRows)
        End Function

        Private Function MaxLeftCol() As Integer
            Dim avail As Integer = CellArea.Width - FixedWidth(), sum As Integer = 0, c As Integer = Cols
            Do While c > mFixedCols AndAlso sum + columns(c - 1).Width <= avail
                c -= 1
                sum += columns(c).Width
            Loop
            Return Math.Max(mFixedCols, Math.Min(c, Cols - 1))
        End Function

        ''' <summary>First non-fixed row shown; setting it scrolls (clamped).</summary>
        Public Property TopRow As Integer
            Get
                Return mTopRow
            End Get
            Set(value As Integer)
                mTopRow = value
                Relayout()
            End Set
        End Property

        ''' <summary>First non-fixed column shown; setting it scrolls (clamped).</summary>
        Public Property LeftCol As Integer
            Get
                Return mLeftCol
            End Get
            Set(value As Integer)
                mLeftCol = value
                Relayout()
            End Set
        End Property

        ''' <summary>Last row at least partly visible.</summary>
        Public ReadOnly Property BottomRow As Integer
            Get
                If Rows <= FixedRows Then Return Rows - 1
                Dim r As Integer = mTopRow
                Do While r + 1 < Rows AndAlso RowY(r + 1) < CellArea.Height
                    r += 1
                Loop
                Return r
            End Get
        End Property

        ''' <summary>Last column at least partly visible.</summary>
        Public ReadOnly Property RightCol As Integer
            Get
                If Cols <= mFixedCols Then Return Cols - 1
                Dim c As Integer = mLeftCol
                Do While c + 1 < Cols AndAlso ColX(c + 1) < CellArea.Width
                    c += 1
                Loop
                Return c
            End Get
        End Property

        ''' <summary>Decides which scroll bars are needed, clamps TopRow/LeftCol, syncs the bars and repaints.</summary>
        Private Sub Relayout()
            If inLayout Then Return
            inLayout = True
            Try
                Dim totalW As Integer = 0, totalH As Integer = Rows * RowHeight
                For c As Integer = 0 To Cols - 1
                    totalW += columns(c).Width
                Next
                needV = False : needH = False
                For pass As Integer = 1 To 2
                    needV = Rows > FixedRows AndAlso totalH > ClientSize.Height - If(needH, hBar.Height, 0)
                    needH = totalW > ClientSize.Width - If(needV, vBar.Width, 0)
                Next
                mTopRow = Math.Max(FixedRows, Math.Min(mTopRow, MaxTopRow()))
                mLeftCol = Math.Max(mFixedCols, Math.Min(mLeftCol, MaxLeftCol()))
                Dim area As Size = CellArea
                vBar.SetBounds(area.Width, 0, vBar.Width, area.Height)
                hBar.SetBounds(0, area.Height, area.Width, hBar.Height)
                vBar.Visible = needV
                hBar.Visible = needH
                If needV Then
                    vBar.Value = vBar.Minimum
                    vBar.Minimum = FixedRows
                    vBar.Maximum = Rows - 1
                    vBar.LargeChange = Math.Max(1, Rows - MaxTopRow())
                    vBar.Value = mTopRow
                End If
                If needH Then
                    Dim page As Integer = Math.Max(1, RightCol - mLeftCol)
                    hBar.Value = hBar.Minimum
                    hBar.Minimum = mFixedCols
                    hBar.Maximum = MaxLeftCol() + page - 1
                    hBar.LargeChange = page
                    hBar.Value = mLeftCol
                End If
            Finally
                inLayout = False
            End Try
            Invalidate()
        End Sub

        Protected Overrides Sub OnResize(e As EventArgs)
            MyBase.OnResize(e)
            Relayout()
        End Sub

        Protected Overrides Sub OnFontChanged(e As EventArgs)
            MyBase.OnFontChanged(e)
            Relayout()
        End Sub

        Protected Overrides Sub OnMouseWheel(e As MouseEventArgs)
            TopRow = mTopRow - Math.Sign(e.Delta) * 3
            MyBase.OnMouseWheel(e)
        End Sub
#End Region

#Region "Mouse"
        ''' <summary>Row under the mouse from the last move/down (-1 when not over a row).</summary>
        Public ReadOnly Property MouseRow As Integer
            Get
                Return mMouseRow
            End Get
        End Property

        ''' <summary>Column under the mouse from the last move/down (-1 when not over a shown column).</summary>
        Public ReadOnly Property MouseCol As Integer
            Get
                Return mMouseCol
            End Get
        End Property

        Private Sub HitTest(x As Integer, y As Integer)
            mMouseRow = -1 : mMouseCol = -1
            Dim area As Size = CellArea
            If x < 0 OrElse y < 0 OrElse x >= area.Width OrElse y >= area.Height Then Return
            Dim r As Integer = If(y < FixedRows * RowHeight, y \ RowHeight, mTopRow + (y - FixedRows * RowHeight) \ RowHeight)
            If r < Rows Then mMouseRow = r
            For c As Integer = 0 To Cols - 1
                If c >= mFixedCols AndAlso c < mLeftCol Then Continue For
                Dim cx As Integer = ColX(c)
                If x >= cx AndAlso x < cx + columns(c).Width Then
                    mMouseCol = c
                    Exit For
                End If
            Next
        End Sub

        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            HitTest(e.X, e.Y)
            MyBase.OnMouseMove(e)
        End Sub

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            HitTest(e.X, e.Y)
            downRow = mMouseRow : downCol = mMouseCol
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Sub OnDoubleClick(e As EventArgs)
            mMouseRow = downRow : mMouseCol = downCol
            MyBase.OnDoubleClick(e)
        End Sub
#End Region

#Region "Painting"
        Private Shared Function CellFormat(centre As Boolean) As StringFormat
            Dim sf As New StringFormat(StringFormatFlags.NoWrap)
            sf.Alignment = If(centre, StringAlignment.Center, StringAlignment.Near)
            sf.LineAlignment = StringAlignment.Center
            Return sf
        End Function

        Private Function CanMerge(upper As Integer, c As Integer) As Boolean
            Dim lower As Integer = upper + 1
            If upper < 0 OrElse lower >= Rows OrElse (upper < FixedRows) <> (lower < FixedRows) Then Return False
            If mMergeCells = MergeSettings.flexMergeNever OrElse Not mergeCols.Contains(c) Then Return False
            If mMergeCells = MergeSettings.flexMergeFixedOnly AndAlso c >= mFixedCols AndAlso lower >= FixedRows Then Return False
            Return get_TextMatrix(upper, c) = get_TextMatrix(lower, c)
        End Function

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            Dim g As Graphics = e.Graphics, area As Size = CellArea
            g.Clear(BackColorBkg)
            Dim fw As Integer = FixedWidth(), fh As Integer = Math.Min(FixedRows, Rows) * RowHeight
            Dim bottom As Integer = BottomRow, right As Integer = RightCol
            PaintPane(g, 0, FixedRows - 1, 0, mFixedCols - 1, New Rectangle(0, 0, fw, fh))
            PaintPane(g, 0, FixedRows - 1, mLeftCol, right, New Rectangle(fw, 0, area.Width - fw, fh))
            PaintPane(g, mTopRow, bottom, 0, mFixedCols - 1, New Rectangle(0, fh, fw, area.Height - fh))
            PaintPane(g, mTopRow, bottom, mLeftCol, right, New Rectangle(fw, fh, area.Width - fw, area.Height - fh))
            g.ResetClip()
            MyBase.OnPaint(e)
        End Sub

        Private Sub PaintPane(g As Graphics, r1 As Integer, r2 As Integer, c1 As Integer, c2 As Integer, clip As Rectangle)
            If clip.Width <= 0 OrElse clip.Height <= 0 Then Return
            g.SetClip(clip)
            For c As Integer = c1 To Math.Min(c2, Cols - 1)
                If columns(c).Width <= 0 Then Continue For
                Dim r As Integer = r1
                Do While r <= Math.Min(r2, Rows - 1)
                    Dim first As Integer = r, last As Integer = r
                    Do While CanMerge(first - 1, c) : first -= 1 : Loop
                    Do While CanMerge(last, c) : last += 1 : Loop
                    Dim y As Integer = RowY(first)
                    DrawCell(g, first, c, New Rectangle(ColX(c), y, columns(c).Width, RowY(last) + RowHeight - y), clip)
                    r = last + 1
                Loop
            Next
        End Sub

        ''' <summary>Fills, outlines and writes one (possibly merged) cell; a merged cell uses its first row's attributes
        ''' and centres its text vertically in the part inside the pane.</summary>
        Private Sub DrawCell(g As Graphics, r As Integer, c As Integer, rect As Rectangle, pane As Rectangle)
            Dim cell As Cell = cells(r)(c)
            Dim isFixed As Boolean = r < FixedRows OrElse c < mFixedCols
            Dim back As Color = If(Not cell.Back.IsEmpty, cell.Back, If(isFixed, BackColorFixed, BackColor))
            Using b As New SolidBrush(back)
                g.FillRectangle(b, rect)
            End Using
            Using p As New Pen(GridColor)
                g.DrawLine(p, rect.Right - 1, rect.Top, rect.Right - 1, rect.Bottom - 1)
                g.DrawLine(p, rect.Left, rect.Bottom - 1, rect.Right - 1, rect.Bottom - 1)
            End Using
            If String.IsNullOrEmpty(cell.Text) Then Return
            Dim shown As Rectangle = Rectangle.Intersect(rect, pane)
            Using sf As StringFormat = CellFormat(cell.Align = AlignmentSettings.flexAlignCenterCenter),
                  fore As New SolidBrush(If(isFixed, ForeColorFixed, ForeColor))
                g.DrawString(cell.Text, Font, fore, New RectangleF(rect.X + Pad, shown.Y, rect.Width - 2 * Pad, shown.Height), sf)
            End Using
        End Sub
#End Region

    End Class

End Namespace
