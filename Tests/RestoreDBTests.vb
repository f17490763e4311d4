Imports System.IO
Imports Xunit
Imports SR_DatabaseLayer

''' <summary>
''' RestoreDB: the restore program puts a backup of the program's database (the one its connection
''' string names, here not FendebexPOSDB) back over the changes made since; a backup file that is not
''' there is refused and the database stays as it is.
''' </summary>
<Collection("DataLayer1")>
Public Class RestoreDBTests

    <Fact>
    Public Sub RestoreDropsTheChangesMadeAfterTheBackUp()
        Dim SavedCn = Ui.UseNewDatabase()
        Dim Folder = Path.Combine(Path.GetTempPath(), "restoredb-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Folder)
        Dim Mdf = Path.Combine(Folder, "RestoreTestDB.mdf")
        SqlServer.SqlSession.MakeDatabase(TestServer.SchemaFile(), Mdf)
        Ui.UseDatabase(TestServer.MasterConnectionString)
        DatabaseHelper.ExecuteCommand(Nothing, Nothing, "EXEC sp_attach_db @Name, @File", "@Name", "RestoreTestDB", "@File", Mdf)
        Ui.UseDatabase(TestServer.ConnectionStringFor("RestoreTestDB"))
        Try
            Dim BackUp = Path.Combine(Folder, "BackUp.bak")
            DatabaseHelper.ExecuteCommand(Nothing, Nothing, "BACKUP DATABASE RestoreTestDB TO DISK = @Path", "@Path", BackUp)
            DatabaseHelper.ExecuteCommand(Nothing, Nothing, "INSERT INTO PersonCategory (RowName) VALUES (@Name)", "@Name", "AfterBackUp")
            Dim Count = Function() CInt(DatabaseHelper.ExecuteScalar(Nothing, Nothing, "SELECT COUNT(*) FROM PersonCategory WHERE RowName = 'AfterBackUp'"))
            Using F As New RestoreDB.FrmRestore
                Ui.Member(F, "txtPath").Text = Path.Combine(Folder, "Missing.bak")
                Assert.Equal({"تایید بازیابی نسخه پشتیبان", "خطا"}, Ui.Press(F, "btnOK_Click", "Yes").Select(Function(m) m.Split(":"c)(0)))
                Assert.Equal(1, Count())
                Ui.Member(F, "txtPath").Text = BackUp
                Assert.Empty(Ui.Press(F, "RestoreDataBase"))
            End Using
            Assert.Equal(0, Count())
        Finally
            Ui.UseDatabase(TestServer.MasterConnectionString)
            DatabaseHelper.ExecuteCommand(Nothing, Nothing, "EXEC sp_detach_db @Name", "@Name", "RestoreTestDB")
            Ui.UseDatabase(SavedCn)
            Directory.Delete(Folder, True)
        End Try
    End Sub

End Class
