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
    ''' V12 coffers: the coffer the administrator's settings name (the seed one) is refused with the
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

End Class
