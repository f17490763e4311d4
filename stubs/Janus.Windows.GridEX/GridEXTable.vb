' Stand-in for the GridEX grid's table and columns: each column stands on one DataGridView column.
' A layout is kept as text (XML) listing the columns with their captions, visibility, widths,
' formats and value lists.

Imports System.Xml.Linq

Namespace Janus.Windows.GridEX

    Public Class GridEXTable
        Friend ReadOnly Grid As GridEX
        Public ReadOnly Property Columns As GridEXColumnCollection
        ''' <summary>True when the columns came from a layout, not from the data.</summary>
        Private FromLayout As Boolean

        Friend Sub New(ByVal grid As GridEX)
            Me.Grid = grid
            Columns = New GridEXColumnCollection(Me)
        End Sub

        ''' <summary>
        ''' A new list is built on every read and holds at most the one column the DataGridView
        ''' sorts by, so adding to it sorts nothing; GridEX keeps a GridEXSortKeyCollection that can
        ''' hold several keys, and changing it re-sorts the grid.
        ''' </summary>
        Public ReadOnly Property SortKeys As List(Of GridEXSortKey)
            Get
                Dim keys As New List(Of GridEXSortKey)
                If Grid.SortedColumn IsNot Nothing Then keys.Add(New GridEXSortKey With {.Column = Columns.Of(Grid.SortedColumn)})
                Return keys
            End Get
        End Property

        Friend Sub Clear()
            Grid.Columns.Clear()
            Columns.List.Clear()
            FromLayout = False
        End Sub

        ''' <summary>Fits the columns to a table: with no layout the data's own columns are shown.</summary>
        Friend Sub Bind(ByVal t As DataTable)
            If t Is Nothing Then Exit Sub
            If Not FromLayout Then
                For Each c In Columns.List.ToArray()
                    If Not t.Columns.Contains(c.DataMember) Then Grid.Columns.Remove(c.Col) : Columns.List.Remove(c)
                Next
                For Each dc As DataColumn In t.Columns
                    If Columns(dc.ColumnName) Is Nothing Then Columns.Add(dc.ColumnName, dc.Caption, dc.ColumnName, dc.DataType, Nothing, False)
                Next
            End If
            For Each c In Columns.List
                If t.Columns.Contains(c.DataMember) Then c.DataType = t.Columns(c.DataMember).DataType
            Next
        End Sub

        Friend Function ToLayoutString() As String
            Return New XElement("GridEXLayoutData", New XElement("RootTable", Columns.List.Select(Function(c) New XElement("Column",
                New XAttribute("Key", c.Key), New XAttribute("Caption", c.Caption), New XAttribute("DataMember", c.DataMember),
                New XAttribute("DataType", If(c.DataType Is Nothing, "", c.DataType.FullName)), New XAttribute("Visible", c.Visible),
                New XAttribute("Width", c.Width), New XAttribute("Position", c.Col.DisplayIndex), New XAttribute("FormatString", c.FormatString),
                New XAttribute("EditType", c.EditType), New XAttribute("ButtonStyle", c.ButtonStyle), New XAttribute("ShowInFieldChooser", c.ShowInFieldChooser),
                c.ValueList.Select(Function(i) New XElement("ValueItem", New XAttribute("Value", i.Value), New XAttribute("Text", i.Text))))))).ToString()
        End Function

        Friend Sub FromLayoutString(ByVal text As String)
            Clear()
            Dim cols = XElement.Parse(text).Element("RootTable").Elements("Column").ToList()
            For Each x In cols
                Dim a = Function(n As String) If(x.Attribute(n) Is Nothing, "", x.Attribute(n).Value)
                Dim items = x.Elements("ValueItem").Select(Function(i) New GridEXValueListItem(i.Attribute("Value").Value, i.Attribute("Text").Value)).ToList()
                Dim c = Columns.Add(a("Key"), a("Caption"), a("DataMember"), If(a("DataType") = "", Nothing, Type.GetType(a("DataType"))), items, a("ButtonStyle") = "ButtonCell")
                If a("Visible") <> "" Then c.Visible = CBool(a("Visible"))
                If a("Width") <> "" Then c.Width = CInt(a("Width"))
                If a("EditType") <> "" Then c.EditType = [Enum].Parse(GetType(EditType), a("EditType"))
                If a("ShowInFieldChooser") <> "" Then c.ShowInFieldChooser = CBool(a("ShowInFieldChooser"))
                c.FormatString = a("FormatString")
            Next
            For i = 0 To cols.Count - 1
                If cols(i).Attribute("Position") IsNot Nothing Then Columns(i).Col.DisplayIndex = Math.Min(CInt(cols(i).Attribute("Position").Value), cols.Count - 1)
            Next
            FromLayout = True
        End Sub
    End Class

    Public Class GridEXColumnCollection
        Implements IEnumerable(Of GridEXColumn)
        Private ReadOnly Table As GridEXTable
        Friend ReadOnly List As New List(Of GridEXColumn)

        Friend Sub New(ByVal table As GridEXTable)
            Me.Table = table
        End Sub

        ''' <summary>
        ''' The column with this key (any letter case), or Nothing. Before any data is bound the columns a
        ''' designer layout would hold are asked for by key: such a column is made then, bound later to the
        ''' data's column of that name.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal key As String) As GridEXColumn
            Get
                Dim c = List.FirstOrDefault(Function(x) String.Equals(x.Key, key, StringComparison.OrdinalIgnoreCase))
                If c Is Nothing AndAlso Table.Grid.DataTable Is Nothing AndAlso Not String.IsNullOrEmpty(key) Then c = Add(key, key, key, Nothing, Nothing, False)
                Return c
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As GridEXColumn
            Get
                Return List(index)
            End Get
        End Property

        Friend Function [Of](ByVal col As DataGridViewColumn) As GridEXColumn
            Return List.FirstOrDefault(Function(c) c.Col Is col)
        End Function

        ''' <summary>Adds a column: a drop-down when it has a value list, a button when it has a button, a check box for Boolean data.</summary>
        Friend Function Add(ByVal key As String, ByVal caption As String, ByVal dataMember As String, ByVal type As Type, ByVal items As List(Of GridEXValueListItem), ByVal button As Boolean) As GridEXColumn
            Dim col As DataGridViewColumn
            If button Then
                col = New DataGridViewButtonColumn
            ElseIf items IsNot Nothing AndAlso items.Count > 0 Then
                col = New DataGridViewComboBoxColumn With {.DisplayMember = "Text", .ValueMember = "Value", .DisplayStyle = DataGridViewComboBoxDisplayStyle.ComboBox}
            ElseIf type Is GetType(Boolean) Then
                col = New DataGridViewCheckBoxColumn
            Else
                col = New DataGridViewTextBoxColumn
            End If
            col.Name = key
            col.HeaderText = caption
            col.DataPropertyName = dataMember
            col.SortMode = If(Table.Grid.AutomaticSort, DataGridViewColumnSortMode.Automatic, DataGridViewColumnSortMode.NotSortable)
            Table.Grid.Columns.Add(col)
            Dim c As New GridEXColumn(Table, col) With {.DataType = type, .ButtonStyle = If(button, ButtonStyle.ButtonCell, ButtonStyle.NoButton)}
            If items IsNot Nothing Then c.ValueList.AddRange(items) : c.ValueList.Refresh()
            List.Add(c)
            Return c
        End Function

        Public Function GetEnumerator() As IEnumerator(Of GridEXColumn) Implements IEnumerable(Of GridEXColumn).GetEnumerator
            Return List.ToList().GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    Public Class GridEXColumn
        Private ReadOnly Table As GridEXTable
        Friend ReadOnly Col As DataGridViewColumn
        Public ReadOnly Property ValueList As GridEXValueList
        Public Property DataType As Type
        Public Property ShowInFieldChooser As Boolean = True
        ''' <summary>
        ''' Only the button flag given to Add picks a button column, so setting ButtonStyle later
        ''' leaves the cells as they are; GridEX shows or hides the cell button when this property
        ''' changes.
        ''' </summary>
        Public Property ButtonStyle As ButtonStyle
        Public Property RightToLeft As RightToLeft

        Friend Sub New(ByVal table As GridEXTable, ByVal col As DataGridViewColumn)
            Me.Table = table
            Me.Col = col
            ValueList = New GridEXValueList With {.Column = col}
        End Sub

        Public ReadOnly Property Key As String
            Get
                Return Col.Name
            End Get
        End Property

        Public Property Caption As String
            Get
                Return Col.HeaderText
            End Get
            Set(value As String)
                Col.HeaderText = value
            End Set
        End Property

        Public Property DataMember As String
            Get
                Return Col.DataPropertyName
            End Get
            Set(value As String)
                Col.DataPropertyName = value
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return Col.Visible
            End Get
            Set(value As Boolean)
                Col.Visible = value
            End Set
        End Property

        Public Property Width As Integer
            Get
                Return Col.Width
            End Get
            Set(value As Integer)
                Col.Width = value
            End Set
        End Property

        Public Property FormatString As String
            Get
                Return Col.DefaultCellStyle.Format
            End Get
            Set(value As String)
                Col.DefaultCellStyle.Format = value
            End Set
        End Property

        Private EditType_ As EditType
        Public Property EditType As EditType
            Get
                Return EditType_
            End Get
            Set(value As EditType)
                EditType_ = value
                If value = EditType.NoEdit OrElse Not Table.Grid.ReadOnly Then Col.ReadOnly = (value = EditType.NoEdit)
            End Set
        End Property

        Public Property MaxLength As Integer
            Get
                Dim t = TryCast(Col, DataGridViewTextBoxColumn)
                Return If(t Is Nothing, 0, t.MaxInputLength)
            End Get
            Set(value As Integer)
                Dim t = TryCast(Col, DataGridViewTextBoxColumn)
                If t IsNot Nothing AndAlso value > 0 Then t.MaxInputLength = value
            End Set
        End Property

        Public ReadOnly Property DataTypeCode As TypeCode
            Get
                Return If(DataType Is Nothing, TypeCode.Empty, Type.GetTypeCode(DataType))
            End Get
        End Property

        Public ReadOnly Property Index As Integer
            Get
                Return Table.Columns.List.IndexOf(Me)
            End Get
        End Property

        Public ReadOnly Property SortOrder As SortOrder
            Get
                If Table.Grid.SortedColumn IsNot Col Then Return SortOrder.None
                Return If(Table.Grid.SortOrder = System.Windows.Forms.SortOrder.Descending, SortOrder.Descending, SortOrder.Ascending)
            End Get
        End Property
    End Class

    Public Class GridEXSortKey
        Public Property Column As GridEXColumn
    End Class

    Public Class GridEXValueListItem
        Public Property Value As Object
        Private Text_ As String
        Friend List As GridEXValueList

        Public Sub New(ByVal value As Object, ByVal text As String)
            Me.Value = value
            Text_ = text
        End Sub

        Public Property Text As String
            Get
                Return Text_
            End Get
            Set(value As String)
                Text_ = value
                If List IsNot Nothing Then List.Refresh()
            End Set
        End Property
    End Class

    ''' <summary>The items a column's drop-down offers: each keeps a value and shows its text.</summary>
    Public Class GridEXValueList
        Inherits List(Of GridEXValueListItem)
        Friend Column As DataGridViewColumn

        Friend Sub Refresh()
            For Each i In Me
                i.List = Me
            Next
            Dim cb = TryCast(Column, DataGridViewComboBoxColumn)
            If cb Is Nothing Then Exit Sub
            cb.DataSource = Nothing
            cb.DisplayMember = "Text"
            cb.ValueMember = "Value"
            cb.DataSource = ToArray()
        End Sub
    End Class

End Namespace
