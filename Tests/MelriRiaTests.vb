Imports System.Data.SqlClient
Imports System.Reflection
Imports Janus.Windows.GridEX
Imports Xunit

Public Class MelriRiaTests

    ''' <summary>A control's designer-made part (Friend in the library).</summary>
    Private Shared Function Part(ByVal o As Object, ByVal name As String) As Object
        Return o.GetType().GetProperty(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(o, Nothing)
    End Function

    Private Shared Function Shown(ByVal ParamArray c() As Control) As Form
        Dim f As New Form With {.ShowInTaskbar = False}
        f.Controls.AddRange(c)
        f.Show()
        Return f
    End Function

    Private Shared Function Table(ByVal sql As String) As DataTable
        Dim dt As New DataTable
        Using da As New SqlDataAdapter(sql, TestServer.ConnectionString)
            da.Fill(dt)
        End Using
        Return dt
    End Function

    ''' <summary>Adds persons whose names hold a mark of this test, so rows of other tests do not count.</summary>
    Private Shared Function AddPersons(ByVal ParamArray rows()() As Object) As String
        Dim mark = "T" & Guid.NewGuid().ToString("N").Substring(0, 6)
        Using cn As New SqlConnection(TestServer.ConnectionString)
            cn.Open()
            For Each r In rows
                Using cmd As New SqlCommand("INSERT INTO Person (RowCode, RowName, Fix_PersonType_ID) VALUES (@c, @n, @t)", cn)
                    cmd.Parameters.AddWithValue("@c", mark & r(0))
                    cmd.Parameters.AddWithValue("@n", r(1) & " " & mark)
                    cmd.Parameters.AddWithValue("@t", r(2))
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End Using
        Return mark
    End Function

    ' Two conditions picked in the where builder's grid make the clause the form runs.
    <Fact>
    Public Sub WhereBuilderJoinsTwoConditionsIntoTheClause()
        Dim mark = AddPersons({"1", "رضا کریمی", 1}, {"2", "رضا احمدی", 2}, {"3", "مریم احمدی", 2})
        Dim grid As New GridEX
        Dim wb As New MelriRia.ucWhereBuilder2 With {.GridEX_Source = grid}
        Dim f = Shown(grid, wb)
        grid.DataSource = Table("SELECT RowID, RowName, Fix_PersonType_ID FROM Person")
        wb.UserControl_Load()
        Dim conditions = CType(wb.Controls.Find("GridEX1", True)(0), GridEX)
        For i = 0 To conditions.RowCount - 1
            Dim r = conditions.GetRow(i)
            r.BeginEdit()
            Select Case CStr(r.Cells("FieldName").Value)
                Case "RowName" : r.Cells("Condition").Value = "Contain" : r.Cells("Value1").Value = "رضا"
                Case "Fix_PersonType_ID" : r.Cells("Condition").Value = "Equel" : r.Cells("Value1").Value = "2"
            End Select
            r.EndEdit()
        Next
        Dim clause As String = Nothing
        AddHandler wb.Search_Click, Sub(w) clause = w
        CType(wb.Controls.Find("btnSearch", True)(0), Button).PerformClick()
        f.Dispose()

        Assert.Equal(clause, wb.WhereClause)
        Dim found = Table("SELECT RowName FROM Person WHERE RowName LIKE N'%" & mark & "' " & clause)
        Assert.Equal({"رضا احمدی " & mark}, found.Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))).ToArray())
    End Sub

    ''' <summary>The names of this test's persons that the where builder's one condition (on Field) picks.</summary>
    Private Shared Function PersonsPicked(ByVal mark As String, ByVal Field As String, ByVal Condition As String, ByVal Value As String) As String()
        Dim grid As New GridEX
        Dim wb As New MelriRia.ucWhereBuilder2 With {.GridEX_Source = grid}
        Dim f = Shown(grid, wb)
        grid.DataSource = Table("SELECT RowID, RowName, RemainderTot FROM Person")
        wb.UserControl_Load()
        Dim conditions = CType(wb.Controls.Find("GridEX1", True)(0), GridEX)
        For i = 0 To conditions.RowCount - 1
            Dim r = conditions.GetRow(i)
            If CStr(r.Cells("FieldName").Value) <> Field Then Continue For
            r.BeginEdit()
            r.Cells("Condition").Value = Condition : r.Cells("Value1").Value = Value
            r.EndEdit()
        Next
        CType(wb.Controls.Find("btnSearch", True)(0), Button).PerformClick()
        f.Dispose()
        Return Table("SELECT RowName FROM Person WHERE RowName LIKE N'%" & mark & "' " & wb.WhereClause).Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))).ToArray()
    End Function

    ' The where builder's Not Equal leaves out the rows of that text, whatever its Persian or Arabic letter forms.
    <Fact>
    Public Sub WhereBuilderNotEqualLeavesOutThatText()
        Dim mark = AddPersons({"1", "کریم", 1}, {"2", "رضا", 1})
        Assert.Equal({"رضا " & mark}, PersonsPicked(mark, "RowName", "NotEquel", "کریم " & mark))
    End Sub

    ' The where builder: a fractional number typed where the decimal separator is not a dot picks the rows of that number.
    <Fact>
    Public Sub WhereBuilderFindsAFractionalNumberWithACommaSeparator()
        Dim mark = AddPersons({"1", "کریم", 1}, {"2", "رضا", 1})
        Using cn As New SqlConnection(TestServer.ConnectionString), cmd As New SqlCommand("UPDATE Person SET RemainderTot = 2.5 WHERE RowCode = @c", cn)
            cmd.Parameters.AddWithValue("@c", mark & "1")
            cn.Open() : cmd.ExecuteNonQuery()
        End Using
        Dim saved = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Try
            Assert.Equal({"کریم " & mark}, PersonsPicked(mark, "RemainderTot", "Equel", (2.5D).ToString()))
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = saved
        End Try
    End Sub

    ' The picker's dialog searches its table and returns the row picked.
    <Fact>
    Public Sub ForeignKeySelectorSearchesAndReturnsThePickedRow()
        Dim mark = AddPersons({"7", "حسن رضایی", 1}, {"8", "علی حسنی", 1})
        Dim id = CDbl(Table("SELECT RowID FROM Person WHERE RowCode = '" & mark & "7'").Rows(0)(0))
        Dim dlg As New MelriRia.FrmForienKeySelector With {.ShowInTaskbar = False, .ConnectionString = TestServer.ConnectionString, .TableName = "Person",
            .FieldId = "RowID", .FieldCode = "RowCode", .FieldDesc = "RowName", .FieldCodeCaption = "کد", .FieldDescCaption = "نام", .WhereClause = "", .OrderByField = "RowName"}
        dlg.Show()
        Dim grid = CType(dlg.Controls.Find("GridEX1", True)(0), GridEX)
        dlg.Controls.Find("txtSearch", True)(0).Text = "رضایی " & mark
        Assert.Equal(1, grid.RowCount)
        grid.MoveTo(0)
        CType(dlg.Controls.Find("btnReturn", True)(0), Button).PerformClick()

        Assert.Equal(DialogResult.OK, dlg.DialogResult)
        Assert.Equal(id, dlg.ReturnId)
        Assert.Equal(mark & "7", dlg.ReturnCode)
        Assert.Equal("حسن رضایی " & mark, dlg.ReturnDesc)
        dlg.Dispose()
    End Sub

    ' The picker's dialog opened with no where clause and no order lists its table's rows.
    <Fact>
    Public Sub ForeignKeySelectorListsRowsWithNoWhereClauseOrOrder()
        Dim mark = AddPersons({"9", "سارا امینی", 1})
        Dim dlg As New MelriRia.FrmForienKeySelector With {.ShowInTaskbar = False, .ConnectionString = TestServer.ConnectionString, .TableName = "Person",
            .FieldId = "RowID", .FieldCode = "RowCode", .FieldDesc = "RowName"}
        dlg.Show()
        dlg.Controls.Find("txtSearch", True)(0).Text = mark
        Assert.Equal(1, CType(dlg.Controls.Find("GridEX1", True)(0), GridEX).RowCount)
        dlg.Dispose()
    End Sub

    ' The picker with a code box: setting ID shows the row; an id with no row clears the selection.
    <Fact>
    Public Sub CodePickerShowsTheRowOfAnIdAndClearsForAMissingOne()
        Dim mark = AddPersons({"5", "زهرا نوری", 2})
        Dim id = CDbl(Table("SELECT RowID FROM Person WHERE RowCode = '" & mark & "5'").Rows(0)(0))
        Dim p As New MelriRia.ucFKSelector With {.ConnectionString = TestServer.ConnectionString, .TableName = "Person", .FieldId = "RowID", .FieldCode = "RowCode", .FieldDesc = "RowName"}
        Dim changed = 0
        AddHandler p.selectedID_Changed, Sub() changed += 1
        p.ID = id
        Assert.Equal({CStr(id), mark & "5", "زهرا نوری " & mark}, {CStr(p.ReturnId), p.TextCode, p.ReturnDesc})
        p.ID = 999999
        Assert.Equal({"-1", "", ""}, {CStr(p.ReturnId), p.ReturnCode, p.ReturnDesc})
        Assert.Equal(2, changed)
    End Sub

    ' The picker with a name box: a row picked in its dialog is already shown when the change is raised.
    <Fact>
    Public Sub NamePickerRaisesItsChangeWithThePickedName()
        Dim mark = AddPersons({"6", "نرگس کاظمی", 1})
        Dim p As New MelriRia.ucFKSelector2 With {.ConnectionString = TestServer.ConnectionString, .TableName = "Person", .FieldId = "RowID", .FieldDesc = "RowName", .WhereClause = "RowCode = '" & mark & "6'"}
        Dim seen As String = Nothing
        AddHandler p.selectedID_Changed, Sub() seen = p.ReturnDesc
        Using t As New Timer With {.Interval = 50}
            AddHandler t.Tick, Sub()
                                   For Each d In Application.OpenForms.OfType(Of MelriRia.FrmForienKeySelector)().ToList()
                                       CType(d.Controls.Find("GridEX1", True)(0), GridEX).MoveTo(0)
                                       CType(d.Controls.Find("btnReturn", True)(0), IButtonControl).PerformClick()
                                   Next
                               End Sub
            t.Start()
            p.GetType().GetMethod("btnSelect_Click", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(p, {Nothing, EventArgs.Empty})
        End Using
        Assert.Equal("نرگس کاظمی " & mark, seen)
    End Sub

    ' The grid toolbar's View is passed on to the owner form only when its grid has a current row.
    <Fact>
    Public Sub GridToolBarRaisesViewOnlyForARow()
        Dim grid As New GridEX
        Dim tb As New MelriRia.ucGridToolBar With {.Grid_EX = grid}
        Dim f = Shown(grid, tb)
        tb.OwenerForm = f
        Dim views = 0
        AddHandler tb.View_Click, Sub() views += 1
        Dim view = CType(Part(tb, "btnView"), DevComponents.DotNetBar.ButtonItem)
        view.PerformClick()
        Assert.Equal(0, views)
        Dim t As New DataTable
        t.Columns.Add("RowName")
        t.Rows.Add("چای")
        grid.DataSource = t
        grid.MoveTo(0)
        view.PerformClick()
        Assert.Equal(1, views)
        f.Dispose()
    End Sub

    ' A date that is not a right Persian date is refused on leaving the box; empty passes.
    <Fact>
    Public Sub FarsiDateRefusesABadDate()
        Dim d As New MelriRia.ucFarsiDate
        Dim f = Shown(d)
        d.Value = "1403/13/40"
        Assert.False(f.ValidateChildren())
        d.Value = "1403/12/30"
        Assert.True(f.ValidateChildren())
        d.Value = "    /  /"
        Assert.True(f.ValidateChildren())
        f.Dispose()
    End Sub

    ' The amount is shown grouped as it is typed, and read back as a number.
    <Fact>
    Public Sub MoneyGroupsTheAmountAsTyped()
        Dim m As New MelriRia.ucMoney
        Dim txt = CType(Part(m, "txtMoney"), TextBox)
        For Each ch In "-1250000"
            txt.SelectionStart = txt.TextLength
            txt.SelectedText = ch
        Next
        Assert.Equal("-1,250,000", txt.Text)
        Assert.Equal(-1250000D, m.Value)
        m.Value = 98765.5D
        Assert.Equal("98,765.5", txt.Text)
        ' what is typed on entering the box replaces the amount shown, so no 0 stays in front of it
        GetType(MelriRia.ucMoney).GetMethod("txtMoney_Enter", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(m, {txt, EventArgs.Empty})
        txt.SelectedText = "2"
        Assert.Equal(2D, m.Value)
    End Sub

End Class
