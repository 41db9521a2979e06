' Stand-in for the FlexCell grid control, a small working replacement written from the calls that
' Form1 and its designer make. It keeps each cell's text and colours and each range's merge,
' border and font settings, and paints them.
Namespace FlexCell

    Public Enum AlignmentEnum
        GeneralMiddleCenter
    End Enum

    Public Enum EdgeEnum
        Outside
        Inside
    End Enum

    Public Enum LineStyleEnum
        Solid
    End Enum

    Public Class Grid
        Inherits Control

        Private mRows As Integer
        Private mCols As Integer
        Private mTopRow As Integer
        Private mDefaultFont As Font = Control.DefaultFont
        Private mDefaultRowHeight As Short = 20
        Private ReadOnly mCells As New Dictionary(Of Point, Cell)
        Private ReadOnly mRowInfo As New Dictionary(Of Integer, RowInfo)
        Private ReadOnly mColInfo As New Dictionary(Of Integer, ColumnInfo)
        ' A merge or border range is kept as a Rectangle of cells: X is the first column, Y the first row.
        Private ReadOnly mMerges As New List(Of Rectangle)
        Private ReadOnly mBorders As New List(Of KeyValuePair(Of Rectangle, EdgeEnum))

        ''' <summary>Rows the mouse wheel scrolls by one notch.</summary>
        Public Property MouseWheelSpeed As Short = 3

        Public Sub New()
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint, True)
            BackColor = Color.White
        End Sub

        Public Shadows Property DefaultFont As Font
            Get
                Return mDefaultFont
            End Get
            Set(value As Font)
                mDefaultFont = value
                Invalidate()
            End Set
        End Property

        Public Property DefaultRowHeight As Short
            Get
                Return mDefaultRowHeight
            End Get
            Set(value As Short)
                mDefaultRowHeight = value
                Invalidate()
            End Set
        End Property

        Public Property Rows As Integer
            Get
                Return mRows
            End Get
            Set(value As Integer)
                mRows = value
                Invalidate()
            End Set
        End Property

        Public Property Cols As Integer
            Get
                Return mCols
            End Get
            Set(value As Integer)
                mCols = value
                Invalidate()
            End Set
        End Property

        ''' <summary>Empties the grid: cell contents, row and column settings, merges and borders.</summary>
        Public Sub NewFile()
            mCells.Clear()
            mRowInfo.Clear()
            mColInfo.Clear()
            mMerges.Clear()
            mBorders.Clear()
            mTopRow = 0
            Invalidate()
        End Sub

        Public Function Row(index As Integer) As RowInfo
            If Not mRowInfo.ContainsKey(index) Then mRowInfo(index) = New RowInfo(Me)
            Return mRowInfo(index)
        End Function

        Public Function Column(index As Integer) As ColumnInfo
            If Not mColInfo.ContainsKey(index) Then mColInfo(index) = New ColumnInfo(Me)
            Return mColInfo(index)
        End Function

        Public Function Cell(rowIndex As Integer, colIndex As Integer) As Cell
            Dim key As New Point(colIndex, rowIndex)
            If Not mCells.ContainsKey(key) Then mCells(key) = New Cell(Me)
            Return mCells(key)
        End Function

        Public Function Range(firstRow As Integer, firstCol As Integer, lastRow As Integer, lastCol As Integer) As Range
            Return New Range(Me, Rectangle.FromLTRB(firstCol, firstRow, lastCol + 1, lastRow + 1))
        End Function

        Friend Sub SetMerge(area As Rectangle, merged As Boolean)
            mMerges.RemoveAll(Function(m) m.IntersectsWith(area))
            If merged Then mMerges.Add(area)
            Invalidate()
        End Sub

        Friend Sub AddBorder(area As Rectangle, edge As EdgeEnum)
            mBorders.Add(New KeyValuePair(Of Rectangle, EdgeEnum)(area, edge))
            Invalidate()
        End Sub

        Protected Overrides Sub OnMouseWheel(e As MouseEventArgs)
            MyBase.OnMouseWheel(e)
            mTopRow = Math.Max(0, Math.Min(mRows - 1, mTopRow - Math.Sign(e.Delta) * MouseWheelSpeed))
            Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim g As Graphics = e.Graphics
            ' xs(c) and ys(r) are the left and top edges; hidden rows and columns take no room.
            Dim xs(mCols) As Integer
            Dim ys(mRows) As Integer
            For c As Integer = 0 To mCols - 1
                Dim col = Column(c)
                xs(c + 1) = xs(c) + If(col.Visible, col.Width, 0)
            Next
            For r As Integer = 0 To mRows - 1
                ys(r + 1) = ys(r) + If(Row(r).Visible, CInt(mDefaultRowHeight), 0)
            Next
            Dim top As Integer = ys(Math.Min(mTopRow, mRows))
            Dim bounds = Function(area As Rectangle) Rectangle.FromLTRB(xs(area.Left), ys(area.Top) - top, xs(area.Right), ys(area.Bottom) - top)
            ' A cell inside a merge is drawn once, as the whole merged area.
            Dim cellArea = Function(r As Integer, c As Integer) As Rectangle
                               For Each m As Rectangle In mMerges
                                   If m.Contains(c, r) Then Return m
                               Next
                               Return New Rectangle(c, r, 1, 1)
                           End Function

            For r As Integer = 0 To mRows - 1
                For c As Integer = 0 To mCols - 1
                    Dim area = cellArea(r, c)
                    If area.X <> c OrElse area.Y <> r Then Continue For
                    Dim rect = bounds(area)
                    If rect.Width <= 0 OrElse rect.Height <= 0 Then Continue For
                    Dim cel As Cell = Nothing
                    mCells.TryGetValue(New Point(c, r), cel)
                    Using back As New SolidBrush(If(cel Is Nothing, BackColor, cel.BackColor))
                        g.FillRectangle(back, rect)
                    End Using
                    g.DrawRectangle(Pens.LightGray, rect.X, rect.Y, rect.Width - 1, rect.Height - 1)
                    If cel Is Nothing OrElse String.IsNullOrEmpty(cel.Text) Then Continue For
                    Dim flags = TextFormatFlags.VerticalCenter Or TextFormatFlags.WordBreak
                    If Column(c).Alignment.HasValue Then flags = flags Or TextFormatFlags.HorizontalCenter
                    Using f As New Font(mDefaultFont.FontFamily, If(cel.FontSize > 0, cel.FontSize, mDefaultFont.Size), If(cel.FontBold, FontStyle.Bold, FontStyle.Regular))
                        TextRenderer.DrawText(g, cel.Text, f, rect, cel.ForeColor, flags)
                    End Using
                Next
            Next

            For Each border In mBorders
                If border.Value = EdgeEnum.Outside Then
                    Dim rect = bounds(border.Key)
                    g.DrawRectangle(Pens.Black, rect.X, rect.Y, rect.Width - 1, rect.Height - 1)
                Else
                    For r As Integer = border.Key.Top To border.Key.Bottom - 1
                        For c As Integer = border.Key.Left To border.Key.Right - 1
                            Dim rect = bounds(Rectangle.Intersect(cellArea(r, c), border.Key))
                            g.DrawRectangle(Pens.Black, rect.X, rect.Y, rect.Width - 1, rect.Height - 1)
                        Next
                    Next
                End If
            Next
        End Sub
    End Class

    Public Class RowInfo
        Private ReadOnly mGrid As Grid
        Private mVisible As Boolean = True

        Friend Sub New(grid As Grid)
            mGrid = grid
        End Sub

        Public Property Visible As Boolean
            Get
                Return mVisible
            End Get
            Set(value As Boolean)
                mVisible = value
                mGrid.Invalidate()
            End Set
        End Property
    End Class

    Public Class ColumnInfo
        Private ReadOnly mGrid As Grid
        Private mVisible As Boolean = True
        Private mWidth As Integer = 64
        Private mAlignment As AlignmentEnum?

        Friend Sub New(grid As Grid)
            mGrid = grid
        End Sub

        Public Property Visible As Boolean
            Get
                Return mVisible
            End Get
            Set(value As Boolean)
                mVisible = value
                mGrid.Invalidate()
            End Set
        End Property

        Public Property Width As Integer
            Get
                Return mWidth
            End Get
            Set(value As Integer)
                mWidth = value
                mGrid.Invalidate()
            End Set
        End Property

        ''' <summary>Nothing until set: the text then sits at the left.</summary>
        Public Property Alignment As AlignmentEnum?
            Get
                Return mAlignment
            End Get
            Set(value As AlignmentEnum?)
                mAlignment = value
                mGrid.Invalidate()
            End Set
        End Property
    End Class

    Public Class Cell
        Private ReadOnly mGrid As Grid
        Private mText As String = ""
        Private mForeColor As Color = Color.Black
        Private mBackColor As Color = Color.White
        Friend FontBold As Boolean
        Friend FontSize As Single

        Friend Sub New(grid As Grid)
            mGrid = grid
        End Sub

        Public Property Text As String
            Get
                Return mText
            End Get
            Set(value As String)
                mText = value
                mGrid.Invalidate()
            End Set
        End Property

        Public Property ForeColor As Color
            Get
                Return mForeColor
            End Get
            Set(value As Color)
                mForeColor = value
                mGrid.Invalidate()
            End Set
        End Property

        Public Property BackColor As Color
            Get
                Return mBackColor
            End Get
            Set(value As Color)
                mBackColor = value
                mGrid.Invalidate()
            End Set
        End Property
    End Class

    Public Class Range
        Private ReadOnly mGrid As Grid
        Private ReadOnly mArea As Rectangle

        Friend Sub New(grid As Grid, area As Rectangle)
            mGrid = grid
            mArea = area
        End Sub

        Public WriteOnly Property MergeCells As Boolean
            Set(value As Boolean)
                mGrid.SetMerge(mArea, value)
            End Set
        End Property

        Public WriteOnly Property Borders(edge As EdgeEnum) As LineStyleEnum
            Set(value As LineStyleEnum)
                mGrid.AddBorder(mArea, edge)
            End Set
        End Property

        Public WriteOnly Property FontBold As Boolean
            Set(value As Boolean)
                ForEachCell(Sub(c) c.FontBold = value)
            End Set
        End Property

        Public WriteOnly Property FontSize As Single
            Set(value As Single)
                ForEachCell(Sub(c) c.FontSize = value)
            End Set
        End Property

        Private Sub ForEachCell(apply As Action(Of Cell))
            For r As Integer = mArea.Top To mArea.Bottom - 1
                For c As Integer = mArea.Left To mArea.Right - 1
                    apply(mGrid.Cell(r, c))
                Next
            Next
            mGrid.Invalidate()
        End Sub
    End Class

End Namespace
