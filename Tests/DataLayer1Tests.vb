Imports System.IO
Imports System.Reflection
Imports Xunit
Imports SR_Common
Imports SR_DatabaseLayer
Imports SR_DatabaseLayer.Salesroom

''' <summary>The tests below point the program's connection string at a database of their own, so they run apart from the others.</summary>
<CollectionDefinition("DataLayer1", DisableParallelization:=True)>
Public Class DataLayer1Collection
End Class

''' <summary>
''' The data layer's base information, users, access and settings, through the SQL Server stand-in
''' on a new database made from Schema.sql (the administrator, RowID 1, logged in).
''' </summary>
<Collection("DataLayer1")>
Public Class DataLayer1Tests
    Implements IDisposable

    ''' <summary>
    ''' CnString_ is a private shared field of PublicVariables, so it is reached through reflection.
    ''' Setting it points every DatabaseHelper call and every data class at the test's own database.
    ''' </summary>
    Private Shared ReadOnly CnField As FieldInfo = GetType(PublicVariables).GetField("CnString_", BindingFlags.NonPublic Or BindingFlags.Static)
    ''' <summary>
    ''' xUnit creates a new instance for each test, so this field saves the connection string that
    ''' was in place just before that test's constructor changed it.
    ''' </summary>
    Private ReadOnly SavedCn As Object = CnField.GetValue(Nothing)
    Private ReadOnly SavedUser As PublicVariables.UserInfoRow = PublicVariables.CurrentUserInfo_

    ''' <summary>
    ''' Each test gets a new database from Schema.sql. The current user is set to the administrator,
    ''' RowID 1, whom access checks and the InsertedBy and UpdatedBy columns read.
    ''' </summary>
    Public Sub New()
        CnField.SetValue(Nothing, TestServer.NewDatabase())
        PublicVariables.CurrentUserInfo_ = New PublicVariables.UserInfoRow With {.RowID = 1, .IsAdmin = True}
    End Sub

    ''' <summary>
    ''' Puts back both the connection string and the current user so that later test classes see
    ''' what they had before.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        CnField.SetValue(Nothing, SavedCn)
        PublicVariables.CurrentUserInfo_ = SavedUser
    End Sub

    ''' <summary>Runs Work inside a transaction, as the FrmNew… forms save, and commits it.</summary>
    Private Shared Function InTransaction(ByVal Work As Func(Of SqlClient.SqlTransaction, SqlClient.SqlConnection, Boolean)) As Boolean
        Using Cn = DatabaseHelper.OpenConnection()
            Dim Tr = Cn.BeginTransaction()
            ' On a single-line If, the statements joined by the colon all belong to the If, so
            ' Return runs only after Rollback.
            If Not Work(Tr, Cn) Then Tr.Rollback() : Return False
            Tr.Commit()
            Return True
        End Using
    End Function

    ''' <summary>
    ''' Reads from the first row only; an empty table makes Rows(0) throw.
    ''' </summary>
    Private Shared Function Value(ByVal Dt As DataTable, ByVal Column As String) As Object
        Return Dt.Rows(0)(Column)
    End Function

    ''' <summary>The seeded administrator logs in with admin / admin; a wrong password or an unknown name finds nobody; a changed password works at once.</summary>
    <Fact>
    Public Sub LoginFindsTheUserOnlyWithHisPassword()
        ' Get_RowID returns -1 when no user matches. The "Admin" case shows that the password
        ' comparison is case-sensitive.
        Dim U As New Security.UserInfo
        Assert.Equal(1L, U.Get_RowID("admin", "admin"))
        Assert.Equal(-1L, U.Get_RowID("admin", "Admin"))
        Assert.Equal(-1L, U.Get_RowID("nobody", "admin"))
        Dim Dt = U.Select_By_RowID(1)
        Assert.Equal("admin", Value(Dt, "UserLoginName"))
        Assert.True(CBool(Value(Dt, "IsAdmin")))
        ' Select_By_RowID does not return the password column, so screens built on it never
        ' receive the password.
        Assert.False(Dt.Columns.Contains("UserLoginPassword"))

        ' The constructor bound to the transaction makes Update_Password run inside it, and once
        ' committed the old password stops working at once.
        Assert.True(InTransaction(Function(Tr, Cn) New Security.UserInfo(Tr, Cn).Update_Password(1, "s3cret")))
        Assert.Equal(-1L, U.Get_RowID("admin", "admin"))
        Assert.Equal(1L, U.Get_RowID("admin", "s3cret"))
    End Sub

    ''' <summary>A new user with his settings row and a role; he may use only the access codes his active roles hold.</summary>
    <Fact>
    Public Sub UserMayUseWhatHisRolesHold()
        ' Insert_ returns only a Boolean, so these Guids are how the new user and role are found
        ' again afterwards.
        Dim UserGuid = Functions.Get_UniqueIdentifier(), RoleGuid = Functions.Get_UniqueIdentifier()
        ' As FrmNewUserInfo saves: the new user is looked up by his Guid before the commit, and his settings row added.
        Assert.True(InTransaction(Function(Tr, Cn)
                                      ' Any False here goes back to InTransaction, which rolls
                                      ' back the whole save.
                                      If Not New Security.UserInfo(Tr, Cn).Insert_("فروشنده", "seller", "1234", "", False, UserGuid) Then Return False
                                      Dim NewID = Functions.Get_RowID_By_UniqueIdentifierValue("UserInfo", UserGuid.ToString())
                                      ' NewID > 1 requires a row other than the seeded
                                      ' administrator. AndAlso stops at the first False, so a
                                      ' failed lookup skips the settings and role inserts.
                                      Return NewID > 1 AndAlso New General.AppUserSettings(Tr, Cn).Insert_(NewID, Guid.NewGuid()) AndAlso New Security.Roles(Tr, Cn).Insert_("فروش", "", RoleGuid)
                                  End Function))
        Dim UserID = Functions.Get_RowID_By_UniqueIdentifierValue("UserInfo", UserGuid.ToString())
        Dim RoleID = Functions.Get_RowID_By_UniqueIdentifierValue("Roles", RoleGuid.ToString())
        ' The second argument is a RowID to leave out of the check. With -1 the user's own row
        ' counts, so the name is taken; with his own ID it is free, as an edit screen needs.
        Assert.False(New Security.UserInfo().IsUnique_UserLoginName("seller", -1))
        Assert.True(New Security.UserInfo().IsUnique_UserLoginName("seller", UserID))
        Assert.Equal(1, New General.AppUserSettings().Select_By_RowID(UserID).Rows.Count)
        ' The settings row is keyed by the user's RowID and starts with PrintCount 1.
        Assert.Equal(1L, CLng(Value(New General.AppUserSettings().Select_By_RowID(UserID), "PrintCount")))

        ' The role membership and access code 1009 are written directly. After the SQL text,
        ' parameters are passed as name and value pairs.
        DatabaseHelper.ExecuteCommand(Nothing, Nothing, "INSERT INTO UserInfoRoles (UserInfo_ID, Roles_ID) VALUES (@U, @R); INSERT INTO RolesFix_AppObject (Roles_ID, Fix_AppObject_ID) VALUES (@R, 1009)",
                                      "@U", UserID, "@R", RoleID)
        Assert.True(Functions.IsAccess(5006, False))                ' the administrator may use all
        ' Switching to a user without IsAdmin makes IsAccess look up his roles instead of allowing
        ' everything.
        PublicVariables.CurrentUserInfo_ = New PublicVariables.UserInfoRow With {.RowID = UserID}
        Assert.True(Functions.IsAccess(1009, False))
        Assert.False(Functions.IsAccess(5006, False))
        ' The last argument False makes the role inactive, and access code 1009 is lost with it.
        Assert.True(New Security.Roles().Update_(RoleID, "فروش", "", False))
        Assert.False(Functions.IsAccess(1009, False))               ' an inactive role gives nothing

        Assert.True(New Security.UserInfo().Update_(UserID, "فروشنده ۱", "seller1", "شیفت صبح", False, False))
        ' The update leaves the user inactive, so logging in under his new name fails even with
        ' the correct password.
        Assert.Equal(-1L, New Security.UserInfo().Get_RowID("seller1", "1234"))   ' an inactive user cannot log in
        Assert.Equal("شیفت صبح", Value(New Security.UserInfo().Select_By_RowID(UserID), "RowDesc"))
        Assert.True(New Security.Roles().Delete_(RoleID))
        ' Deleting the user also removes his settings row, as the count of 0 below shows.
        Assert.True(New Security.UserInfo().Delete_(UserID))
        Assert.Equal(0, New General.AppUserSettings().Select_By_RowID(UserID).Rows.Count)
        ' The extra filter is concatenated onto the query and must begin with AND. The UserID here
        ' is a number produced by the code, not user input.
        Assert.Equal(0, New Security.UserInfo().Select_All(Enums.IsActive.All, "AND (RowID = " & UserID & ")").Rows.Count)
    End Sub

    ''' <summary>Measure units and the other named lists: insert in a transaction, the list's active / inactive / all filter and its where clause, unique names, update, delete.</summary>
    <Fact>
    Public Sub NamedListsInsertFilterUpdateDelete()
        ' Both units are inserted in one transaction, so either both are saved or neither is.
        Assert.True(InTransaction(Function(Tr, Cn) New MeasureUnit(Tr, Cn).Insert_("کارتن", "") AndAlso New MeasureUnit(Tr, Cn).Insert_("بسته", "ده عددی")))
        Dim M As New MeasureUnit
        ' The filter string begins with "and" because it is appended to the query's own where
        ' clause.
        Dim Rows = M.Select_All(Enums.IsActive.All, "and (RowName = N'کارتن')")
        Assert.Equal(1, Rows.Rows.Count)
        Dim ID = CLng(Value(Rows, "RowID"))
        ' InsertedBy_N is the name of the user who inserted the row, here the seeded
        ' administrator.
        Assert.Equal("مدیر سیستم", Value(Rows, "InsertedBy_N"))
        Assert.False(M.IsUnique_RowName("کارتن", -1))
        Assert.True(M.IsUnique_RowName("کارتن", ID))

        ' The last argument False makes the unit inactive. The active list then holds the seeded
        ' unit and the pack (2 rows), and the inactive list holds only the renamed carton.
        Assert.True(M.Update_(ID, "کارتن بزرگ", "", False))
        Assert.Equal(2, M.Select_All(Enums.IsActive.Active, "and (1=1)").Rows.Count)     ' the seeded unit and the pack
        Assert.Equal("کارتن بزرگ", Value(M.Select_All(Enums.IsActive.InActive, "and (1=1)"), "RowName"))
        Dim Row = M.Select_By_RowID(ID)
        ' The version starts at 1 on insert, and this single update raises it to 2.
        Assert.Equal(2, CInt(Value(Row, "RowUpdateVersion")))
        Assert.Equal("مدیر سیستم", Value(Row, "UpdatedBy_N"))
        Assert.True(M.Delete_(ID))
        ' After the delete, all units means the seeded one plus the pack, so 2 rows.
        Assert.Equal(2, M.Select_All(Enums.IsActive.All, "").Rows.Count)

        Assert.True(New TaxGroupGood().Insert_("مالیات", "", 9D))
        Assert.Equal(9D, CDec(Value(New TaxGroupGood().Select_All(Enums.IsActive.All, ""), "TaxPercent")))
    End Sub

    ''' <summary>A person with his category's and discount group's names, the next free code, his picture, and the lookup by code.</summary>
    <Fact>
    Public Sub PersonInsertSelectUpdateDelete()
        ' In the empty database these become RowID 1, which the person below refers to.
        Assert.True(New PersonCategory().Insert_("همکاران", ""))
        Assert.True(New DiscountGroupPerson().Insert_("طلایی", "", 5D))
        Dim P As New Person
        ' Get_New_RowCode gives 1 on an empty table and one above the largest code afterwards, so
        ' 2 once code "1" exists.
        Assert.Equal(1L, P.Get_New_RowCode())
        ' The first argument is the person type, whose name is read back as Fix_PersonType_ID_N.
        ' The date text is saved and also converted into the MDate column checked below.
        Assert.True(P.Insert_(2, 1, 1, "1", "علی رضایی", "021", "0912", "", "", "", "", "", "", "تهران", "1392/05/09", 1000D, "", 1, ""))
        Assert.Equal(2L, P.Get_New_RowCode())
        Dim ID = P.Get_RowID("1")
        Dim Dt = P.Select_By_RowID(ID)
        Assert.Equal("همکاران", Value(Dt, "PersonCategory_ID_N"))
        Assert.Equal("مشتری", Value(Dt, "Fix_PersonType_ID_N"))
        Assert.Equal("طلایی", Value(Dt, "DiscountGroupPerson_ID_N"))
        Assert.Equal(New Date(2013, 7, 31), CDate(Value(Dt, "MDate")))
        ' Get_DiscountGroupPerson returns the percentage of the person's discount group, which is
        ' 5.
        Assert.Equal(5D, Functions.Get_DiscountGroupPerson(ID))

        ' The picture is stored from a stream, and GetImage_ returns it as a MemoryStream, or
        ' Nothing once it has been set to null.
        Assert.True(P.UPDATE_Image_(ID, New MemoryStream(New Byte() {1, 2, 3})))
        Assert.Equal(New Byte() {1, 2, 3}, P.GetImage_(ID).ToArray())
        Assert.True(P.UPDATE_Image_To_Null(ID))
        Assert.Null(P.GetImage_(ID))

        ' Type 3 replaces type 2, so the joined type name read back changes.
        Assert.True(P.Update_(ID, 3, 1, 1, "1", "علی رضایی", "", "", "", "", "", "", "", "", "", "1392/05/10", 0D, "", True, -1))
        Assert.Equal("تامین کننده", Value(P.Select_All(Enums.IsActive.Active, "AND (RowCode = N'1')"), "Fix_PersonType_ID_N"))
        ' IsUnique_RowCode takes no RowID to leave out, so the person's own code counts as taken.
        Assert.False(P.IsUnique_RowCode("1"))
        Assert.True(P.Delete_(ID))
        Assert.Equal(-1L, P.Get_RowID("1"))
    End Sub

    ''' <summary>A person deleted (as his list deletes, in a transaction) takes the accounting document of his opening remainder with him.</summary>
    <Fact>
    Public Sub PersonDeletedTakesHisOpeningRemainderDocument()
        ' Only the named arguments are given; the remaining parameters take their optional
        ' defaults.
        Assert.True(New Person().Insert_(1, RowCode:="1", RowName:="علی", RemainderTot:=1000D))
        Dim ID = New Person().Get_RowID("1")
        ' PersonRemainder posts the opening remainder as an accounting document with two lines.
        Assert.True(InTransaction(Function(Tr, Cn) New Accounting.AutoDoc(Tr, Cn).PersonRemainder(ID)))
        Assert.Equal(2, CInt(DatabaseHelper.ExecuteScalar(Nothing, Nothing, "SELECT COUNT(*) FROM DocD")))
        ' The person's delete removes that document's header and lines as well, so DocH and DocD
        ' end up empty.
        Assert.True(InTransaction(Function(Tr, Cn) New Person(Tr, Cn).Delete_(ID)))
        Assert.Equal(0, CInt(DatabaseHelper.ExecuteScalar(Nothing, Nothing, "SELECT (SELECT COUNT(*) FROM DocH) + (SELECT COUNT(*) FROM DocD)")))
    End Sub

    ''' <summary>A good with its codes, a packaging unit with its own price, and a product made from it; found by any of its codes.</summary>
    <Fact>
    Public Sub GoodWithUnitsCodesAndFormula()
        Dim G As New Good
        Assert.True(New MeasureUnit().Insert_("بسته", ""))
        ' The arguments include the good type, the code, and two prices (100 and 150); the sale
        ' price of the main unit is later read back as 150.
        Assert.True(G.Insert_(-1, 1, 1, Enums.Fix_GoodType.Kala, "111", "قند", "", "", 100D, 150D, "", Guid.NewGuid(), -1, -1, 0D, 0D, ""))
        Assert.True(G.Insert_(-1, 1, 1, Enums.Fix_GoodType.Kala, "222", "شیرینی", "", "", 500D, 800D, "", Guid.NewGuid(), -1, -1, 0D, 0D, ""))
        Dim Sugar = G.Get_RowID(Enums.IsActive.All, Enums.Fix_GoodType.Kala, "111"), Sweet = G.Get_RowID(Enums.IsActive.All, Enums.Fix_GoodType.Kala, "222")
        Assert.False(G.IsUnique_RowCode("111", Enums.Fix_GoodType.Kala, -1))
        ' Codes are checked within one good type, so "111" is still free for a Service.
        Assert.True(G.IsUnique_RowCode("111", Enums.Fix_GoodType.Service, -1))   ' codes are unique within a good type

        Dim Codes As New GoodCodingSystems
        Assert.True(Codes.Insert_(Sugar, 1, "111") AndAlso Codes.Insert_(Sugar, 2, "626111"))
        Assert.Equal(Sugar, Codes.Get_Good_ID(Enums.IsActive.Active, "626111"))
        Dim CodeRows = Codes.Select_All(Sugar, Enums.IsActive.All, "")
        ' Select_All returns one row for each coding system, including any with no code for this
        ' good, so there are 3 rows although only two codes were added. DataTable.Select picks out
        ' system 1, which is the default.
        Assert.Equal(3, CodeRows.Rows.Count)                                         ' one row per coding system
        Assert.True(CBool(CodeRows.Select("RowID = 1")(0)("IsDefaultCodingSystems")))
        ' The code under coding system 2 is what the good shows in its IranCode column.
        Assert.Equal("626111", Value(G.Select_By_RowID(Sugar), "IranCode"))

        Dim Units As New GoodMeasureUnit
        ' The pack (measure unit 2) holds 10 main units and carries its own prices. Get_SalePrice
        ' returns its 1400, while the main unit, which has no row here, gives ratio 1 and the
        ' good's price of 150.
        Assert.True(Units.Insert_(Sugar, 2, 10D, 900D, 1400D, "", Guid.NewGuid()))
        Assert.False(Units.IsUnique_MeasureUnit_ID(2, Sugar, -1))
        Assert.Equal(10D, CDec(Units.Get_TransformRatio(Sugar, 2)))
        Assert.Equal(1D, CDec(Units.Get_TransformRatio(Sugar, 1)))
        Assert.Equal(1400D, CDec(G.Get_SalePrice(Sugar, 2)))
        Assert.Equal(150D, CDec(G.Get_SalePrice(Sugar, 1)))
        ' This is the RowID of the good-unit row; its codes are attached to that row, while the
        ' lookup by code returns the measure unit id 2.
        Dim UnitID = CLng(Value(Units.Select_All(Sugar, Enums.IsActive.All, ""), "RowID"))
        Assert.True(New GoodMeasureUnitCodingSystems().Insert_(UnitID, 1, "111-10"))
        Assert.Equal(2L, New GoodMeasureUnitCodingSystems().Get_MeasureUnit_ID(Enums.IsActive.All, "111-10"))
        Assert.True(G.IsExist_RowCode_In_GoodMeasureUnitCodingSystems("111-10"))

        Dim F As New ProductionFormula
        ' A good is found as a product only once a formula names it, so -1 is returned until then.
        Assert.Equal(-1L, G.Get_RowID_Product(Enums.IsActive.All, "222"))
        ' One sweet is made from 0.5 of the sugar.
        Assert.True(F.Insert_(Sweet, Sugar, 0.5D, ""))
        Assert.False(F.IsUnique_Primary_Good_ID(Sweet, Sugar, -1))
        Assert.Equal(Sweet, G.Get_RowID_Product(Enums.IsActive.All, "222"))
        Assert.Equal("قند", Value(F.Select_ProductionFormula(Sweet, ""), "Primary_Good_ID_N"))
        Assert.Equal("شیرینی", Value(F.Select_Products(""), "Product_Good_ID_N"))

        Assert.True(G.Update_(Sugar, -1, 1, 1, Enums.Fix_GoodType.Kala, "111", "قند حبه", "", "", 100D, 160D, "", True, -1, -1, 5D, 0D))
        Assert.Equal(2, G.Select_All(Enums.IsActive.Active, Enums.Fix_GoodType.Kala, "").Rows.Count)
        Assert.Equal(0, G.Select_All(Enums.IsActive.Active, Enums.Fix_GoodType.Service, "").Rows.Count)
        ' The formula is removed by product before the goods are deleted; Sweet goes first and
        ' Sugar after.
        Assert.True(F.Delete2_(Sweet))
        Assert.True(Codes.Delete_By_Good_ID(Sugar))
        Assert.Equal(-1L, Codes.Get_Good_ID(Enums.IsActive.Active, "626111"))
        Assert.True(G.Delete_(Sweet))
        ' Deleting Sugar also removes its unit row and that row's codes.
        Assert.True(G.Delete_(Sugar))                                                ' its units and their codes go with it
        Assert.Equal(-1L, New GoodMeasureUnitCodingSystems().Get_MeasureUnit_ID(Enums.IsActive.All, "111-10"))
        Assert.Equal(0, Units.Select_All(Sugar, Enums.IsActive.All, "").Rows.Count)
    End Sub

    ''' <summary>The category tree: children of a parent (-1 the top level), their count and the next code under a parent.</summary>
    <Fact>
    Public Sub GoodCategoryTree()
        Dim C As New GoodCategory
        Assert.True(C.Insert_(-1, "1", "خوراکی", ""))
        ' Parent -1 means the top level, where the one category just added is the only row.
        Dim Food = CLng(Value(C.Select_All_(Enums.IsActive.All, -1, ""), "RowID"))
        ' The next code under a parent is 1 when it has no children, and 3 after the codes 1 and
        ' 2.
        Assert.Equal(1L, C.Get_New_RowCode(Food))
        Assert.True(C.Insert_(Food, "1", "لبنیات", "") AndAlso C.Insert_(Food, "2", "نان", ""))
        Assert.False(C.IsUnique_RowName("نان", Food, -1))
        ' Names are unique per parent, so the same name is free under the top level.
        Assert.True(C.IsUnique_RowName("نان", -1, -1))                   ' names are unique under one parent
        Assert.Equal(2, C.Get_CountChilds(Food, Enums.IsActive.All))
        Assert.Equal(3L, C.Get_New_RowCode(Food))
        Dim Children = C.Select_All_(Enums.IsActive.All, Food, "")
        ' GoodCategory_ID_N holds the parent's name.
        Assert.Equal("خوراکی", Value(Children, "GoodCategory_ID_N"))
        ' The first child is made inactive, which leaves one active child.
        Assert.True(C.Update_(CLng(Value(Children, "RowID")), Food, "1", "لبنیات", "", False))
        Assert.Equal(1, C.Get_CountChilds(Food, Enums.IsActive.Active))
    End Sub

    ''' <summary>A cheque book makes its pages; a void page or one a cheque used is not offered again.</summary>
    <Fact>
    Public Sub ChequeBookPagesInUse()
        Assert.True(New BankAccount().Insert_("100", "ملی", False, ""))
        Dim Book As New ChequeBook, Pages As New ChequeBookPage
        ' The book belongs to bank account 1 and covers 3 pages starting at serial 5001; the pages
        ' themselves are added one by one below.
        Assert.True(Book.Insert_(1, "دسته ۱", 5001, 3, ""))
        Dim BookID = Book.Get_RowID(Enums.IsActive.All, 1, "دسته ۱")
        For Serial As Long = 5001 To 5003
            Assert.True(Pages.Insert_(BookID, Serial))
        Next
        Assert.Equal("ملی", Value(Book.Select_All(Enums.IsActive.All, -1, ""), "BankAccount_ID_N"))
        Dim PageRows = Pages.Select_All(BookID, "")
        ' Passing True marks the first page (5001) as void.
        Assert.True(Pages.Update_(CLng(PageRows.Rows(0)("RowID")), True))
        ' A cheque payment is written directly against the second page (5002), with no person.
        DatabaseHelper.ExecuteCommand(Nothing, Nothing, "INSERT INTO ChequePayH (ChequeBookPage_ID, Person_ID, ChequePrice) VALUES (@P, NULL, 100)", "@P", PageRows.Rows(1)("RowID"))
        Assert.True(Book.IsExist_In_ChequePayH(BookID))
        ' Void pages and used pages are both left out, so only 5003 remains usable.
        Dim Usable = Pages.Select_UsablePages(BookID, -1, "")
        Assert.Equal(1, Usable.Rows.Count)
        Assert.Equal(5003L, CLng(Value(Usable, "PageSerial")))
        ' The payment row is removed before the book is deleted, and the book's delete takes its
        ' pages with it.
        DatabaseHelper.ExecuteCommand(Nothing, Nothing, "DELETE FROM ChequePayH")
        Assert.True(Book.Delete_(BookID))                                            ' its pages go with it
        Assert.Equal(0, Pages.Select_All(BookID, "").Rows.Count)
    End Sub

    ''' <summary>The settings saved are what the program loads into PublicVariables at login.</summary>
    <Fact>
    Public Sub SettingsSavedAreLoaded()
        ' The flags and numbers are positional, and the assertions below read back some of them
        ' through PublicVariables.
        Assert.True(New General.AppSettings().Update_("فروشگاه", "", 2D, 9D, False, True, True, 1, True, False, 3, 4, False, False, True, False, True, False, False))
        Dim U As New General.AppUserSettings
        Assert.True(U.Update_(1, 2, False, True, False, False, False, False, False, False, False, True, False, False, True, True, True, 3, 1, False, False, True, False, False, -1, False))
        ' Load_AppUserSettings fills PublicVariables.AppSettings_ and AppUserSettings_ for the
        ' current user, RowID 1, whose settings were just updated.
        U.Load_AppUserSettings()
        Assert.Equal(9D, PublicVariables.AppSettings_.DefaultTaxPercent)
        Assert.Equal(4, PublicVariables.AppSettings_.ChequeRecAlarmDays)
        Assert.True(PublicVariables.AppSettings_.IsAutoCompleteActive)
        Assert.Equal(2, PublicVariables.AppUserSettings_.PrintCount)
        Assert.Equal(3L, PublicVariables.AppUserSettings_.DefaultFix_Reports_ID)
        Assert.True(PublicVariables.AppUserSettings_.IsSaveSearchFDate)
        Assert.Equal("فروشگاه", Value(New General.AppSettings().Select_By_RowID(), "InvoiceHeader"))
    End Sub

    ''' <summary>A designed layout is stored and read back; fixed records are edited only with their access code.</summary>
    <Fact>
    Public Sub ReportLayoutsAndFixedRecords()
        Dim R As New General.Fix_Reports
        ' The new database holds report rows 1 to 4 from the start.
        Assert.Equal(4, R.Select_All("AND RowID IN(1,2,3,4)").Rows.Count)
        ' A report has no layout until one is saved; Get_ReportLayout returns Nothing until then
        ' and a MemoryStream afterwards.
        Assert.Null(R.Get_ReportLayout(1))
        Assert.True(R.Update_(1, New MemoryStream(New Byte() {60, 62})))
        Assert.Equal(New Byte() {60, 62}, R.Get_ReportLayout(1).ToArray())

        ' Two warehouse documents are written directly, one inside the date range of the filter
        ' below and one after it.
        DatabaseHelper.ExecuteCommand(Nothing, Nothing, "INSERT INTO WhDocH (Fix_WhDocType2_ID, FDate, InsertedBy) VALUES (1, N'1392/01/01', 1); INSERT INTO WhDocH (Fix_WhDocType2_ID, FDate, InsertedBy) VALUES (1, N'1392/06/01', 1)")
        ' Marks the matching rows as fixed. Comparing the dates as text works because padded
        ' yyyy/MM/dd strings sort in date order.
        Assert.True(New General.GeneralOperations().Update_Fix_RecordStatusType_ID_("WhDocH", "AND (FDate <= '1392/03/31') AND (Fix_WhDocType2_ID = 1)"))
        PublicVariables.CurrentUserInfo_ = New PublicVariables.UserInfoRow With {.RowID = 1}
        ' Without IsAdmin, the fixed record 1 cannot be edited while record 2 can.
        Assert.False(Functions.IsAccess_EditFixedRecords("WhDocH", 1, False))
        Assert.True(Functions.IsAccess_EditFixedRecords("WhDocH", 2, False))
        ' Both rows were inserted by user 1. He may edit them, but user 7 may not edit another
        ' user's record.
        Assert.True(Functions.IsAccess_EditOtherUsersRecords("WhDocH", 1, False))
        PublicVariables.CurrentUserInfo_ = New PublicVariables.UserInfoRow With {.RowID = 7}
        Assert.False(Functions.IsAccess_EditOtherUsersRecords("WhDocH", 2, False))
    End Sub

End Class
