Imports AmirLibrary
Imports AmirLibrary.AmirValidation
Imports AmirLibrary.AmirSQL
Imports SqlServer
Imports Xunit

' Windows Forms under Mono is not safe to use from two threads at once (fonts above all), so the
' test classes that show forms run one after another.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Checks the library's date, value-reading, text and command-building helpers with fixed inputs.
''' None of these tests opens a database or a form, so they share no state and can run in any order.
''' </summary>
Public Class AmirLibraryTests

    <Fact>
    Public Sub KnownPersianDateConvertsBothWays()
        ' The same pair of values is checked in both directions, so En_Date and strFarsiDate must
        ' round-trip exactly on the first day of a year.
        Assert.Equal(New Date(2011, 3, 21), FarsiDate.En_Date("1390/01/01"))
        Assert.Equal("1390/01/01", FarsiDate.strFarsiDate(New Date(2011, 3, 21)))
        ' The expected text shows that strFarsiDate pads the month and day to two digits in the
        ' yyyy/MM/dd form.
        Assert.Equal("1402/10/24", FarsiDate.strFarsiDate(New Date(2024, 1, 14)))
        Assert.Equal("شنبه", FarsiDate.Fa_Day(New Date(2024, 1, 13)))
    End Sub

    <Fact>
    Public Sub TestDateRefusesBadDatesAndTakesGoodOnes()
        ' Test_Date returns an empty string for a valid date and a non-empty message otherwise.
        ' The first six months have 31 days, so day 31 passes in month 6 and fails in month 7.
        Assert.Equal("", FarsiDate.Test_Date("1390/06/31"))
        Assert.NotEqual("", FarsiDate.Test_Date("1390/07/31"))   ' Mehr has 30 days
        Assert.NotEqual("", FarsiDate.Test_Date("1390/13/01"))
        ' A date without zero padding is refused even though it names a real day, so callers must
        ' pass the padded form.
        Assert.NotEqual("", FarsiDate.Test_Date("1390/1/1"))     ' not the stored form
        Assert.NotEqual("", FarsiDate.Test_Date(""))
    End Sub

    <Fact>
    Public Sub EsfandThirtiethOnlyInALeapYear()
        ' These two cases fix the leap-year rule the test expects: the thirtieth of the last month
        ' is valid in 1399 and refused in 1400.
        Assert.Equal("", FarsiDate.Test_Date("1399/12/30"))
        Assert.NotEqual("", FarsiDate.Test_Date("1400/12/30"))
    End Sub

    <Fact>
    Public Sub DBNullAndNothingGiveTheDefault()
        ' GetNumericValue returns a Decimal. Both DBNull.Value and Nothing fall back to the given
        ' default, and that default is 0 when it is left out.
        Assert.Equal(-1D, Validating.GetNumericValue(DBNull.Value, -1))
        Assert.Equal(-1D, Validating.GetNumericValue(Nothing, -1))
        Assert.Equal(0D, Validating.GetNumericValue(DBNull.Value))
        Assert.Equal("", Validating.GetStringValue(DBNull.Value, ""))
        Assert.Equal("x", Validating.GetStringValue(Nothing, "x"))
        ' GetBooleanValue returns the default for a missing value, here True.
        Assert.True(Validating.GetBooleanValue(DBNull.Value, True))
    End Sub

    <Fact>
    Public Sub ValuesThatAreThereAreRead()
        ' A numeric string is parsed. Text that does not parse, such as "abc", gives the default
        ' rather than an exception.
        Assert.Equal(12.5D, Validating.GetNumericValue("12.5", -1))
        Assert.Equal(-1D, Validating.GetNumericValue("abc", -1))
        Assert.Equal("5", Validating.GetStringValue(5, ""))
        ' A value that is present is converted even when it disagrees with the default: 0 reads as
        ' False although the default is True.
        Assert.False(Validating.GetBooleanValue(0, True))
    End Sub

    <Fact>
    Public Sub TextHelpersJoinBlanksAndSwapYehAndKaf()
        ' Runs of spaces between words collapse to a single space.
        Assert.Equal("a b c", Validating.GetRemoveExtraBlank("a   b  c"))
        ' The input is the Arabic kaf followed by the Arabic yeh. GetFarsi swaps both to their
        ' Persian forms, GetFarsi2 swaps only the yeh, GetFarsi3 swaps only the kaf, and GetArabic
        ' undoes both swaps.
        Dim arabic = "ك" & "ي"
        Assert.Equal("ک" & "ی", Validating.GetFarsi(arabic))
        Assert.Equal("ك" & "ی", Validating.GetFarsi2(arabic))
        Assert.Equal("ک" & "ي", Validating.GetFarsi3(arabic))
        Assert.Equal(arabic, Validating.GetArabic("ک" & "ی"))
    End Sub

    <Fact>
    Public Sub BuilderPutsValuesInParameters()
        ' Column names and values are paired by position, and each column becomes "name = @name".
        ' The where clause is appended as given, and a Nothing value is stored as DBNull.Value so
        ' the parameter still carries a value.
        Dim cmd = SQL_Builder.Build_Update_Command("#WhDocD", New Object() {"Quantity", "RowDesc"}, New Object() {3D, Nothing}, "(RowID = @RowID)")
        Assert.Equal("UPDATE #WhDocD SET Quantity = @Quantity, RowDesc = @RowDesc WHERE (RowID = @RowID)", cmd.CommandText)
        Assert.Equal(3D, cmd.Parameters("@Quantity").Value)
        Assert.Equal(DBNull.Value, cmd.Parameters("@RowDesc").Value)
    End Sub

    <Fact>
    Public Sub InsertAndDeleteCommands()
        ' The quote in "x'y" stays inside the parameter value and never reaches the command text,
        ' so it needs no escaping.
        Dim ins = SQL_Builder.Build_Insert_Command("#WhDocD", New Object() {"Good_ID", "RowDesc"}, New Object() {7L, "x'y"})
        Assert.Equal("INSERT INTO #WhDocD (Good_ID, RowDesc) VALUES (@Good_ID, @RowDesc)", ins.CommandText)
        Assert.Equal("x'y", ins.Parameters("@RowDesc").Value)
        ' Each name and value pair becomes its own parenthesised equality, the pairs are joined
        ' with AND, and one parameter is made per pair.
        Dim del = SQL_Builder.Build_Delete_Command("#WhDocD", New Object() {"RowID", "Good_ID"}, New Object() {1L, 7L})
        Assert.Equal("DELETE FROM #WhDocD WHERE (RowID = @RowID) AND (Good_ID = @Good_ID)", del.CommandText)
        Assert.Equal(2, del.Parameters.Count)
    End Sub

End Class

''' <summary>
''' Saves a grid's column layout and display properties to a freshly attached database, reads them
''' back into new grids, and checks that deleting the layout brings back the defaults.
''' </summary>
Public Class AmirGridLayoutTests

    ''' <summary>A database on the SQL Server stand-in holding only the layout table.</summary>
    Private Shared ReadOnly DbName_ As String = "Amir" & Guid.NewGuid.ToString("N")
    ''' <summary>
    ''' The database name carries a new Guid, so each run gets its own database file in the temp
    ''' folder.
    ''' </summary>
    Private Shared ReadOnly DbFile_ As String = IO.Path.Combine(IO.Path.GetTempPath, DbName_ & ".mdf")

    ''' <summary>
    ''' Creates an empty database file, attaches it through master, and adds the GridEXSchema table
    ''' keyed on (SchemaName, SchemaType). It returns a connection string for the server's actual
    ''' port, so the server must already be running.
    ''' </summary>
    Private Shared Function LayoutDatabase(ByVal server As TdsServer) As String
        ' The session is disposed at once; the call is made only so that the file exists before it
        ' is attached.
        SqlSession.OpenFile(DbFile_).Dispose()
        Master("sp_attach_db", DbName_, DbFile_)
        Dim db As New SqlSession(DbName_)
        db.Execute("CREATE TABLE GridEXSchema (SchemaName NVARCHAR(250) NOT NULL, SchemaType NVARCHAR(20) NOT NULL, SchemaValue NVARCHAR(MAX) NULL, PRIMARY KEY (SchemaName, SchemaType))", Nothing)
        db.Close()
        Return "Data Source=127.0.0.1," & server.Port & ";Initial Catalog=" & DbName_ & ";User ID=sa;Password=sa;"
    End Function

    ''' <summary>
    ''' Opens a session on master, runs the named procedure with the arguments in order, and closes
    ''' the session again.
    ''' </summary>
    Private Shared Sub Master(ByVal procedure As String, ParamArray args() As Object)
        Dim m As New SqlSession("master")
        m.CallProcedure(procedure, args.ToList)
        m.Close()
    End Sub

    ''' <summary>
    ''' Binds a one-row table with three columns to a grid placed on a shown form. Callers reach the
    ''' form through FindForm and dispose of it themselves.
    ''' </summary>
    Private Shared Function Grid() As Janus.Windows.GridEX.GridEX
        Dim t As New DataTable
        t.Columns.Add("RowID", GetType(Long)) : t.Columns.Add("RowName", GetType(String)) : t.Columns.Add("Price", GetType(Decimal))
        t.Rows.Add(1, "Tea", 10D)
        Dim f As New Form With {.ShowInTaskbar = False}
        Dim g As New Janus.Windows.GridEX.GridEX
        f.Controls.Add(g)
        f.Show()
        g.DataSource = t
        Return g
    End Function

    <Fact>
    Public Sub SavedLayoutComesBackUntilItIsDeleted()
        ' Port 0 lets the server choose a free port, which LayoutDatabase then reads back from
        ' server.Port.
        Dim server As New TdsServer(0)
        Try
            Dim cn = LayoutDatabase(server)
            Dim g = Grid()
            g.RootTable.Columns("Price").Visible = False
            g.RootTable.Columns("RowName").Caption = "Name"
            g.Font = New Font(g.Font.FontFamily, 14)
            ' Turns on word wrap, which is later expected to come back as
            ' DefaultCellStyle.WrapMode = True.
            JanusGridEX.Ghange_WordRap_MaxLine(g)
            ' The structure (column visibility and captions) and the properties (font and wrap)
            ' are saved separately under the same schema name.
            JanusGridEX.Save_GridStructure(cn, "FrmNewShiftDoc7", g)
            JanusGridEX.Save_Properties(cn, "FrmNewShiftDoc7", g)

            Dim g2 = Grid()
            ' Properties are loaded before the structure, the same order used again for g3 below.
            JanusGridEX.GridProperties_From_DataBase(cn, "FrmNewShiftDoc7", g2)
            JanusGridEX.GridStructure_From_DataBase(cn, "FrmNewShiftDoc7", g2)
            Assert.False(g2.RootTable.Columns("Price").Visible)
            Assert.Equal("Name", g2.RootTable.Columns("RowName").Caption)
            Assert.Equal(14.0F, g2.Font.Size)
            Assert.Equal(DataGridViewTriState.True, g2.DefaultCellStyle.WrapMode)

            ' Both kinds of row are deleted. Loading afterwards changes nothing, so g3 keeps Price
            ' visible and its caption equal to the column name.
            JanusGridEX.Delete_OneSchemaProperties(cn, "FrmNewShiftDoc7")
            JanusGridEX.Delete_OneSchema(cn, "FrmNewShiftDoc7")
            Dim g3 = Grid()
            JanusGridEX.GridProperties_From_DataBase(cn, "FrmNewShiftDoc7", g3)
            JanusGridEX.GridStructure_From_DataBase(cn, "FrmNewShiftDoc7", g3)
            Assert.True(g3.RootTable.Columns("Price").Visible)
            Assert.Equal("RowName", g3.RootTable.Columns("RowName").Caption)
            For Each x In {g, g2, g3}
                x.FindForm.Dispose()
            Next
        Finally
            ' This runs even when an assertion fails. The database is detached before its file is
            ' deleted, so the file is no longer attached when it is removed.
            server.Stop()
            Master("sp_detach_db", DbName_)
            IO.File.Delete(DbFile_)
        End Try
    End Sub

End Class
