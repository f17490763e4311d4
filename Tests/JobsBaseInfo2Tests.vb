Imports Xunit
Imports SR_Common

''' <summary>
''' Base information lists V11 to V19: each list window with its FrmNew… form, as the user drives
''' them (toolbar new / edit / delete, the form's save buttons), on a database of their own.
''' </summary>
<Collection("DataLayer1")>
Public Class JobsBaseInfo2Tests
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

    Private Shared Function Grid(ByVal S As Form) As Janus.Windows.GridEX.GridEX
        Return CType(Ui.Member(S, "GridEX1"), Janus.Windows.GridEX.GridEX)
    End Function

    Private Shared Sub SetText(ByVal F As Form, ByVal Box As String, ByVal Text As String)
        CType(Ui.Member(F, Box), Control).Text = Text
    End Sub

    ''' <summary>Presses a list window's toolbar command and gives back the FrmNew… form it opened.</summary>
    Private Shared Function Open(Of T As Form)(ByVal S As Form, ByVal Command As String) As T
        Dim Shown = Ui.Press(S, "UcGridToolBar1_" & Command & "_Click")
        Assert.Empty(Shown)
        Return Application.OpenForms.OfType(Of T)().Last()
    End Function

    ''' <summary>
    ''' The whole round of a list window: new (name and the other boxes filled by Fill), the row in
    ''' the grid, edit of its name, view, delete with its confirmation.
    ''' </summary>
    Private Shared Sub Round(Of TS As {Form, New}, TN As Form)(ByVal Fill As Action(Of Form))
        Using S As New TS
            S.Show()
            Dim Seed As Integer = Grid(S).RowCount
            Dim F = Open(Of TN)(S, "Add")
            SetText(F, "txtRowName", "Row one")
            If Fill IsNot Nothing Then Fill(F)
            Assert.Empty(Ui.Press(F, "btnSaveAndClose_Click"))
            Assert.Equal(Seed + 1, Grid(S).RowCount)
            Assert.True(Find(S, "Row one"))
            F = Open(Of TN)(S, "Edit")
            Assert.Equal("Row one", CType(Ui.Member(F, "txtRowName"), Control).Text)
            SetText(F, "txtRowName", "Row two")
            Assert.Empty(Ui.Press(F, "btnSaveAndClose_Click"))
            Assert.Equal("Row two", Grid(S).CurrentRow.Cells("RowName").Value)
            F = Open(Of TN)(S, "View")
            Assert.Equal("Row two", CType(Ui.Member(F, "txtRowName"), Control).Text)
            F.Close()
            Grid(S).SelectedItems.Add(Grid(S).CurrentRow.RowIndex)
            Dim Shown = Ui.Press(S, "UcGridToolBar1_Delete_Click", "Yes")
            Assert.Equal(2, Shown.Count)
            Assert.Equal(Seed, Grid(S).RowCount)
            Assert.False(Find(S, "Row two"))
        End Using
    End Sub

    Private Shared Function Find(ByVal S As Form, ByVal Name As String) As Boolean
        Dim G = Grid(S)
        Return G.Find(G.CurrentTable.Columns("RowName"), Janus.Windows.GridEX.ConditionOperator.Equal, Name, -1, 1)
    End Function

    ''' <summary>V12 coffers: new, edit, view and delete through FrmNewCoffer.</summary>
    <Fact>
    Public Sub CofferListNewEditDelete()
        Round(Of ValroBex.FrmSelectCoffer, ValroBex.FrmNewCoffer)(Nothing)
    End Sub

    <Fact>
    Public Sub CodingSystems()
        Round(Of ValroBex.FrmSelectCodingSystems, ValroBex.FrmNewCodingSystems)(Nothing)
    End Sub

    <Fact>
    Public Sub DiscountGroupPerson()
        Round(Of ValroBex.FrmSelectDiscountGroupPerson, ValroBex.FrmNewDiscountGroupPerson)(Sub(F) SetText(F, "txtDiscountPercent", "12.5"))
    End Sub

    <Fact>
    Public Sub DiscountGroupGood()
        Round(Of ValroBex.FrmSelectDiscountGroupGood, ValroBex.FrmNewDiscountGroupGood)(Sub(F) SetText(F, "txtDiscountPercent", "12.5"))
    End Sub

    <Fact>
    Public Sub TaxGroupGood()
        Round(Of ValroBex.FrmSelectTaxGroupGood, ValroBex.FrmNewTaxGroupGood)(Sub(F) SetText(F, "txtTaxPercent", "9"))
    End Sub

    <Fact>
    Public Sub InvoiceIncrease()
        Round(Of ValroBex.FrmSelectInvoiceIncrease, ValroBex.FrmNewInvoiceIncrease)(Nothing)
    End Sub

    <Fact>
    Public Sub InvoiceDecrease()
        Round(Of ValroBex.FrmSelectInvoiceDecrease, ValroBex.FrmNewInvoiceDecrease)(Nothing)
    End Sub

    <Fact>
    Public Sub NumPadCategory()
        Round(Of ValroBex.FrmSelectGoodNumPadCategory, ValroBex.FrmNewGoodNumPadCategory)(Nothing)
    End Sub

    <Fact>
    Public Sub ExpenseType()
        Round(Of ValroBex.FrmSelectExpenseType, ValroBex.FrmNewExpenseType)(Nothing)
    End Sub
End Class
