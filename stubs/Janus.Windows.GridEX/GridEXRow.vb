' Stand-in for the GridEX grid's rows, cells, selected items, layouts, format styles, event
' arguments and print document. A row's cells read and write the bound data row, so a cell can
' be read by its data field even when the grid shows no column for it.

Imports System.Drawing.Printing

Namespace Janus.Windows.GridEX

    Public Class GridEXRow
        Friend ReadOnly Grid As GridEX
        ''' <summary>The row's place in the grid; -1 for the total row.</summary>
        Public ReadOnly Property RowIndex As Integer
        Public ReadOnly Property Cells As GridEXCellCollection

        Friend Sub New(ByVal grid As GridEX, ByVal index As Integer)
            Me.Grid = grid
            RowIndex = index
            Cells = New GridEXCellCollection(Me)
        End Sub

        Public ReadOnly Property Position As Integer
            Get
                Return RowIndex
            End Get
        End Property

        ''' <summary>The bound data row, or Nothing for the total row.</summary>
        Friend ReadOnly Property DataRow As DataRow
            Get
                If RowIndex < 0 Then Return Nothing
                Dim v = TryCast(Grid.Rows(RowIndex).DataBoundItem, DataRowView)
                Return If(v Is Nothing, Nothing, v.Row)
            End Get
        End Property

        Public Sub BeginEdit()
            If DataRow IsNot Nothing Then DataRow.BeginEdit()
        End Sub

        Public Sub EndEdit()
            If DataRow IsNot Nothing Then DataRow.EndEdit()
        End Sub

        Public Sub Delete()
            If DataRow IsNot Nothing Then DataRow.Delete()
        End Sub
    End Class

    Public Class GridEXCellCollection
        Private ReadOnly Row As GridEXRow

        Friend Sub New(ByVal row As GridEXRow)
            Me.Row = row
        End Sub

        Default Public ReadOnly Property Item(ByVal key As String) As GridEXCell
            Get
                Return New GridEXCell(Row, key)
            End Get
        End Property
    End Class

    Public Class GridEXCell
        Private ReadOnly Row As GridEXRow
        Private ReadOnly Key As String

        Friend Sub New(ByVal row As GridEXRow, ByVal key As String)
            Me.Row = row
            Me.Key = key
        End Sub

        Public ReadOnly Property Column As GridEXColumn
            Get
                Return Row.Grid.RootTable.Columns(Key)
            End Get
        End Property

        Private ReadOnly Property Member As String
            Get
                Dim c = Column
                Return If(c IsNot Nothing AndAlso c.DataMember <> "", c.DataMember, Key)
            End Get
        End Property

        ''' <summary>The row's value for the column's data field; on the total row, the column's sum.</summary>
        Public Property Value As Object
            Get
                ' The total row here always adds up the numeric cells, whatever the column's
                ' AggregateFunction is set to; GridEX works out each column's total with that
                ' column's aggregate function.
                If Row.RowIndex < 0 Then
                    Dim sum As Decimal = 0
                    For i = 0 To Row.Grid.RowCount - 1
                        Dim v = Row.Grid.GetRow(i).Cells(Key).Value
                        If v IsNot Nothing AndAlso Not IsDBNull(v) AndAlso IsNumeric(v) Then sum += CDec(v)
                    Next
                    Return sum
                End If
                Dim r = Row.DataRow
                If r IsNot Nothing AndAlso r.Table.Columns.Contains(Member) Then Return r(Member)
                If Column IsNot Nothing Then Return Row.Grid.Rows(Row.RowIndex).Cells(Column.Col.Index).Value
                Return Nothing
            End Get
            Set(value As Object)
                Dim r = Row.DataRow
                Row.Grid.Quiet = True
                Try
                    If r IsNot Nothing AndAlso r.Table.Columns.Contains(Member) Then
                        r(Member) = If(value, DBNull.Value)
                    ElseIf Column IsNot Nothing AndAlso Row.RowIndex >= 0 Then
                        Row.Grid.Rows(Row.RowIndex).Cells(Column.Col.Index).Value = value
                    End If
                Finally
                    Row.Grid.Quiet = False
                End Try
            End Set
        End Property
    End Class

    Public Class GridEXSelectedItem
        Private ReadOnly Row As GridEXRow

        Friend Sub New(ByVal row As GridEXRow)
            Me.Row = row
        End Sub

        Public Function GetRow() As GridEXRow
            Return Row
        End Function
    End Class

    ''' <summary>The selected rows, in the grid's order.</summary>
    Public Class GridEXSelectedItemCollection
        Implements IEnumerable(Of GridEXSelectedItem)
        Private ReadOnly Grid As GridEX

        Friend Sub New(ByVal grid As GridEX)
            Me.Grid = grid
        End Sub

        Private Function Items() As List(Of GridEXSelectedItem)
            Return Grid.SelectedRows.Cast(Of DataGridViewRow).Select(Function(r) r.Index).OrderBy(Function(i) i).
                Select(Function(i) New GridEXSelectedItem(New GridEXRow(Grid, i))).ToList()
        End Function

        Public ReadOnly Property Count As Integer
            Get
                Return Grid.SelectedRows.Count
            End Get
        End Property

        ''' <summary>Selects the row at this position.</summary>
        Public Sub Add(ByVal position As Integer)
            If position >= 0 AndAlso position < Grid.RowCount Then Grid.Rows(position).Selected = True
        End Sub

        Public Function GetEnumerator() As IEnumerator(Of GridEXSelectedItem) Implements IEnumerable(Of GridEXSelectedItem).GetEnumerator
            Return Items().GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    ''' <summary>A grid's columns kept as text.</summary>
    Public Class GridEXLayout
        Public Property LayoutString As String
    End Class

    Public Class GridEXFormatStyle
        Public Property BackColor As Color
        Public Property ForeColor As Color
        Public Property Font As Font
        Public Property FontBold As TriState
    End Class

    Public Class RowActionEventArgs
        Inherits EventArgs
        Public ReadOnly Property Row As GridEXRow

        Public Sub New(ByVal row As GridEXRow)
            Me.Row = row
        End Sub
    End Class

    Public Class ColumnActionEventArgs
        Inherits EventArgs
        Public ReadOnly Property Column As GridEXColumn

        Public Sub New(ByVal column As GridEXColumn)
            Me.Column = column
        End Sub
    End Class

    ''' <summary>Prints the grid's visible columns and rows as a table, page after page.</summary>
    Public Class GridEXPrintDocument
        Inherits PrintDocument
        Public Property GridEX As GridEX
        Public Property FitColumns As FitColumnsMode
        Private Next_ As Integer

        Protected Overrides Sub OnBeginPrint(ByVal e As PrintEventArgs)
            Next_ = 0
            MyBase.OnBeginPrint(e)
        End Sub

        Protected Overrides Sub OnPrintPage(ByVal e As PrintPageEventArgs)
            MyBase.OnPrintPage(e)
            Dim cols = GridEX.Columns.Cast(Of DataGridViewColumn).Where(Function(c) c.Visible).OrderBy(Function(c) c.DisplayIndex).ToList()
            Dim b = e.MarginBounds, rtl = (GridEX.RightToLeft = RightToLeft.Yes)
            Dim total = Math.Max(1, cols.Sum(Function(c) c.Width))
            Dim k = If(FitColumns = FitColumnsMode.SizingColumns OrElse total > b.Width, b.Width / total, 1.0)
            Dim h = GridEX.Font.Height + 6, y = b.Top
            Dim sf As New StringFormat With {.Trimming = StringTrimming.EllipsisCharacter, .FormatFlags = If(rtl, StringFormatFlags.DirectionRightToLeft, 0) Or StringFormatFlags.NoWrap}
            Dim line = Sub(texts As IList(Of String), header As Boolean)
                           Dim x As Single = If(rtl, b.Right, b.Left)
                           For i = 0 To cols.Count - 1
                               Dim w = CSng(cols(i).Width * k)
                               Dim r As New RectangleF(If(rtl, x - w, x), y, w, h)
                               If header Then e.Graphics.FillRectangle(Brushes.Gainsboro, r)
                               e.Graphics.DrawRectangle(Pens.Gray, r.X, r.Y, r.Width, r.Height)
                               e.Graphics.DrawString(texts(i), GridEX.Font, Brushes.Black, RectangleF.Inflate(r, -2, -2), sf)
                               x += If(rtl, -w, w)
                           Next
                           y += h
                       End Sub
            line(cols.Select(Function(c) c.HeaderText).ToList(), True)
            While Next_ < GridEX.Rows.Count AndAlso y + h <= b.Bottom
                Dim row = GridEX.Rows(Next_)
                line(cols.Select(Function(c) CStr(If(row.Cells(c.Index).FormattedValue, ""))).ToList(), False)
                Next_ += 1
            End While
            e.HasMorePages = Next_ < GridEX.Rows.Count
        End Sub
    End Class

End Namespace
