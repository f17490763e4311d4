' Stand-in for the GridEX grid control, written on the Windows Forms DataGridView. It binds to a
' DataTable or DataView (or builds its own table when unbound), takes its columns from a layout or,
' with no layout, from the data, and raises the events the forms handle. Looks-only settings are
' kept and ignored.

Imports System.ComponentModel

Namespace Janus.Windows.GridEX

    Public Class GridEX
        Inherits DataGridView

        Public Event RowDoubleClick As EventHandler(Of RowActionEventArgs)
        Public Event ColumnButtonClick As EventHandler(Of ColumnActionEventArgs)
        ''' <summary>The current cell's value is being changed by the user (not yet committed).</summary>
        Public Shadows Event CellValueChanged As EventHandler(Of ColumnActionEventArgs)
        ''' <summary>A cell's new value was committed to the row.</summary>
        Public Event CellUpdated As EventHandler(Of ColumnActionEventArgs)

        Private ReadOnly Table_ As GridEXTable
        Private Binding_ As Boolean
        Private Bound_ As DataTable
        Friend Quiet As Boolean

        Public Sub New()
            Table_ = New GridEXTable(Me)
            AutoGenerateColumns = False
            AllowUserToAddRows = False
            AllowUserToDeleteRows = False
            AllowUserToResizeRows = False
            MyBase.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            MultiSelect = False
            BackgroundColor = SystemColors.Window
        End Sub

#Region " Settings "
        Public Property AllowColumnDrag As Boolean
            Get
                Return AllowUserToOrderColumns
            End Get
            Set(value As Boolean)
                AllowUserToOrderColumns = value
            End Set
        End Property

        Private AllowEdit_ As InheritableBoolean
        Public Property AllowEdit As InheritableBoolean
            Get
                Return AllowEdit_
            End Get
            Set(value As InheritableBoolean)
                AllowEdit_ = value
                [ReadOnly] = (value = InheritableBoolean.False)
            End Set
        End Property

        Public Property AutoEdit As Boolean
            Get
                Return EditMode = DataGridViewEditMode.EditOnEnter
            End Get
            Set(value As Boolean)
                EditMode = If(value, DataGridViewEditMode.EditOnEnter, DataGridViewEditMode.EditOnKeystrokeOrF2)
            End Set
        End Property

        Private AutomaticSort_ As Boolean = True
        Public Property AutomaticSort As Boolean
            Get
                Return AutomaticSort_
            End Get
            Set(value As Boolean)
                AutomaticSort_ = value
                For Each c As DataGridViewColumn In Columns
                    c.SortMode = If(value, DataGridViewColumnSortMode.Automatic, DataGridViewColumnSortMode.NotSortable)
                Next
            End Set
        End Property

        Public Property ColumnAutoResize As Boolean
            Get
                Return AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            End Get
            Set(value As Boolean)
                AutoSizeColumnsMode = If(value, DataGridViewAutoSizeColumnsMode.Fill, DataGridViewAutoSizeColumnsMode.None)
            End Set
        End Property

        Public Property ColumnHeaders As InheritableBoolean
            Get
                Return If(ColumnHeadersVisible, InheritableBoolean.True, InheritableBoolean.False)
            End Get
            Set(value As InheritableBoolean)
                ColumnHeadersVisible = (value <> InheritableBoolean.False)
            End Set
        End Property

        Public Property RowHeaders As InheritableBoolean
            Get
                Return If(RowHeadersVisible, InheritableBoolean.True, InheritableBoolean.False)
            End Get
            Set(value As InheritableBoolean)
                RowHeadersVisible = (value = InheritableBoolean.True)
            End Set
        End Property

        Private SelectionMode_ As SelectionMode = SelectionMode.SingleSelection
        Public Shadows Property SelectionMode As SelectionMode
            Get
                Return SelectionMode_
            End Get
            Set(value As SelectionMode)
                SelectionMode_ = value
                MultiSelect = (value = SelectionMode.MultipleSelection)
            End Set
        End Property

        Private TabKeyBehavior_ As TabKeyBehavior
        Public Property TabKeyBehavior As TabKeyBehavior
            Get
                Return TabKeyBehavior_
            End Get
            Set(value As TabKeyBehavior)
                TabKeyBehavior_ = value
                StandardTab = (value = TabKeyBehavior.ControlNavigation)
            End Set
        End Property

        Public ReadOnly Property AlternatingRowFormatStyle As New GridEXFormatStyle With {.BackColor = Color.FromArgb(238, 242, 250)}
        Public ReadOnly Property SelectedFormatStyle As New GridEXFormatStyle
        Public ReadOnly Property TableHeaderFormatStyle As New GridEXFormatStyle
        Public ReadOnly Property TotalRowFormatStyle As New GridEXFormatStyle
        Public Property AllowRemoveColumns As InheritableBoolean
        Public Property AlternatingColors As Boolean
        Public Property BoundMode As BoundMode
        Public Property BuiltInTextsData As String
        Public Property CellToolTip As CellToolTip
        Public Property GridLines As GridLines
        Public Property GridLineStyle As GridLineStyle
        Public Property GroupByBoxVisible As Boolean
        Public Property GroupMode As GroupMode
        Public Property GroupTotals As GroupTotals
        Public Property HideSelection As HideSelection
        Public Property Office2007ColorScheme As Office2007ColorScheme
        Public Property RecordNavigator As Boolean
        Public Property RowHeaderContent As RowHeaderContent
        Public Property TableHeaders As InheritableBoolean
        Public Property TotalRow As InheritableBoolean
        Public Property TotalRowPosition As TotalRowPosition
        Public Property View As View
        Public Property VisualStyle As VisualStyle
#End Region

#Region " Columns and layout "
        Public ReadOnly Property RootTable As GridEXTable
            Get
                Return Table_
            End Get
        End Property

        Public ReadOnly Property CurrentTable As GridEXTable
            Get
                Return Table_
            End Get
        End Property

        ''' <summary>The layout the designer gives; an empty one leaves the data's own columns.</summary>
        Public Property DesignTimeLayout As GridEXLayout
            Get
                Return GetLayout()
            End Get
            Set(value As GridEXLayout)
                If value IsNot Nothing Then LoadLayout(value)
            End Set
        End Property

        ''' <summary>The grid's columns as layout text.</summary>
        Public Function GetLayout() As GridEXLayout
            Return New GridEXLayout With {.LayoutString = Table_.ToLayoutString()}
        End Function

        ''' <summary>Takes the columns of a layout; a layout with no text keeps the data's columns.</summary>
        Public Sub LoadLayout(ByVal layout As GridEXLayout)
            If layout Is Nothing OrElse String.IsNullOrEmpty(layout.LayoutString) Then Exit Sub
            Table_.FromLayoutString(layout.LayoutString)
            BindColumns()
        End Sub

        ''' <summary>The table the grid shows, whatever form the data source has.</summary>
        Friend ReadOnly Property DataTable As DataTable
            Get
                Dim src = DataSource
                If TypeOf src Is DataView Then Return CType(src, DataView).Table
                If TypeOf src Is DataTable Then Return CType(src, DataTable)
                If TypeOf src Is DataSet AndAlso CType(src, DataSet).Tables.Count > 0 Then
                    Dim ds = CType(src, DataSet)
                    Return If(String.IsNullOrEmpty(DataMember), ds.Tables(0), ds.Tables(DataMember))
                End If
                Return Nothing
            End Get
        End Property

        Protected Overrides Sub OnDataSourceChanged(ByVal e As EventArgs)
            If Bound_ IsNot Nothing Then RemoveHandler Bound_.Columns.CollectionChanged, AddressOf BoundColumnsChanged
            Bound_ = DataTable
            If Bound_ IsNot Nothing Then AddHandler Bound_.Columns.CollectionChanged, AddressOf BoundColumnsChanged
            BindColumns()
            MyBase.OnDataSourceChanged(e)
        End Sub

        ''' <summary>A column taken from the bound table after binding: the grid binds to the table again.</summary>
        Private Sub BoundColumnsChanged(ByVal sender As Object, ByVal e As CollectionChangeEventArgs)
            If e.Action <> CollectionChangeAction.Remove Then Exit Sub
            Dim src = DataSource
            DataSource = Nothing
            DataSource = src
        End Sub

        Private Sub BindColumns()
            If Binding_ Then Exit Sub
            Binding_ = True
            Try
                Table_.Bind(DataTable)
            Finally
                Binding_ = False
            End Try
        End Sub

        ''' <summary>Unbound grids keep their rows in a table made from the layout's columns.</summary>
        Public Sub AddItem()
            If DataTable Is Nothing Then
                Dim t As New DataTable("Items")
                For Each c As GridEXColumn In Table_.Columns
                    t.Columns.Add(c.DataMember, If(c.DataType, GetType(String)))
                Next
                DataSource = t
            End If
            DataTable.Rows.Add(DataTable.NewRow())
        End Sub

        Public Sub ShowFieldChooser(ByVal owner As IWin32Window, ByVal caption As String)
            Dim f As New Form With {.Text = caption, .Size = New Size(260, 320), .StartPosition = FormStartPosition.CenterParent,
                .FormBorderStyle = FormBorderStyle.SizableToolWindow, .RightToLeft = RightToLeft, .RightToLeftLayout = (RightToLeft = RightToLeft.Yes)}
            Dim lst As New CheckedListBox With {.Dock = DockStyle.Fill, .CheckOnClick = True}
            Dim shown As New List(Of GridEXColumn)
            For Each c As GridEXColumn In Table_.Columns
                If c.ShowInFieldChooser Then shown.Add(c) : lst.Items.Add(c.Caption, c.Visible)
            Next
            AddHandler lst.ItemCheck, Sub(s, e) shown(e.Index).Visible = (e.NewValue = CheckState.Checked)
            f.Controls.Add(lst)
            f.ShowDialog(owner)
        End Sub
#End Region

#Region " Rows "
        Public Shadows ReadOnly Property RowCount As Integer
            Get
                Return Rows.Count
            End Get
        End Property

        Public Shadows ReadOnly Property CurrentRow As GridEXRow
            Get
                If MyBase.CurrentRow Is Nothing Then Return Nothing
                Return New GridEXRow(Me, MyBase.CurrentRow.Index)
            End Get
        End Property

        Public Function GetRow(ByVal index As Integer) As GridEXRow
            If index < 0 OrElse index >= Rows.Count Then Return Nothing
            Return New GridEXRow(Me, index)
        End Function

        ''' <summary>A row whose cells give each column's sum over all rows.</summary>
        Public Function GetTotalRow() As GridEXRow
            Return New GridEXRow(Me, -1)
        End Function

        Public ReadOnly Property SelectedItems As New GridEXSelectedItemCollection(Me)

        Public Property CurrentColumn As GridEXColumn
            Get
                If CurrentCell Is Nothing Then Return Nothing
                Return Table_.Columns.Of(CurrentCell.OwningColumn)
            End Get
            Set(value As GridEXColumn)
                If value Is Nothing OrElse MyBase.CurrentRow Is Nothing OrElse Not value.Col.Visible Then Exit Property
                CurrentCell = MyBase.CurrentRow.Cells(value.Col.Index)
            End Set
        End Property

        Public Sub MoveTo(ByVal row As GridEXRow)
            If row IsNot Nothing Then MoveTo(row.RowIndex)
        End Sub

        Public Sub MoveTo(ByVal index As Integer)
            If index < 0 OrElse index >= Rows.Count Then Exit Sub
            Dim col = If(CurrentCell IsNot Nothing, CurrentCell.OwningColumn, Columns.GetFirstColumn(DataGridViewElementStates.Visible))
            If col Is Nothing Then Exit Sub
            CurrentCell = Rows(index).Cells(col.Index)
        End Sub

        Public Sub MoveFirst()
            MoveTo(0)
        End Sub

        Public Sub MoveLast()
            MoveTo(Rows.Count - 1)
        End Sub

        Public Sub MoveNext()
            If MyBase.CurrentRow IsNot Nothing Then MoveTo(MyBase.CurrentRow.Index + 1)
        End Sub

        ''' <summary>Moves to the first row after startRow whose cell in column matches value.</summary>
        Public Function Find(ByVal column As GridEXColumn, ByVal op As ConditionOperator, ByVal value As Object,
                             ByVal startRow As Integer, ByVal mode As Janus.Data.SearchMode) As Boolean
            Return Find(column, op, value, startRow)
        End Function

        ''' <summary>Moves to the first row after startRow whose cell equals value (the direction is taken as forward).</summary>
        Public Function Find(ByVal column As GridEXColumn, ByVal op As ConditionOperator, ByVal value As Object,
                             Optional ByVal startRow As Integer = -1, Optional ByVal direction As Integer = 1) As Boolean
            If column Is Nothing Then Return False
            For i = Math.Max(startRow + 1, 0) To Rows.Count - 1
                Dim v = GetRow(i).Cells(column.Key).Value
                If v IsNot Nothing AndAlso Not IsDBNull(v) AndAlso value IsNot Nothing AndAlso Not IsDBNull(value) AndAlso
                   (If(IsNumeric(v) AndAlso IsNumeric(value), CDec(v) = CDec(value), CStr(v) = CStr(value))) Then
                    MoveTo(i)
                    Return True
                End If
            Next
            Return False
        End Function
#End Region

#Region " Events "
        Protected Overrides Sub OnCellDoubleClick(ByVal e As DataGridViewCellEventArgs)
            MyBase.OnCellDoubleClick(e)
            If e.RowIndex >= 0 Then RaiseEvent RowDoubleClick(Me, New RowActionEventArgs(GetRow(e.RowIndex)))
        End Sub

        Protected Overrides Sub OnCellContentClick(ByVal e As DataGridViewCellEventArgs)
            MyBase.OnCellContentClick(e)
            If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Exit Sub
            Dim c = Table_.Columns.Of(Columns(e.ColumnIndex))
            If c IsNot Nothing AndAlso c.ButtonStyle = ButtonStyle.ButtonCell Then RaiseEvent ColumnButtonClick(Me, New ColumnActionEventArgs(c))
        End Sub

        Private Editor_ As Control

        Protected Overrides Sub OnEditingControlShowing(ByVal e As DataGridViewEditingControlShowingEventArgs)
            MyBase.OnEditingControlShowing(e)
            If Editor_ IsNot Nothing Then RemoveHandler Editor_.TextChanged, AddressOf EditorChanged
            Editor_ = e.Control
            AddHandler Editor_.TextChanged, AddressOf EditorChanged
        End Sub

        Protected Overrides Sub OnCellBeginEdit(ByVal e As DataGridViewCellCancelEventArgs)
            If Editor_ IsNot Nothing Then RemoveHandler Editor_.TextChanged, AddressOf EditorChanged
            Editor_ = Nothing
            MyBase.OnCellBeginEdit(e)
        End Sub

        ''' <summary>The user typing in a cell's editor changes its value.</summary>
        Private Sub EditorChanged(ByVal sender As Object, ByVal e As EventArgs)
            If CurrentCell IsNot Nothing Then RaiseEvent CellValueChanged(Me, New ColumnActionEventArgs(Table_.Columns.Of(CurrentCell.OwningColumn)))
        End Sub

        Protected Overrides Sub OnCurrentCellDirtyStateChanged(ByVal e As EventArgs)
            MyBase.OnCurrentCellDirtyStateChanged(e)
            If Not IsCurrentCellDirty OrElse CurrentCell Is Nothing Then Exit Sub
            If TypeOf CurrentCell Is DataGridViewCheckBoxCell Then EditorChanged(Me, e)
            If TypeOf CurrentCell Is DataGridViewCheckBoxCell OrElse TypeOf CurrentCell Is DataGridViewComboBoxCell Then CommitEdit(DataGridViewDataErrorContexts.Commit)
        End Sub

        Private Updated_ As DataGridViewColumn

        Protected Overrides Sub OnCellValueChanged(ByVal e As DataGridViewCellEventArgs)
            MyBase.OnCellValueChanged(e)
            If Quiet OrElse Binding_ OrElse e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Exit Sub
            If IsCurrentCellInEditMode Then
                Updated_ = Columns(e.ColumnIndex)
            Else
                RaiseEvent CellUpdated(Me, New ColumnActionEventArgs(Table_.Columns.Of(Columns(e.ColumnIndex))))
            End If
        End Sub

        ''' <summary>CellUpdated comes once the edit is over, so its handler may rebind the grid.</summary>
        Protected Overrides Sub OnCellEndEdit(ByVal e As DataGridViewCellEventArgs)
            MyBase.OnCellEndEdit(e)
            Dim col = Updated_
            Updated_ = Nothing
            If col IsNot Nothing Then RaiseEvent CellUpdated(Me, New ColumnActionEventArgs(Table_.Columns.Of(col)))
        End Sub

        ''' <summary>Enter commits the cell and goes to the form's KeyDown; it does not move down a row.</summary>
        Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
            If keyData = Keys.Enter Then
                If IsCurrentCellInEditMode Then EndEdit()
                OnKeyDown(New KeyEventArgs(keyData))
                Return True
            End If
            Return MyBase.ProcessDialogKey(keyData)
        End Function

        Protected Overrides Function ProcessDataGridViewKey(ByVal e As KeyEventArgs) As Boolean
            If e.KeyData = Keys.Enter Then Return True
            Return MyBase.ProcessDataGridViewKey(e)
        End Function

        ''' <summary>Alternate rows take their colour; a column with a value list shows the text of the item its value names.</summary>
        Protected Overrides Sub OnCellFormatting(ByVal e As DataGridViewCellFormattingEventArgs)
            MyBase.OnCellFormatting(e)
            If AlternatingColors AndAlso e.RowIndex Mod 2 = 1 AndAlso Not AlternatingRowFormatStyle.BackColor.IsEmpty Then e.CellStyle.BackColor = AlternatingRowFormatStyle.BackColor
            If e.ColumnIndex < 0 OrElse e.RowIndex < 0 OrElse e.Value Is Nothing OrElse IsDBNull(e.Value) Then Exit Sub
            Dim c = Table_.Columns.Of(Columns(e.ColumnIndex))
            Dim item = If(c Is Nothing, Nothing, c.ValueList.FirstOrDefault(Function(i) CStr(i.Value) = CStr(e.Value)))
            If item IsNot Nothing Then e.Value = item.Text : e.FormattingApplied = True
        End Sub

        Protected Overrides Sub OnDataError(ByVal displayErrorDialogIfNoHandler As Boolean, ByVal e As DataGridViewDataErrorEventArgs)
            e.ThrowException = False
            MyBase.OnDataError(False, e)
        End Sub
#End Region

    End Class

End Namespace
