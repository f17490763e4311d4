Imports Xunit
Imports SR_Common

''' <summary>
''' Base information lists, persons to bank accounts: each list window with its FrmNew… form, as the user drives
''' them (the grid toolbar's new / edit / view / delete, the form's save buttons, the where
''' builder), on a database of their own.
''' </summary>
<Collection("DataLayer1")>
Public Class JobsBaseInfo1Tests
    Implements IDisposable

    Private ReadOnly SavedCn As Object = Ui.UseNewDatabase()
    Private ReadOnly SavedSuper As Boolean = PublicVariables.IsSuperUser_Logged

    Public Sub New()
        PublicVariables.IsSuperUser_Logged = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        PublicVariables.IsSuperUser_Logged = SavedSuper
        Ui.UseDatabase(SavedCn)
    End Sub

    Private Shared Function Grid(ByVal F As Form) As Janus.Windows.GridEX.GridEX
        Return CType(Ui.Member(F, "GridEX1"), Janus.Windows.GridEX.GridEX)
    End Function

    Private Shared Sub SetText(ByVal F As Form, ByVal Box As String, ByVal Text As String)
        CType(Ui.Member(F, Box), Control).Text = Text
    End Sub

    Private Shared Function GetText(ByVal F As Form, ByVal Box As String) As String
        Return CType(Ui.Member(F, Box), Control).Text
    End Function

    ''' <summary>
    ''' Presses a list window's toolbar command and does Act on the FrmNew… form it opens, shown
    ''' modal or not; the form is closed after if Act leaves it open.
    ''' </summary>
    Private Shared Sub Drive(Of T As Form)(ByVal S As Form, ByVal Command As String, ByVal Act As Action(Of Form))
        Dim Done As Boolean = False
        Using Tm As New Timer With {.Interval = 50}
            AddHandler Tm.Tick, Sub()
                                    Dim D = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(x) x.Modal)
                                    If D Is Nothing OrElse Done Then Exit Sub
                                    Done = True
                                    Tm.Stop()
                                    Act(D)
                                    If D.Visible Then D.Close()
                                End Sub
            Tm.Start()
            S.GetType().GetMethod("UcGridToolBar1_" & Command & "_Click", Ui.Flags).Invoke(S, New Object() {})
        End Using
        If Done Then Return
        Dim F = Application.OpenForms.OfType(Of T)().Last()
        Act(F)
        If F.Visible Then F.Close()
    End Sub

    ''' <summary>The values of a grid column, top to bottom.</summary>
    Private Shared Function Column(ByVal S As Form, ByVal Name As String) As List(Of String)
        Dim G = Grid(S)
        Return Enumerable.Range(0, G.RowCount).Select(Function(i) G.GetRow(i).Cells(Name).Value.ToString()).ToList()
    End Function

    ''' <summary>Makes the row whose RowName is Name the grid's current row.</summary>
    Private Shared Sub Pick(ByVal S As Form, ByVal Name As String)
        Dim G = Grid(S)
        Assert.True(G.Find(G.CurrentTable.Columns("RowName"), Janus.Windows.GridEX.ConditionOperator.Equal, Name, -1, 1), Name)
    End Sub

    ''' <summary>Searches with the list's where builder: Column containing Text (smart search), or all rows for an empty Text.</summary>
    Private Shared Sub Search(ByVal S As Form, ByVal Column As String, ByVal Text As String)
        Dim W As Object = Ui.Member(S, "ucWhere1")
        Dim Fields As Object = Ui.Member(W, "cboFields")
        Fields.SelectedIndex = If(Text = "", 0, Fields.Items.IndexOf(Grid(S).CurrentTable.Columns(Column).Caption))
        Dim Box As Control = Ui.Member(W, "txtSearch1")
        If Text <> "" Then Assert.True(Box.Visible AndAlso Box.Width > 0, "the search box shows")
        Box.Text = Text
        Assert.Empty(Ui.Press(W, "btnSearch_Click"))
    End Sub

    ''' <summary>Deletes the current row through the toolbar, saying yes; the messages shown.</summary>
    Private Shared Function Delete(ByVal S As Form) As List(Of String)
        Grid(S).SelectedItems.Add(Grid(S).CurrentRow.RowIndex)
        Return Ui.Press(S, "UcGridToolBar1_Delete_Click", "Yes")
    End Function

    ''' <summary>
    ''' The round of a list window: new (a name, and what Fill sets), found by the where builder,
    ''' edited (Check sees the edit form first), viewed, deleted.
    ''' </summary>
    Private Shared Sub Round(Of TS As {Form, New}, TN As Form)(ByVal Fill As Action(Of Form), Optional ByVal Check As Action(Of Form) = Nothing)
        Using S As New TS
            S.Show()
            Search(S, "RowName", "")
            Dim Seed As Integer = Grid(S).RowCount
            Drive(Of TN)(S, "Add", Sub(F)
                                       SetText(F, "txtRowName", "Row one")
                                       If Fill IsNot Nothing Then Fill(F)
                                       Assert.Empty(Ui.Press(F, "btnSaveAndClose_Click"))
                                   End Sub)
            Search(S, "RowName", "Row one")
            Assert.Equal({"Row one"}, Column(S, "RowName"))
            Drive(Of TN)(S, "Edit", Sub(F)
                                        Assert.Equal("Row one", GetText(F, "txtRowName"))
                                        If Check IsNot Nothing Then Check(F)
                                        SetText(F, "txtRowName", "Row two")
                                        Assert.Empty(Ui.Press(F, "btnSaveAndClose_Click"))
                                    End Sub)
            Search(S, "RowName", "")
            Assert.Equal(Seed + 1, Grid(S).RowCount)
            Pick(S, "Row two")
            Drive(Of TN)(S, "View", Sub(F) Assert.Equal("Row two", GetText(F, "txtRowName")))
            Assert.Equal(2, Delete(S).Count)
            Assert.Equal(Seed, Grid(S).RowCount)
        End Using
    End Sub

    ''' <summary>
    ''' Persons: a person's type comes back into the edit form as saved, and a person with no
    ''' opening remainder is saved with the remainder type that says so.
    ''' </summary>
    <Fact>
    Public Sub PersonsRoundKeepsTypeAndRemainderType()
        Using S As New ValroBex.FrmSelectPerson
            S.Show()
            ' The grid toolbar's new, edit, view and delete show something to click though the form gives them no picture.
            Dim Strip = CType(CType(Ui.Member(Ui.Member(S, "UcGridToolBar1"), "ToolBar"), Control).Controls(0), ToolStrip)
            Assert.True(Strip.Items.Cast(Of ToolStripItem)().Take(4).All(Function(i) i.Available AndAlso i.Image IsNot Nothing))
        End Using
        Round(Of ValroBex.FrmSelectPerson, ValroBex.FrmNewPerson)(Nothing,
            Sub(F)
                Assert.Equal(1, CInt(Ui.Member(F, "cboFix_PersonType_ID").SelectedValue))
                Assert.Equal(CInt(Enums.Fix_PersonRemainderType.PersonOE), CInt(Ui.Member(F, "cboFix_PersonRemainderType_ID").SelectedValue))
            End Sub)
    End Sub

    ''' <summary>Persons: after save-and-new of a debtor, the next person, with no balance, is saved as having no remainder.</summary>
    <Fact>
    Public Sub PersonAfterADebtorSavedAndNewHasNoRemainder()
        Using S As New ValroBex.FrmSelectPerson
            S.Show()
            Drive(Of ValroBex.FrmNewPerson)(S, "Add", Sub(F)
                                                          SetText(F, "txtRowName", "Debtor")
                                                          Ui.Member(F, "ucmRemainderTot").Value = 100D
                                                          Ui.Member(F, "cboFix_PersonRemainderType_ID").SelectedValue = 1
                                                          Assert.Empty(Ui.Press(F, "btnSaveAndNew_Click"))
                                                          SetText(F, "txtRowName", "Clear")
                                                          Assert.Empty(Ui.Press(F, "btnSaveAndClose_Click"))
                                                      End Sub)
        End Using
        Dim Saved = SR_DatabaseLayer.DatabaseHelper.GetDataTable(Nothing, Nothing, "SELECT Fix_PersonRemainderType_ID FROM Person WHERE RowName IN ('Debtor', 'Clear') ORDER BY RowID")
        Assert.Equal({1, CInt(Enums.Fix_PersonRemainderType.PersonOE)}, Saved.Rows.Cast(Of DataRow)().Select(Function(r) CInt(r(0))))
    End Sub

    ''' <summary>Person categories.</summary>
    <Fact>
    Public Sub PersonCategoriesRound()
        Round(Of ValroBex.FrmSelectPersonCategory, ValroBex.FrmNewPersonCategory)(Nothing)
    End Sub

    ''' <summary>Measure units.</summary>
    <Fact>
    Public Sub MeasureUnitsRound()
        Round(Of ValroBex.FrmSelectMeasureUnit, ValroBex.FrmNewMeasureUnit)(Nothing)
    End Sub

    ''' <summary>Warehouses.</summary>
    <Fact>
    Public Sub WarehousesRound()
        Round(Of ValroBex.FrmSelectWarehouse, ValroBex.FrmNewWarehouse)(Nothing)
    End Sub

    ''' <summary>Services.</summary>
    <Fact>
    Public Sub ServicesRound()
        Round(Of ValroBex.FrmSelectServices, ValroBex.FrmNewServices)(Sub(F) SetText(F, "txtRowCode", "501"))
    End Sub

    ''' <summary>Bank accounts.</summary>
    <Fact>
    Public Sub BankAccountsRound()
        Round(Of ValroBex.FrmSelectBankAccount, ValroBex.FrmNewBankAccount)(Sub(F) SetText(F, "txtRowCode", "4455"))
    End Sub

    ''' <summary>
    ''' Goods: a good saved with its Iran code beside its barcode, found in the list, then a
    ''' second measure unit (a box of ten) given to it through the good's measure-unit list, whose
    ''' unit picker (in English) shows its select button apart from its clear button, and whose
    ''' pick list shows its select and exit buttons.
    ''' </summary>
    <Fact>
    Public Sub GoodSavedWithItsCodesAndASecondMeasureUnit()
        Assert.True(New SR_DatabaseLayer.Salesroom.MeasureUnit().Insert_("Box", ""))
        Dim Box As Long = CLng(New SR_DatabaseLayer.Salesroom.MeasureUnit().Select_All(Enums.IsActive.Active, "AND RowName = 'Box'").Rows(0)("RowID"))
        Using S As New ValroBex.FrmSelectGood
            S.Show()
            Drive(Of ValroBex.FrmNewGood)(S, "Add", Sub(F)
                                                        SetText(F, "txtRowCode", "1001")
                                                        SetText(F, "txtRowName", "Rice")
                                                        Ui.Member(F, "ucfMain_MeasureUnit_ID").ID = 1
                                                        Ui.Member(F, "ucfDefault_MeasureUnit_ID").ID = 1
                                                        Ui.Member(F, "ucmPurchasePrice").Value = 1000D
                                                        Ui.Member(F, "ucmSalePrice").Value = 1500D
                                                        Dim Codes = Grid(F)
                                                        Assert.True(Codes.Find(Codes.CurrentTable.Columns("RowID"), Janus.Windows.GridEX.ConditionOperator.Equal, 2, -1, 1))
                                                        Codes.CurrentRow.Cells("RowCode").Value = "IR-5"
                                                        Assert.Empty(Ui.Press(F, "btnSaveAndClose_Click"))
                                                    End Sub)
            Search(S, "RowName", "")
            Assert.Equal({"Rice"}, Column(S, "RowName"))
            Assert.Equal({"1001"}, Column(S, "RowCode"))
            Assert.Equal({"IR-5"}, Column(S, "IranCode"))
            Drive(Of ValroBex.FrmNewGood)(S, "Edit", Sub(F)
                                                         Assert.Equal(1.0, CDbl(Ui.Member(F, "ucfMain_MeasureUnit_ID").ReturnId))
                                                         Assert.Equal(1000D, CDec(Ui.Member(F, "ucmPurchasePrice").Value))
                                                         Assert.Contains("IR-5", Column(F, "RowCode"))
                                                     End Sub)
            Ui.Press(S, "btnGoodMeasureUnit_Click")
            Using U = Application.OpenForms.OfType(Of ValroBex.FrmSelectGoodMeasureUnit)().Last()
                Drive(Of ValroBex.FrmNewGoodMeasureUnit)(U, "Add", Sub(F)
                                                                       Dim Picker As Control = Ui.Member(F, "ucfMeasureUnit_ID")
                                                                       Assert.False(CType(Ui.Member(Picker, "btnSelect"), Control).Bounds.IntersectsWith(CType(Ui.Member(Picker, "btnClear"), Control).Bounds))
                                                                       Using K As New MelriRia.FrmForienKeySelector With {.CurrentLanguage = MelriRia.Enums.Language.English}
                                                                           Dim R As Control = Ui.Member(K, "btnReturn"), X As Control = Ui.Member(K, "btnExit")
                                                                           Assert.True(K.ClientRectangle.Contains(R.Bounds) AndAlso K.ClientRectangle.Contains(X.Bounds) AndAlso Not R.Bounds.IntersectsWith(X.Bounds))
                                                                       End Using
                                                                       Ui.Member(F, "ucfMeasureUnit_ID").ID = Box
                                                                       SetText(F, "txtTransformRatio", "10")
                                                                       Ui.Member(F, "ucmPurchasePrice").Value = 10000D
                                                                       Ui.Member(F, "ucmSalePrice").Value = 15000D
                                                                       Assert.Empty(Ui.Press(F, "btnSaveAndClose_Click"))
                                                                   End Sub)
                Assert.Equal({Box.ToString()}, Column(U, "MeasureUnit_ID"))
                Assert.Equal(10D, CDec(Column(U, "TransformRatio")(0)))
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Good categories, the tree: a category under another shows under it, and the tree's
    ''' command opens the list of the chosen category's children.
    ''' </summary>
    <Fact>
    Public Sub GoodCategoryTreeNestsAndOpensTheChildrenList()
        Dim C As New SR_DatabaseLayer.Salesroom.GoodCategory
        Assert.True(C.Insert_(-1, "1", "Food", ""))
        Dim Food As Long = CLng(C.Select_All_(Enums.IsActive.All, -1, "").Rows(0)("RowID"))
        Assert.True(C.Insert_(Food, "1", "Rice", ""))
        Using T As New ValroBex.FrmTreeGoodCategory
            T.Show()
            Dim Tree As TreeView = Ui.Member(T, "TreeView1")
            Dim Root = Tree.Nodes(0)
            Assert.Equal({"1 - Food"}, Root.Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text))
            Assert.Equal({"1 - Rice"}, Root.Nodes(0).Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text))
            Tree.SelectedNode = Root.Nodes(0)
            Ui.Press(T, "btnShowAccountTreeForm_Click")
            Using L = Application.OpenForms.OfType(Of ValroBex.FrmSelectGoodCategory)().Last()
                Assert.Equal({"Rice"}, Column(L, "RowName"))
            End Using
        End Using
    End Sub

    ''' <summary>Good categories: new from a category's list of children makes a child of it.</summary>
    <Fact>
    Public Sub GoodCategoryMadeFromTheChildrenListIsAChild()
        Dim C As New SR_DatabaseLayer.Salesroom.GoodCategory
        Assert.True(C.Insert_(-1, "1", "Food", ""))
        Dim Food As Long = CLng(C.Select_All_(Enums.IsActive.All, -1, "").Rows(0)("RowID"))
        Using S As New ValroBex.FrmSelectGoodCategory With {.GoodCategory_ID_ = Food}
            S.Show()
            Drive(Of ValroBex.FrmNewGoodCategory)(S, "Add", Sub(F)
                                                                Assert.Equal("Food", CType(Ui.Member(F, "ucfGoodCategory"), MelriRia.ucFKSelector).ReturnDesc)
                                                                SetText(F, "txtRowName", "Rice")
                                                                Assert.Empty(Ui.Press(F, "btnSaveAndClose_Click"))
                                                            End Sub)
            Assert.Equal({"Rice"}, Column(S, "RowName"))
        End Using
    End Sub

    ''' <summary>
    ''' Production formulas: a product's formula entered through the products list (new opens
    ''' the product's formula list, whose new takes a primary good and its amount) makes it a
    ''' product in that list; deleting the product there takes its formula away.
    ''' </summary>
    <Fact>
    Public Sub ProductionFormulaMakesAProductAndGoesWithIt()
        Dim G As New SR_DatabaseLayer.Salesroom.Good
        Assert.True(G.Insert_(Main_MeasureUnit_ID:=1, Default_MeasureUnit_ID:=1, RowCode:="1", RowName:="Bread"))
        Assert.True(G.Insert_(Main_MeasureUnit_ID:=1, Default_MeasureUnit_ID:=1, RowCode:="2", RowName:="Flour"))
        Dim Id = Function(Name As String) CLng(G.Select_All(Enums.IsActive.All, "AND RowName = '" & Name & "'").Rows(0)("RowID"))
        Using P As New ValroBex.FrmSelectGood_Products
            P.Show()
            Assert.Equal(0, Grid(P).RowCount)
            Assert.Empty(Ui.Press(P, "UcGridToolBar1_Add_Click"))
            Using S = Application.OpenForms.OfType(Of ValroBex.FrmSelectProductionFormula)().Last()
                Ui.Member(S, "ucfGood").ID = Id("Bread")
                Drive(Of ValroBex.FrmNewProductionFormula)(S, "Add", Sub(F)
                                                                         Ui.Member(F, "ucfGood").ID = Id("Flour")
                                                                         SetText(F, "txtConsumeValue", "0.5")
                                                                         Assert.Empty(Ui.Press(F, "btnSaveAndClose_Click"))
                                                                     End Sub)
                Assert.Equal(1, Grid(S).RowCount)
            End Using
            Ui.Press(P, "Fill_Grid")
            Assert.Equal({"Bread"}, Column(P, "Product_Good_ID_N"))
            Assert.Equal(2, Delete(P).Count)
            Assert.Equal(0, Grid(P).RowCount)
            Assert.Equal(0, New SR_DatabaseLayer.Salesroom.ProductionFormula().Select_ProductionFormula(Id("Bread"), "").Rows.Count)
        End Using
    End Sub

    ''' <summary>
    ''' The rules a good rests on: a sale price under the purchase price is saved only when the
    ''' user confirms it; a second measure unit needs a ratio over one, may not be the main unit
    ''' and is given to a good once.
    ''' </summary>
    <Fact>
    Public Sub GoodPricesAndSecondUnitsAreChecked()
        Dim G As New SR_DatabaseLayer.Salesroom.Good
        Dim Goods = Function() G.Select_All(Enums.IsActive.All, "").Rows.Count
        Using F As New ValroBex.FrmNewGood
            F.Show()
            SetText(F, "txtRowCode", "1001")
            SetText(F, "txtRowName", "Rice")
            Ui.Member(F, "ucfMain_MeasureUnit_ID").ID = 1
            Ui.Member(F, "ucfDefault_MeasureUnit_ID").ID = 1
            Ui.Member(F, "ucmPurchasePrice").Value = 2000D
            Ui.Member(F, "ucmSalePrice").Value = 1500D
            Assert.Single(Ui.Press(F, "btnSaveAndNew_Click", "No"))
            Assert.Equal(0, Goods())
            Assert.Single(Ui.Press(F, "btnSaveAndNew_Click", "Yes"))
            Assert.Equal(1, Goods())
        End Using
        Assert.True(New SR_DatabaseLayer.Salesroom.MeasureUnit().Insert_("Box", ""))
        Dim Box As Long = CLng(New SR_DatabaseLayer.Salesroom.MeasureUnit().Select_All(Enums.IsActive.Active, "AND RowName = 'Box'").Rows(0)("RowID"))
        Dim Units = Function() New SR_DatabaseLayer.Salesroom.GoodMeasureUnit().Select_All(Enums.IsActive.All, "").Rows.Count
        Dim Try_ = Function(Unit As Long, Ratio As String) As List(Of String)
                       Using F As New ValroBex.FrmNewGoodMeasureUnit
                           F.Good_ID = CLng(G.Select_All(Enums.IsActive.All, "").Rows(0)("RowID"))
                           F.Show()
                           Ui.Member(F, "ucfMeasureUnit_ID").ID = Unit
                           SetText(F, "txtTransformRatio", Ratio)
                           Return Ui.Press(F, "btnSaveAndNew_Click")
                       End Using
                   End Function
        Assert.Single(Try_(Box, "1"))
        Assert.Single(Try_(1, "10"))
        Assert.Equal(0, Units())
        Assert.Empty(Try_(Box, "10"))
        Assert.Equal(1, Units())
        Assert.Single(Try_(Box, "12"))
        Assert.Equal(1, Units())
    End Sub

    ''' <summary>A warehouse made inactive in its edit form leaves the list of active ones and shows among the inactive.</summary>
    <Fact>
    Public Sub WarehouseMadeInactiveMovesToTheInactiveList()
        Using S As New ValroBex.FrmSelectWarehouse
            S.Show()
            Drive(Of ValroBex.FrmNewWarehouse)(S, "Add", Sub(F)
                                                             SetText(F, "txtRowName", "Store B")
                                                             Assert.Empty(Ui.Press(F, "btnSaveAndClose_Click"))
                                                         End Sub)
            Pick(S, "Store B")
            Drive(Of ValroBex.FrmNewWarehouse)(S, "Edit", Sub(F)
                                                              Ui.Member(F, "chkIsActive").Checked = False
                                                              Assert.Empty(Ui.Press(F, "btnSaveAndClose_Click"))
                                                          End Sub)
            Assert.DoesNotContain("Store B", Column(S, "RowName"))
            Dim Active As ComboBox = Ui.Member(S, "cboIsActive_Warehouse")
            Active.SelectedIndex = 1
            Assert.Equal({"Store B"}, Column(S, "RowName"))
            Active.SelectedIndex = 0
        End Using
    End Sub

    ''' <summary>The measure unit the system defines is not deleted; the user is told so.</summary>
    <Fact>
    Public Sub MeasureUnitOfTheSystemIsNotDeleted()
        Using S As New ValroBex.FrmSelectMeasureUnit
            S.Show()
            Dim Seed As Integer = Grid(S).RowCount
            Pick(S, "عدد")
            Assert.Single(Delete(S))
            Assert.Equal(Seed, Grid(S).RowCount)
        End Using
    End Sub

    ''' <summary>Good categories (the list).</summary>
    <Fact>
    Public Sub GoodCategoriesRound()
        Round(Of ValroBex.FrmSelectGoodCategory, ValroBex.FrmNewGoodCategory)(Sub(F) SetText(F, "txtRowCode", "7"))
    End Sub
End Class
