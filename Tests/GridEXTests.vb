Imports Janus.Windows.GridEX
Imports Xunit

Public Class GridEXTests
    Private Shared Function Goods() As DataTable
        Dim t As New DataTable
        t.Columns.Add("RowID", GetType(Long))
        t.Columns.Add("RowName", GetType(String))
        t.Columns.Add("Price", GetType(Decimal))
        t.Rows.Add(1, "Tea", 10D)
        t.Rows.Add(2, "Rice", 25D)
        t.Rows.Add(3, "Salt", 5D)
        Return t
    End Function

    ''' <summary>A grid on a shown form, bound to the data (rows are made once the grid has a binding context).</summary>
    Private Shared Function Shown(ByVal data As Object, Optional ByVal layout As GridEXLayout = Nothing) As GridEX
        Dim f As New Form With {.ShowInTaskbar = False}
        Dim g As New GridEX
        If layout IsNot Nothing Then g.DesignTimeLayout = layout
        f.Controls.Add(g)
        f.Show()
        g.DataSource = data
        Return g
    End Function

    <Fact>
    Public Sub NoLayoutShowsTheDataRowsAndColumns()
        Dim g = Shown(Goods(), New GridEXLayout)
        Assert.Equal(3, g.RowCount)
        Assert.Equal({"RowID", "RowName", "Price"}, g.CurrentTable.Columns.Select(Function(c) c.Caption).ToArray())
        Assert.Equal("Rice", g.GetRow(1).Cells("rowname").Value)
        g.FindForm().Dispose()
    End Sub

    <Fact>
    Public Sub MoveToMakesTheCurrentRowAndFindMovesToTheMatch()
        Dim g = Shown(Goods().DefaultView)
        g.MoveTo(2)
        Assert.Equal(2, g.CurrentRow.RowIndex)
        Assert.Equal("Salt", g.CurrentRow.Cells("RowName").Value)
        Assert.True(g.Find(g.CurrentTable.Columns("RowID"), ConditionOperator.Equal, 2, -1, 1))
        Assert.Equal("Rice", g.CurrentRow.Cells("RowName").Value)
        Assert.False(g.Find(g.CurrentTable.Columns("RowID"), ConditionOperator.Equal, 9, -1, 1))
        Assert.Equal(40D, g.GetTotalRow().Cells("Price").Value)
        g.FindForm().Dispose()
    End Sub

    <Fact>
    Public Sub SavedLayoutKeepsCaptionsAndVisibility()
        Dim g = Shown(Goods())
        g.CurrentTable.Columns("RowName").Caption = "Name"
        g.CurrentTable.Columns("RowID").Visible = False
        Dim text = g.GetLayout().LayoutString
        g.FindForm().Dispose()

        Dim other = Goods()
        other.Columns.Add("Extra", GetType(String))
        Dim h = Shown(other, New GridEXLayout With {.LayoutString = text})
        Assert.Equal("Name", h.CurrentTable.Columns("RowName").Caption)
        Assert.False(h.CurrentTable.Columns("RowID").Visible)
        Assert.Null(h.CurrentTable.Columns("Extra"))
        Assert.Equal(1L, h.GetRow(0).Cells("RowID").Value)
        h.FindForm().Dispose()

        ' a layout loaded over a bound grid (as a saved one is) shows the data under its columns
        Dim k = Shown(Goods())
        k.LoadLayout(New GridEXLayout With {.LayoutString = text})
        Assert.Equal("Name", k.Columns("RowName").HeaderText)
        Assert.Equal("Rice", k.Rows(1).Cells("RowName").Value)
        k.FindForm().Dispose()
    End Sub

    <Fact>
    Public Sub SelectedItemsFollowTheGridOrder()
        Dim g = Shown(Goods())
        g.SelectionMode = Janus.Windows.GridEX.SelectionMode.MultipleSelection
        g.ClearSelection()
        g.SelectedItems.Add(2)
        g.SelectedItems.Add(0)
        Assert.Equal({"Tea", "Salt"}, g.SelectedItems.Select(Function(i) CStr(i.GetRow.Cells("RowName").Value)).ToArray())
        g.FindForm().Dispose()
    End Sub

    <Fact>
    Public Sub EditedCellRaisesCellUpdatedOnceAndItsHandlerMayRebind()
        Dim g = Shown(Goods())
        Dim updated As New List(Of String)
        AddHandler g.CellUpdated, Sub(s, e)
                                      updated.Add(e.Column.Key & "=" & CStr(g.CurrentRow.Cells("Price").Value))
                                      g.DataSource = Goods()
                                  End Sub
        g.MoveTo(1)
        g.CurrentColumn = g.CurrentTable.Columns("Price")
        g.BeginEdit(True)
        g.EditingControl.Text = "30"
        g.EndEdit()
        Assert.Equal({"Price=30"}, updated.ToArray())
        Assert.Equal(25D, g.GetRow(1).Cells("Price").Value)
        g.FindForm().Dispose()
    End Sub

    <Fact>
    Public Sub ValueListColumnShowsTheTextOfItsValue()
        Dim t As New DataTable
        t.Columns.Add("Condition", GetType(String))
        t.Rows.Add("Contain")
        Dim g = Shown(t, New GridEXLayout With {.LayoutString = "<GridEXLayoutData><RootTable><Column Key=""Condition"" DataMember=""Condition"">" &
            "<ValueItem Value=""Equel"" Text=""Equal"" /><ValueItem Value=""Contain"" Text=""Contains"" /></Column></RootTable></GridEXLayoutData>"})
        g.CurrentTable.Columns("Condition").ValueList.Item(1).Text = "Has"
        Assert.Equal("Has", g.Rows(0).Cells(0).FormattedValue)
        Assert.Equal("Contain", g.GetRow(0).Cells("Condition").Value)
        g.FindForm().Dispose()
    End Sub
End Class
