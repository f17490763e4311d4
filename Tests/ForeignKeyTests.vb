Imports Xunit
Imports SR_Common

''' <summary>
''' The database refuses to delete a row that other rows point at (Schema.sql's REFERENCES): a list
''' window's delete shows the program's words for it and keeps the row; a row nothing uses goes.
''' </summary>
<Collection("DataLayer1")>
Public Class ForeignKeyTests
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

    ''' <summary>Selects the row of that name in the list and presses delete, answering Yes; gives back what was shown.</summary>
    Private Shared Function Delete(ByVal S As Form, ByVal Name As String) As List(Of String)
        Dim G = CType(Ui.Member(S, "GridEX1"), Janus.Windows.GridEX.GridEX)
        Assert.True(G.Find(G.CurrentTable.Columns("RowName"), Janus.Windows.GridEX.ConditionOperator.Equal, Name, -1, 1))
        G.SelectedItems.Add(G.CurrentRow.RowIndex)
        Return Ui.Press(S, "UcGridToolBar1_Delete_Click", "Yes")
    End Function

    Private Shared Function Names(ByVal S As Form) As List(Of String)
        Dim G = CType(Ui.Member(S, "GridEX1"), Janus.Windows.GridEX.GridEX)
        Return Enumerable.Range(0, G.RowCount).Select(Function(i) G.GetRow(i).Cells("RowName").Value.ToString()).ToList()
    End Function

    ''' <summary>
    ''' Coffers: the coffer the administrator's settings name (the seed one) is refused with the
    ''' message and stays; a new coffer nothing uses is deleted.
    ''' </summary>
    <Fact>
    Public Sub UsedCofferIsKeptAndUnusedOneDeleted()
        Assert.True(New SR_DatabaseLayer.Salesroom.Coffer().Insert_("Coffer two", ""))
        Using S As New ValroBex.FrmSelectCoffer
            S.Show()
            Assert.Equal({"تائید حذف", "خطا"}, Delete(S, "صندوق اصلی").Select(Function(m) m.Split(":"c)(0)))
        End Using
        ' The error the list showed, as the data layer tells it.
        Assert.False(New SR_DatabaseLayer.Salesroom.Coffer().Delete_(1))
        Assert.Equal("این اطلاعات در جای دیگری به کار رفته است و حذف یا تغییر آن ممکن نیست", PublicVariables.LastErrorDesc_)
        Using S As New ValroBex.FrmSelectCoffer
            S.Show()
            Assert.Contains("صندوق اصلی", Names(S))
            Dim Shown = Delete(S, "Coffer two")
            Assert.Equal(2, Shown.Count)
            Assert.DoesNotContain("Coffer two", Names(S))
            Assert.Contains("صندوق اصلی", Names(S))
        End Using
    End Sub

    ''' <summary>
    ''' Goods: a good an invoice line uses is refused, and the measure units the data layer
    ''' deleted before it come back with the list's rollback. Once the invoice is deleted (its lines
    ''' before its header) the good goes, its units with it.
    ''' </summary>
    <Fact>
    Public Sub UsedGoodIsKeptWithItsUnitsUntilItsInvoiceGoes()
        Dim G As New SR_DatabaseLayer.Salesroom.Good, Units As New SR_DatabaseLayer.Salesroom.GoodMeasureUnit
        Assert.True(G.Insert_(-1, 1, 1, 1, "10", "Good one"))
        Dim GoodID = G.Get_RowID(Enums.IsActive.All, 1, "10")
        Assert.True(New SR_DatabaseLayer.Salesroom.MeasureUnit().Insert_("Box", ""))
        Assert.True(Units.Insert_(GoodID, 2, 12, 0, 0, "", Guid.NewGuid()))
        Dim DocID = CLng(SR_DatabaseLayer.DatabaseHelper.ExecuteScalar(Nothing, Nothing, "INSERT INTO WhDocH (Fix_WhDocType1_ID, Fix_WhDocType2_ID, Warehouse_ID, DocNo) VALUES (1, 1, 1, 1); SELECT SCOPE_IDENTITY()"))
        SR_DatabaseLayer.DatabaseHelper.ExecuteCommand(Nothing, Nothing, "INSERT INTO WhDocD (WhDocH_ID, Good_ID, MeasureUnit_ID) VALUES (@H, @G, 2)", "@H", DocID, "@G", GoodID)
        Using Cn As New SqlClient.SqlConnection(PublicVariables.CnString)
            Cn.Open()
            Dim Tr = Cn.BeginTransaction()
            Assert.False(New SR_DatabaseLayer.Salesroom.Good(Tr, Cn).Delete_(GoodID))
            Tr.Rollback()
        End Using
        Assert.Equal(1, Units.Select_All(GoodID, Enums.IsActive.All, "").Rows.Count)
        Assert.True(New SR_DatabaseLayer.Salesroom.WhDocH().Delete_(DocID))
        Assert.True(G.Delete_(GoodID))
        Assert.Equal(0, Units.Select_All(GoodID, Enums.IsActive.All, "").Rows.Count)
    End Sub

End Class
