Imports AmirLibrary
Imports AmirLibrary.AmirValidation
Imports AmirLibrary.AmirSQL
Imports Xunit

Public Class AmirLibraryTests

    <Fact>
    Public Sub KnownPersianDateConvertsBothWays()
        Assert.Equal(New Date(2011, 3, 21), FarsiDate.En_Date("1390/01/01"))
        Assert.Equal("1390/01/01", FarsiDate.strFarsiDate(New Date(2011, 3, 21)))
        Assert.Equal("1402/10/24", FarsiDate.strFarsiDate(New Date(2024, 1, 14)))
        Assert.Equal("شنبه", FarsiDate.Fa_Day(New Date(2024, 1, 13)))
    End Sub

    <Fact>
    Public Sub TestDateRefusesBadDatesAndTakesGoodOnes()
        Assert.Equal("", FarsiDate.Test_Date("1390/06/31"))
        Assert.NotEqual("", FarsiDate.Test_Date("1390/07/31"))   ' Mehr has 30 days
        Assert.NotEqual("", FarsiDate.Test_Date("1390/13/01"))
        Assert.NotEqual("", FarsiDate.Test_Date("1390/1/1"))     ' not the stored form
        Assert.NotEqual("", FarsiDate.Test_Date(""))
    End Sub

    <Fact>
    Public Sub EsfandThirtiethOnlyInALeapYear()
        Assert.Equal("", FarsiDate.Test_Date("1399/12/30"))
        Assert.NotEqual("", FarsiDate.Test_Date("1400/12/30"))
    End Sub

    <Fact>
    Public Sub DBNullAndNothingGiveTheDefault()
        Assert.Equal(-1D, Validating.GetNumericValue(DBNull.Value, -1))
        Assert.Equal(-1D, Validating.GetNumericValue(Nothing, -1))
        Assert.Equal(0D, Validating.GetNumericValue(DBNull.Value))
        Assert.Equal("", Validating.GetStringValue(DBNull.Value, ""))
        Assert.Equal("x", Validating.GetStringValue(Nothing, "x"))
        Assert.True(Validating.GetBooleanValue(DBNull.Value, True))
    End Sub

    <Fact>
    Public Sub ValuesThatAreThereAreRead()
        Assert.Equal(12.5D, Validating.GetNumericValue("12.5", -1))
        Assert.Equal(-1D, Validating.GetNumericValue("abc", -1))
        Assert.Equal("5", Validating.GetStringValue(5, ""))
        Assert.False(Validating.GetBooleanValue(0, True))
    End Sub

    <Fact>
    Public Sub TextHelpersJoinBlanksAndSwapYehAndKaf()
        Assert.Equal("a b c", Validating.GetRemoveExtraBlank("a   b  c"))
        Dim arabic = "ك" & "ي"
        Assert.Equal("ک" & "ی", Validating.GetFarsi(arabic))
        Assert.Equal("ك" & "ی", Validating.GetFarsi2(arabic))
        Assert.Equal("ک" & "ي", Validating.GetFarsi3(arabic))
        Assert.Equal(arabic, Validating.GetArabic("ک" & "ی"))
    End Sub

    <Fact>
    Public Sub BuilderPutsValuesInParameters()
        Dim cmd = SQL_Builder.Build_Update_Command("#WhDocD", New Object() {"Quantity", "RowDesc"}, New Object() {3D, Nothing}, "(RowID = @RowID)")
        Assert.Equal("UPDATE #WhDocD SET Quantity = @Quantity, RowDesc = @RowDesc WHERE (RowID = @RowID)", cmd.CommandText)
        Assert.Equal(3D, cmd.Parameters("@Quantity").Value)
        Assert.Equal(DBNull.Value, cmd.Parameters("@RowDesc").Value)
    End Sub

    <Fact>
    Public Sub InsertAndDeleteCommands()
        Dim ins = SQL_Builder.Build_Insert_Command("#WhDocD", New Object() {"Good_ID", "RowDesc"}, New Object() {7L, "x'y"})
        Assert.Equal("INSERT INTO #WhDocD (Good_ID, RowDesc) VALUES (@Good_ID, @RowDesc)", ins.CommandText)
        Assert.Equal("x'y", ins.Parameters("@RowDesc").Value)
        Dim del = SQL_Builder.Build_Delete_Command("#WhDocD", New Object() {"RowID", "Good_ID"}, New Object() {1L, 7L})
        Assert.Equal("DELETE FROM #WhDocD WHERE (RowID = @RowID) AND (Good_ID = @Good_ID)", del.CommandText)
        Assert.Equal(2, del.Parameters.Count)
    End Sub

End Class
