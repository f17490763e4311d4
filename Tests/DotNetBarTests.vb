Imports DevComponents.DotNetBar
Imports Xunit

Public Class DotNetBarTests
    ''' <summary>The tool strip a shown bar puts its items on.</summary>
    Private Shared Function StripOf(ByVal bar As Bar) As ToolStrip
        Return bar.Controls.OfType(Of ToolStrip)().Single()
    End Function

    <Fact>
    Public Sub ClickOnANestedMenuItemRaisesItsClickAndTheBarsItemClick()
        Dim f As New Form With {.ShowInTaskbar = False}
        Dim bar As New Bar With {.Dock = DockStyle.Top, .MenuBar = True}
        Dim menu As New ButtonItem With {.Name = "mnuBaseInfo", .Text = "Base"}
        Dim group As New ButtonItem With {.Name = "mnuPerson_BaseInfo", .Text = "Persons"}
        Dim person As New ButtonItem With {.Name = "mnuPerson", .Text = "Person"}
        Dim hidden As New ButtonItem With {.Name = "mnuSuperAdmin", .Text = "Admin", .Visible = False}
        bar.Items.AddRange(New BaseItem() {menu, hidden})
        menu.SubItems.AddRange(New BaseItem() {group})
        group.SubItems.AddRange(New BaseItem() {person})
        Dim clicked As New List(Of String)
        AddHandler person.Click, Sub(s, e) clicked.Add("Click " & s.Name)
        AddHandler bar.ItemClick, Sub(s, e) clicked.Add("ItemClick " & s.Name)
        f.Controls.Add(bar)
        f.Show()

        Dim top = StripOf(bar).Items
        Assert.False(top(1).Available)
        Dim shownPerson = CType(CType(top(0), ToolStripMenuItem).DropDownItems(0), ToolStripMenuItem).DropDownItems(0)
        Assert.Equal("Person", shownPerson.Text)
        shownPerson.PerformClick()
        Assert.Equal({"Click mnuPerson", "ItemClick mnuPerson"}, clicked)
        f.Close()
    End Sub

    <Fact>
    Public Sub WindowListShowsTheMdiChildrenAndActivatesTheOneClicked()
        Dim f As New Form With {.ShowInTaskbar = False, .IsMdiContainer = True}
        Dim bar As New Bar With {.Dock = DockStyle.Top}
        bar.Items.Add(New MdiWindowListItem With {.Name = "MdiWindowListItem1"})
        f.Controls.Add(bar)
        f.Show()
        For Each t In {"Persons", "Goods"}
            Dim c As New Form With {.MdiParent = f, .Text = t}
            c.Show()
        Next
        Application.DoEvents()

        Dim shown = StripOf(bar).Items
        Assert.Equal({"Persons", "Goods"}, shown.Cast(Of ToolStripItem)().Select(Function(i) i.Text))
        shown(0).PerformClick()
        Assert.Equal("Persons", f.ActiveMdiChild.Text)
        f.Close()
    End Sub
End Class
