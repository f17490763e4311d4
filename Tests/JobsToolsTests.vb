Imports System.IO
Imports System.Net
Imports Xunit
Imports SR_Common
Imports SR_DatabaseLayer

''' <summary>
''' The tools and the main window: settings, users and roles, documents made final, backup,
''' password, lock, window commands, menu screen and desktop, version check, about, exit, test window;
''' each through the program's own forms on a database of its own made from Schema.sql, the
''' administrator logged in.
''' </summary>
<Collection("DataLayer1")>
Public Class JobsToolsTests
    Implements IDisposable

    Private ReadOnly SavedCn As Object = Ui.UseNewDatabase()
    Private ReadOnly SavedUser As PublicVariables.UserInfoRow = PublicVariables.CurrentUserInfo_

    Public Sub New()
        PublicVariables.CurrentUserInfo_ = New PublicVariables.UserInfoRow With {.RowID = 1, .RowName = "مدیر سیستم", .UserLoginName = "admin", .IsAdmin = True}
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Ui.UseDatabase(SavedCn)
        PublicVariables.CurrentUserInfo_ = SavedUser
    End Sub

    Private Shared ReadOnly Program As Reflection.Assembly = GetType(ValroBex.FrmMain).Assembly
    Private Const Everything As Reflection.BindingFlags = Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic

    ''' <summary>The program's My.Settings.</summary>
    Private Shared Function Settings() As System.Configuration.ApplicationSettingsBase
        Return CType(Program.GetType("ValroBex.My.MySettings").GetProperty("Default", Everything).GetValue(Nothing), System.Configuration.ApplicationSettingsBase)
    End Function

    ''' <summary>The program's default FrmMain (My.Forms.FrmMain); Nothing disposes it.</summary>
    Private Shared Property MainForm As ValroBex.FrmMain
        Get
            Dim Forms = Program.GetType("ValroBex.My.MyProject").GetProperty("Forms", Everything).GetValue(Nothing)
            Return CType(Forms.GetType().GetProperty("FrmMain").GetValue(Forms), ValroBex.FrmMain)
        End Get
        Set(ByVal value As ValroBex.FrmMain)
            Dim Forms = Program.GetType("ValroBex.My.MyProject").GetProperty("Forms", Everything).GetValue(Nothing)
            Forms.GetType().GetProperty("FrmMain").SetValue(Forms, value)
        End Set
    End Property

    Private Shared Function Scalar(ByVal Sql As String, ParamArray ByVal Args() As Object) As Object
        Return DatabaseHelper.GetDataTable(Nothing, Nothing, Sql, Args).Rows(0)(0)
    End Function

    Private Shared Sub SetText(ByVal F As Object, ByVal Name As String, ByVal Text As String)
        CType(Ui.Member(F, Name), Control).Text = Text
    End Sub

    ''' <summary>
    ''' Runs Work answering the message boxes it shows as Ui.Press does; their captions and texts (Work
    ''' sees them come), a box shown on another thread than the test's marked so.
    ''' </summary>
    Private Shared Function Answering(ByVal Work As Action(Of List(Of String)), Optional ByVal Answer As String = "") As List(Of String)
        Dim Shown As New List(Of String)
        Dim Before = Application.OpenForms.Cast(Of Form)().ToList()
        Using T As New Timer With {.Interval = 50}
            AddHandler T.Tick, Sub()
                                   For Each M As Form In Application.OpenForms.Cast(Of Form)().Where(Function(x) Not Before.Contains(x) AndAlso x.Modal).ToList()
                                       Shown.Add(If(M.InvokeRequired, "(another thread) ", "") & M.Text & ": " & String.Join(" ", M.Controls.Cast(Of Control)().Select(Function(c) c.Text)))
                                       Dim B = M.Controls.OfType(Of Button)().FirstOrDefault(Function(x) Answer <> "" AndAlso x.Text.Contains(Answer))
                                       If B IsNot Nothing Then B.PerformClick() Else M.Close()
                                   Next
                               End Sub
            T.Start()
            Work(Shown)
        End Using
        Return Shown
    End Function

    Private Shared Function Caption(ByVal Shown As List(Of String)) As List(Of String)
        Return Shown.Select(Function(m) m.Split(":"c)(0)).ToList()
    End Function

    ''' <summary>A small web site on 127.0.0.1 answering every request with Text; the addresses asked for are noted.</summary>
    Private Class Site
        Implements IDisposable
        Public ReadOnly Url As String = "http://127.0.0.1:" & FreePort() & "/"
        Public ReadOnly Asked As New List(Of String)
        Private ReadOnly Listener As New HttpListener

        Private Shared Function FreePort() As Integer
            Dim L As New Sockets.TcpListener(IPAddress.Loopback, 0)
            L.Start() : FreePort = CType(L.LocalEndpoint, IPEndPoint).Port : L.Stop()
        End Function

        Public Sub New(ByVal Text As String)
            Listener.Prefixes.Add(Url)
            Listener.Start()
            Dim Serve As AsyncCallback = Nothing
            Serve = Sub(ar)
                        Try
                            Dim C = Listener.EndGetContext(ar)
                            SyncLock Asked
                                Asked.Add(C.Request.Url.AbsolutePath)
                            End SyncLock
                            Dim B = Text.Select(Function(ch) CByte(AscW(ch))).ToArray()
                            C.Response.OutputStream.Write(B, 0, B.Length)
                            C.Response.Close()
                            Listener.BeginGetContext(Serve, Nothing)
                        Catch
                        End Try
                    End Sub
            Listener.BeginGetContext(Serve, Nothing)
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Listener.Close()
        End Sub
    End Class

    ''' <summary>FrmAppSettings: a discount over 100 is refused and nothing saved; good values are saved and read back into the program's settings.</summary>
    <Fact>
    Public Sub AppSettingsRefuseADiscountOver100AndSaveGoodValues()
        Using F As New ValroBex.FrmAppSettings
            Ui.Press(F, "ThisForm_Load")
            SetText(F, "txtDefaultDiscountPercent", "150")
            Assert.Equal({"خطا"}, Caption(Ui.Press(F, "btnSaveAndClose_Click")))
            Assert.Equal(0.0, CDbl(Scalar("SELECT DefaultDiscountPercent FROM AppSettings")))

            SetText(F, "txtInvoiceHeader", "فروشگاه نمونه")
            SetText(F, "txtDefaultDiscountPercent", "12.5")
            Assert.Empty(Ui.Press(F, "btnSaveAndClose_Click"))
            Assert.Equal(12.5, CDbl(Scalar("SELECT DefaultDiscountPercent FROM AppSettings")))
            Assert.Equal("فروشگاه نمونه", Scalar("SELECT InvoiceHeader FROM AppSettings"))
            Assert.Equal(12.5D, PublicVariables.AppSettings_.DefaultDiscountPercent)
        End Using
    End Sub

    ''' <summary>
    ''' FrmAppUserSettings: the saved default coffer and print layout are shown chosen in their
    ''' combos (a stored number finds its row), so a save passes; a print count of 0 is refused.
    ''' </summary>
    <Fact>
    Public Sub UserSettingsShowTheSavedChoicesAndRefuseAZeroPrintCount()
        DatabaseHelper.ExecuteCommand(Nothing, Nothing, "UPDATE AppUserSettings SET Coffer_ID = 1, DefaultFix_Reports_ID = 2 WHERE UserInfo_ID = 1")
        Using F As New ValroBex.FrmAppUserSettings With {.RowID_ = 1}
            Ui.Press(F, "ThisForm_Load")
            Assert.Equal(1L, CLng(CType(Ui.Member(F, "cboCoffer"), ComboBox).SelectedValue))
            Assert.Equal(2L, CLng(CType(Ui.Member(F, "cboDefaultFix_Reports_ID"), ComboBox).SelectedValue))
            SetText(F, "txtPrintCount", "0")
            Assert.Equal({"خطا"}, Caption(Ui.Press(F, "btnSaveAndClose_Click")))
            SetText(F, "txtPrintCount", "3")
            Assert.Empty(Ui.Press(F, "btnSaveAndClose_Click"))
        End Using
        Assert.Equal(3L, CLng(Scalar("SELECT PrintCount FROM AppUserSettings WHERE UserInfo_ID = 1")))
        Assert.Equal(2L, CLng(Scalar("SELECT DefaultFix_Reports_ID FROM AppUserSettings WHERE UserInfo_ID = 1")))
    End Sub

    ''' <summary>FrmAppGraphicalSettings: with the owner rule on, the forms' view mode is forced to the first; the picture becomes the main window's background.</summary>
    <Fact>
    Public Sub GraphicalSettingsForceTheViewModeUnderTheOwnerRuleAndSetTheBackground()
        Dim S = Settings()
        Dim Names = {"IsFormOwnerActive", "AppFormsViewMode", "BackGrnImgPath", "BackGrnImgLayout"}
        Dim Saved = Names.Select(Function(n) S(n)).ToArray()
        Dim Picture = Path.Combine(Path.GetTempPath(), "jtools-bg.jpg")
        Using B As New Bitmap(8, 8)
            B.Save(Picture, Drawing.Imaging.ImageFormat.Jpeg)
        End Using
        Try
            Using F As New ValroBex.FrmAppGraphicalSettings
                Ui.Press(F, "This_Form_Load")
                CType(Ui.Member(F, "chkIsFormOwnerActive"), CheckBox).Checked = True
                CType(Ui.Member(F, "cboAppFormsViewMode"), ComboBox).SelectedIndex = 1
                CType(Ui.Member(F, "cboBackgrndPicLayout"), ComboBox).SelectedIndex = 3
                SetText(F, "txtBackGrndPicpath", Picture)
                Ui.Press(F, "btnSave_Click")
            End Using
            Assert.Equal(0, CInt(S("AppFormsViewMode")))
            Assert.Equal(Picture, S("BackGrnImgPath"))
            Assert.NotNull(MainForm.BackgroundImage)
            Assert.Equal(ImageLayout.Stretch, MainForm.BackgroundImageLayout)
        Finally
            For i = 0 To Names.Length - 1
                S(Names(i)) = Saved(i)
            Next
            S.Save()
            MainForm = Nothing
        End Try
    End Sub

    ''' <summary>FrmNewUserInfo: a repeat that differs is refused; a new user is saved with his settings row and can log in.</summary>
    <Fact>
    Public Sub NewUserIsRefusedOnADifferentRepeatAndThenSavedAndCanLogIn()
        Using F As New ValroBex.FrmNewUserInfo
            Ui.Press(F, "ThisForm_Load")
            SetText(F, "txtRowName", "علی صندوقدار")
            SetText(F, "txtUserLoginName", "ali")
            SetText(F, "txtUserLoginPassword", "pw12")
            SetText(F, "txtUserLoginPasswordRepeat", "pw13")
            Assert.Equal({"خطا"}, Caption(Ui.Press(F, "btnSaveAndClose_Click")))
            Assert.Equal(-1L, New Security.UserInfo().Get_RowID("ali", "pw12"))
            SetText(F, "txtUserLoginPassword", "pw12")
            SetText(F, "txtUserLoginPasswordRepeat", "pw12")
            Ui.Press(F, "btnSaveAndClose_Click")
        End Using
        Dim ID = New Security.UserInfo().Get_RowID("ali", "pw12")
        Assert.True(ID > 1)
        Assert.Equal(1, New General.AppUserSettings().Select_By_RowID(ID).Rows.Count)
    End Sub

    ''' <summary>
    ''' FrmSelectRolesFix_AppObject and FrmSelectUserInfoRoles: a role given the person menus and
    ''' a user given that role; logged in as him, FrmMain shows only the menus the role's codes allow.
    ''' </summary>
    <Fact>
    Public Sub UserWithARoleSeesOnlyTheMenusItsCodesAllow()
        Dim RoleGuid = Guid.NewGuid(), UserGuid = Guid.NewGuid()
        Assert.True(New Security.Roles().Insert_("صندوقدار", "", RoleGuid))
        Assert.True(New Security.UserInfo().Insert_("علی", "ali", "pw12", "", False, UserGuid))
        Dim RoleID = Salesroom.Functions.Get_RowID_By_UniqueIdentifierValue("Roles", RoleGuid.ToString())
        Dim UserID = Salesroom.Functions.Get_RowID_By_UniqueIdentifierValue("UserInfo", UserGuid.ToString())

        Using F As New ValroBex.FrmSelectRolesFix_AppObject With {.Roles_ID_ = RoleID, .IsShowMaximized = False}
            F.Show()
            Dim Items = CType(Ui.Member(F, "clbItems"), CheckedListBox)
            Items.SetItemChecked(Items.Items.IndexOf("mnuPerson_BaseInfo"), True)
            Items.SetItemChecked(Items.Items.IndexOf("mnuPerson"), True)
            CType(Ui.Member(F, "btnSave"), Button).PerformClick()
            Assert.False(F.Visible)
        End Using
        Using F As New ValroBex.FrmSelectUserInfoRoles With {.UserInfo_ID_ = UserID, .IsShowMaximized = False}
            F.Show()
            Dim Items = CType(Ui.Member(F, "clbItems"), CheckedListBox)
            Items.SetItemChecked(Items.Items.IndexOf("صندوقدار"), True)
            CType(Ui.Member(F, "btnSave"), Button).PerformClick()
        End Using

        PublicVariables.CurrentUserInfo_ = New PublicVariables.UserInfoRow With {.RowID = UserID, .UserLoginName = "ali"}
        Using M As New ValroBex.FrmMain
            Ui.Press(M, "SetUserAccess")
            Dim Shown = Function(Name As String) CType(Ui.Member(M, Name), DevComponents.DotNetBar.BaseItem).Visible
            Assert.True(Shown("mnuPerson_BaseInfo"))
            Assert.True(Shown("mnuPerson"))
            Assert.True(Shown("btnPerson"))
            Assert.False(Shown("mnuPersonCategory"))
            Assert.False(Shown("mnuGoods_BaseInfo"))
            Assert.False(Shown("mnuSecurity"))
            Assert.False(Shown("mnuBackUp"))
        End Using
    End Sub

    ''' <summary>FrmUpdateRecordStatusType: documents dated up to the chosen day become final (status 2), later ones stay; a wrong date is refused.</summary>
    <Fact>
    Public Sub DocumentsUpToTheDateBecomeFinalAndLaterOnesStay()
        DatabaseHelper.ExecuteCommand(Nothing, Nothing, "INSERT INTO WhDocH (Fix_WhDocType2_ID, FDate, Fix_RecordStatusType_ID) VALUES (1, '1400/05/01', 1); " &
                                      "INSERT INTO WhDocH (Fix_WhDocType2_ID, FDate, Fix_RecordStatusType_ID) VALUES (1, '1400/07/01', 1)")
        Using F As New ValroBex.FrmUpdateRecordStatusType
            Ui.Press(F, "ThisForm_Load")
            Ui.Member(F, "ucFDate").Value = "1400/13/01"
            Assert.Equal({"خطا"}, Caption(Ui.Press(F, "btnSaveAndClose_Click")))
            Ui.Member(F, "ucFDate").Value = "1400/06/01"
            Assert.Equal({"توجه"}, Caption(Ui.Press(F, "btnSaveAndClose_Click")))
        End Using
        Assert.Equal(2L, CLng(Scalar("SELECT Fix_RecordStatusType_ID FROM WhDocH WHERE FDate = '1400/05/01'")))
        Assert.Equal(1L, CLng(Scalar("SELECT Fix_RecordStatusType_ID FROM WhDocH WHERE FDate = '1400/07/01'")))
    End Sub

    ''' <summary>FrmUpdateRecordStatusType: save and close, once the documents are made final, closes the window.</summary>
    <Fact>
    Public Sub SaveAndCloseClosesTheFinalDocumentsWindow()
        Using F As New ValroBex.FrmUpdateRecordStatusType
            F.Show()
            Ui.Member(F, "ucFDate").Value = "1400/06/01"
            Assert.Equal({"توجه"}, Caption(Ui.Press(F, "btnSaveAndClose_Click")))
            Assert.False(F.Visible)
        End Using
    End Sub

    ''' <summary>
    ''' FrmBackUp: no folder chosen is refused; the backup, on a thread of its own, writes the
    ''' program's database (the one its connection is on, here not named FendebexPOSDB) to a file in
    ''' the chosen folder and its success message shows on the window's thread.
    ''' </summary>
    <Fact>
    Public Sub BackupRefusesNoFolderAndWritesTheBackupFile()
        Dim Folder = Path.Combine(Path.GetTempPath(), "jtools-backup-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Folder)
        Dim Mdf = Path.Combine(Folder, "BackUpTestDB.mdf")
        SqlServer.SqlSession.MakeDatabase(TestServer.SchemaFile(), Mdf)
        Ui.UseDatabase(TestServer.MasterConnectionString)
        DatabaseHelper.ExecuteCommand(Nothing, Nothing, "EXEC sp_attach_db @Name, @File", "@Name", "BackUpTestDB", "@File", Mdf)
        Ui.UseDatabase(TestServer.ConnectionStringFor("BackUpTestDB"))
        Try
            Using F As New ValroBex.FrmBackUp
                F.Show()
                SetText(F, "txtPath", "")
                Assert.Equal({"خطا"}, Caption(Ui.Press(F, "btnOK_Click")))
                SetText(F, "txtPath", Folder)
                Dim Till = Date.Now.AddSeconds(20)
                Assert.Equal({"توجه"}, Caption(Answering(Sub(Shown)
                                                            Ui.Press(F, "btnOK_Click")
                                                            While Shown.Count = 0 AndAlso Date.Now < Till
                                                                Application.DoEvents()
                                                            End While
                                                        End Sub)))
                Assert.True(New FileInfo(Directory.GetFiles(Folder, "*.bak").Single()).Length > 0)
            End Using
        Finally
            Ui.UseDatabase(TestServer.MasterConnectionString)
            DatabaseHelper.ExecuteCommand(Nothing, Nothing, "EXEC sp_detach_db @Name", "@Name", "BackUpTestDB")
            Directory.Delete(Folder, True)
        End Try
    End Sub

    ''' <summary>FrmChangePassword: a repeat that differs is refused and both boxes emptied; then the user logs in with the new password only.</summary>
    <Fact>
    Public Sub ChangePasswordRefusesADifferentRepeatThenTheNewOneLogsIn()
        Using F As New ValroBex.FrmChangePassword With {.RowID_ = 1}
            Ui.Press(F, "ThisForm_Load")
            SetText(F, "txtUserLoginPassword", "newpw")
            SetText(F, "txtUserLoginPasswordRepeat", "other")
            Assert.Equal({"خطا"}, Caption(Ui.Press(F, "btnSaveAndClose_Click")))
            Assert.Equal("", CType(Ui.Member(F, "txtUserLoginPassword"), Control).Text)
            Assert.Equal(1L, New Security.UserInfo().Get_RowID("admin", "admin"))
            SetText(F, "txtUserLoginPassword", "newpw")
            SetText(F, "txtUserLoginPasswordRepeat", "newpw")
            Ui.Press(F, "btnSaveAndClose_Click")
        End Using
        Assert.Equal(-1L, New Security.UserInfo().Get_RowID("admin", "admin"))
        Assert.Equal(1L, New Security.UserInfo().Get_RowID("admin", "newpw"))
    End Sub

    ''' <summary>FrmMain: printing the reserved barcodes shows their preview and no error.</summary>
    <Fact>
    Public Sub ReservedBarcodesArePreviewed()
        Using M As New ValroBex.FrmMain
            Dim Shown = Ui.Press(M, "mnuPrintReservedBarcode_Click")
            Assert.Single(Shown)
            Assert.DoesNotContain("خطا", Caption(Shown))
        End Using
    End Sub

    ''' <summary>FrmLock: a wrong password keeps the screen locked with its message; the user's own password opens it.</summary>
    <Fact>
    Public Sub LockOpensOnlyWithTheUsersPassword()
        Using F As New ValroBex.FrmLock
            F.Show()
            SetText(F, "txtUserLoginPassword", "wrong")
            Ui.Press(F, "btnLogin_Click")
            Assert.True(F.Visible)
            Assert.Equal("کلمه عبور صحیح نمی باشد", CType(Ui.Member(F, "lblMsg"), Control).Text)
            F.Close()
            Assert.True(F.Visible)                           ' closing is refused while the password is wrong
            SetText(F, "txtUserLoginPassword", "admin")
            Ui.Press(F, "btnLogin_Click")
            Assert.False(F.Visible)
        End Using
    End Sub

    ''' <summary>FrmMain's window commands: minimize all minimizes every child, close all closes them; the dock bar command shows and hides the dock bar.</summary>
    <Fact>
    Public Sub WindowCommandsMinimizeAndCloseAllChildren()
        Dim M As New ValroBex.FrmMain
        Try
            M.Show()
            Dim A As New Form With {.MdiParent = M, .Text = "A"}, B As New Form With {.MdiParent = M, .Text = "B"}
            A.Show() : B.Show()
            Ui.Press(M, "tolMinimizeAll_Click")
            Assert.All(M.MdiChildren, Sub(c) Assert.Equal(FormWindowState.Minimized, c.WindowState))
            Ui.Press(M, "tolCloseAll_Click")
            Assert.Empty(M.MdiChildren)
            Dim DockShown = Function() CType(Ui.Member(M, "tolShowDockBar"), DevComponents.DotNetBar.ButtonItem).Checked
            Dim Before = DockShown()
            Ui.Press(M, "tolShowDockBar_Click")
            Assert.NotEqual(Before, DockShown())
            Ui.Press(M, "tolShowDockBar_Click")
            Assert.Equal(Before, DockShown())
        Finally
            M.Dispose()
        End Try
    End Sub

    ''' <summary>FrmMain in the Melvetia edition: the tool bar gets the window list and the edition's 24x24 buttons.</summary>
    <Fact>
    Public Sub MelvetiaEditionPutsTheWindowListOnTheToolBar()
        Dim SavedProduct = PublicVariables.ProductName_, SavedSkin = MelriRia.Skin.DefaultSkin.ActiveSkinName
        PublicVariables.ProductName_ = Enums.ProductName.Melvetia
        Try
            Using M As New ValroBex.FrmMain
                M.LoadProductSettings()
                Dim List = CType(Ui.Member(M, "Bar3"), DevComponents.DotNetBar.Bar).Items.OfType(Of DevComponents.DotNetBar.MdiWindowListItem)().Single()
                Assert.True(List.ShowWindowIcons)
                Assert.Equal(New Size(24, 24), CType(Ui.Member(M, "tolLock"), DevComponents.DotNetBar.ButtonItem).ImageFixedSize)
            End Using
        Finally
            PublicVariables.ProductName_ = SavedProduct
            MelriRia.Skin.DefaultSkin.ActiveSkinName = SavedSkin
        End Try
    End Sub

    ''' <summary>
    ''' GN_FrmMenu: the menu screen shows the menu tree; the desktop opens once, maximised inside the
    ''' main window, with a tile for each command, and a tile opens its window.
    ''' </summary>
    <Fact>
    Public Sub MenuScreenShowsTheTreeAndTheDesktopTilesOpenTheirWindows()
        Using F As New ValroBex.GN_FrmMenu With {.Is_Desktop = False}
            Ui.Press(F, "ThisForm_Load")
            Dim Tree = CType(Ui.Member(F, "tvMenu"), TreeView)
            Assert.Equal(1, Tree.Nodes.Count)
            Assert.Equal(4, Tree.Nodes(0).Nodes.Count)
        End Using
        Try
            Dim M = MainForm
            M.Show()
            Ui.Press(M, "tolDesktop_Click")
            Ui.Press(M, "tolDesktop_Click")
            Dim D = M.MdiChildren.OfType(Of ValroBex.GN_FrmMenu)().Single()
            Assert.Equal(FormWindowState.Maximized, D.WindowState)
            Dim Tiles = CType(Ui.Member(D, "lvDesktop"), ListView)
            Assert.Equal({"فاکتور خرید", "فاکتور فروش", "برگشت از خرید", "برگشت از فروش"}, Tiles.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text))
            Tiles.Items(0).Selected = True
            Ui.Press(D, "lvDesktop_ItemActivate")
            Dim W = Application.OpenForms.OfType(Of ValroBex.FrmNewWhDoc)().Single()
            Assert.Equal(Enums.Fix_WhDocType2.WhReceipt_BuyFromCustomer, W.Fix_WhDocType2_)
            W.Close()
        Finally
            MainForm = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' FrmTransferFromMelvetiaVer_1_0_3_9: it reads the older version's tables (Acc3, Acc2, KALA,
    ''' Invoices, InvoiceDet, Store_Simple_Docs) from the database its box names; a source that cannot
    ''' be read fails every step, each showing the server's error, and brings nothing over.
    ''' </summary>
    <Fact>
    Public Sub TransferFromADatabaseWithoutTheOldTablesBringsNothing()
        Dim Persons = CLng(Scalar("SELECT COUNT(*) FROM Person"))
        Using F As New ValroBex.FrmTransferFromMelvetiaVer_1_0_3_9
            Ui.Press(F, "ThisForm_Load")
            SetText(F, "txtConnStringSource", TestServer.NewDatabase())
            Dim Boxes As New List(Of Form), Texts As New List(Of String)
            Ui.Press(F, "btnDo1_Click", , Sub(M)
                                              If Not Boxes.Contains(M) Then Boxes.Add(M) : Texts.Add(CStr(M.GetType().GetField("msgbox_text", Ui.Flags).GetValue(M)))
                                          End Sub)
            Dim Lines = CType(Ui.Member(F, "txtInfo"), Control).Text.Split({vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries)
            Assert.Equal(5, Lines.Count(Function(l) l.EndsWith("شکست خورد")))
            Assert.Equal({"Acc3", "Acc3", "Acc2", "Store_Simple_Docs", "Invoices"}, Texts.Select(Function(t) t.Split("'"c)(1)))
        End Using
        Assert.Equal(Persons, CLng(Scalar("SELECT COUNT(*) FROM Person")))
    End Sub

    ''' <summary>
    ''' A legacy receipt (Store_Simple_Docs type 10: the cash debited, the person credited) comes over
    ''' as a cash receipt (Fix_SimpleDocType 1), a legacy payment (type 11: the person debited, the
    ''' cash credited) as a withdrawal from the coffer (3).
    ''' </summary>
    <Fact>
    Public Sub TransferKeepsReceiptsAndPaymentsApart()
        Dim Source = TestServer.NewDatabase()
        Using Cn As New SqlClient.SqlConnection(Source), Cmd As New SqlClient.SqlCommand(
            "CREATE TABLE Acc3 (AccID NVARCHAR(20), AccName NVARCHAR(50), Acc3TypeID INT, Num1 INT, Mon1 MONEY, Des NVARCHAR(50), INFO1 NVARCHAR(50), INFO2 NVARCHAR(50), INFO3 NVARCHAR(50), INFO4 NVARCHAR(50), INFO5 NVARCHAR(50), INFO6 NVARCHAR(50), INFO7 NVARCHAR(50), INFO8 NVARCHAR(50), INFO9 NVARCHAR(50));" &
            "CREATE TABLE Store_Simple_Docs (SimpleDocTypeID INT, FDate NVARCHAR(10), Tot MONEY, AccID_Bed NVARCHAR(20), AccID_Bes NVARCHAR(20), Des NVARCHAR(50));" &
            "INSERT INTO Acc3 (AccID, AccName, Acc3TypeID, Num1, Mon1) VALUES (N'5001', N'شخص قدیمی', 1, 2, 0);" &
            "INSERT INTO Store_Simple_Docs VALUES (10, N'1390/01/01', 1000, NULL, N'5001', N''), (11, N'1390/01/02', 2000, N'5001', NULL, N'');", Cn)
            Cn.Open() : Cmd.ExecuteNonQuery()
        End Using
        Using F As New ValroBex.FrmTransferFromMelvetiaVer_1_0_3_9
            Ui.Press(F, "ThisForm_Load")
            SetText(F, "txtConnStringSource", Source)
            Ui.Press(F, "btnDo1_Click")
        End Using
        Dim Kinds = DatabaseHelper.GetDataTable(Nothing, Nothing, "SELECT Fix_SimpleDocType_ID FROM SimpleDoc ORDER BY DocPrice").Rows.Cast(Of DataRow)().Select(Function(r) CInt(r(0)))
        Assert.Equal({1, 3}, Kinds)
    End Sub

    ''' <summary>FrmImageViaWebCam: the stand-in camera shows a frame and saving hands it to the caller.</summary>
    <Fact>
    Public Sub WebCamSavesItsFrame()
        Using F As New ValroBex.FrmImageViaWebCam
            Ui.Press(F, "ThisForm_Load")
            Ui.Press(F, "WebCam_SnapShot21_OnSave_Click")
            Assert.NotNull(F.Image)
        End Using
    End Sub

    ''' <summary>
    ''' A later version at NewVersionUrl opens FrmNewerVersion with it and stops the
    ''' one-shot timer; the start timer hands over to the site visits; About says whether an update is
    ''' needed and that nothing could be read when the site is down.
    ''' </summary>
    <Fact>
    Public Sub NewerVersionIsOfferedAndAboutTellsTheUpdateState()
        Dim S = Settings()
        Dim SavedUrl = S("NewVersionUrl")
        Try
            Using W As New Site("9.9.9.9")
                S("NewVersionUrl") = W.Url & "files/latestversion.txt"
                Using M As New ValroBex.FrmMain
                    Dim NewVersion = CType(Ui.Member(M, "Timer_NewVersion"), Timer)
                    NewVersion.Start()
                    Ui.Press(M, "Timer_NewVersion_Tick")
                    Assert.False(NewVersion.Enabled)
                    Dim Offer = Application.OpenForms.OfType(Of ValroBex.FrmNewerVersion)().Single()
                    Assert.Equal("9.9.9.9", CType(Ui.Member(Offer, "lblNewVersion"), Control).Text)
                    Offer.Close()

                    Ui.Press(M, "Timer_StartInternetCommunication_Tick")
                    Assert.False(CType(Ui.Member(M, "Timer_StartInternetCommunication"), Timer).Enabled)
                    Assert.True(CType(Ui.Member(M, "Timer_SiteView"), Timer).Enabled)
                End Using
                Using A As New ValroBex.About
                    Ui.Press(A, "btnLastVerionsFromWeb_Click")
                    Assert.Equal("نرم افزار نیاز به بروز رسانی دارد", CType(Ui.Member(A, "lblUpdateInfo"), Control).Text)
                End Using
                Assert.Contains("/files/latestversion.txt", W.Asked)
            End Using
            Using A As New ValroBex.About
                Ui.Press(A, "btnLastVerionsFromWeb_Click")
                Assert.Equal("نرم افزار قادر به بازیابی آخرین نسخه از اینترنت نمی باشد", CType(Ui.Member(A, "lblUpdateInfo"), Control).Text)
            End Using
        Finally
            S("NewVersionUrl") = SavedUrl
        End Try
    End Sub

    ''' <summary>FrmMain's closing: No keeps the program open; Yes with the automatic backup on opens the backup window first.</summary>
    <Fact>
    Public Sub ExitAsksAndOffersTheBackupWhenItIsAutomatic()
        Dim S = Settings()
        Dim Saved = S("AutomaticBackUp")
        Try
            S("AutomaticBackUp") = True
            Using M As New ValroBex.FrmMain
                Dim Closing = GetType(ValroBex.FrmMain).GetMethod("FrmMain_FormClosing", Ui.Flags)
                Dim E As New FormClosingEventArgs(CloseReason.UserClosing, False)
                Assert.Equal({"خروج از برنامه"}, Caption(Answering(Sub() Closing.Invoke(M, {M, E}), "No")))
                Assert.True(E.Cancel)
                E = New FormClosingEventArgs(CloseReason.UserClosing, False)
                Dim Shown = Answering(Sub() Closing.Invoke(M, {M, E}), "Yes")
                Assert.False(E.Cancel)
                Assert.Equal(2, Shown.Count)
                Assert.StartsWith(New ValroBex.FrmBackUp().Text, Shown(1))
            End Using
        Finally
            S("AutomaticBackUp") = Saved
            S.Save()
        End Try
    End Sub

    ''' <summary>FrmMain's test button opens the test window.</summary>
    <Fact>
    Public Sub TestButtonOpensTheTestWindow()
        Using M As New ValroBex.FrmMain
            Ui.Press(M, "btnTest_Click")
            Dim T = Application.OpenForms.OfType(Of ValroBex.FrmTestSelectPerson)().Single()
            Assert.True(T.Visible)
            T.Close()
        End Using
    End Sub
End Class
