Imports System.Data.SqlClient

Namespace Security

    ''' <summary>The program's users: login name, password (kept as its SHA-256 hash), administrator flag.</summary>
    Public Class UserInfo
        Inherits NamedTable
        Public Sub New()
        End Sub
        Public Sub New(ByVal Tr As SqlTransaction, ByVal Cn As SqlConnection)
            MyBase.New(Tr, Cn)
        End Sub

        Protected Overrides ReadOnly Property Owned() As String()
            Get
                ' Each entry is a table with a WHERE clause that picks the rows pointing at this
                ' user through the @RowID parameter.
                Return New String() {"AppUserSettings WHERE UserInfo_ID = @RowID", "UserInfoRoles WHERE UserInfo_ID = @RowID"}
            End Get
        End Property

        Friend Shared Function PasswordHash(ByVal Password As String) As String
            Using H As System.Security.Cryptography.SHA256 = System.Security.Cryptography.SHA256.Create()
                ' UTF-8 bytes are hashed with SHA-256 and the 32-byte result is written by
                ' BitConverter as dashed hex pairs; removing the dashes and lowering the case
                ' gives 64 lowercase hex characters. Insert_, Update_Password and Get_RowID all
                ' use this method, so changing the encoding or letter case would stop every stored
                ' password from matching.
                Return BitConverter.ToString(H.ComputeHash(Text.Encoding.UTF8.GetBytes(Password))).Replace("-", "").ToLower()
            End Using
        End Function

        Public Function Insert_(ByVal RowName As String, ByVal UserLoginName As String, ByVal UserLoginPassword As String, ByVal RowDesc As String, ByVal IsAdmin As Boolean, ByVal UniqueIdentifierValue As Guid) As Boolean
            Return Ins("RowName", RowName, "UserLoginName", UserLoginName, "UserLoginPassword", PasswordHash(UserLoginPassword), "RowDesc", RowDesc, "IsAdmin", IsAdmin,
                       "UniqueIdentifierValue", UniqueIdentifierValue)
        End Function

        Public Function Update_(ByVal RowID As Int64, ByVal RowName As String, ByVal UserLoginName As String, ByVal RowDesc As String, ByVal IsAdmin As Boolean, ByVal IsActive As Boolean) As Boolean
            ' The password is not touched here; it changes only through Update_Password.
            Return Upd(RowID, "RowName", RowName, "UserLoginName", UserLoginName, "RowDesc", RowDesc, "IsAdmin", IsAdmin, "IsActive", IsActive)
        End Function

        ''' <summary>The users, without their password hashes.</summary>
        Public Shadows Function Select_All(ByVal IsActive As Integer, ByVal Where As String) As DataTable
            ' Shadows hides the base method only when the call is made through a UserInfo
            ' reference; through a NamedTable reference the base version runs and the password
            ' column stays in the result.
            Return WithoutPassword(MyBase.Select_All(IsActive, Where))
        End Function

        Public Shadows Function Select_By_RowID(ByVal RowID As Int64) As DataTable
            Return WithoutPassword(MyBase.Select_By_RowID(RowID))
        End Function

        Private Shared Function WithoutPassword(ByVal Dt As DataTable) As DataTable
            ' DataColumnCollection.Remove throws ArgumentException when the column is absent, so
            ' the base result must contain UserLoginPassword.
            Dt.Columns.Remove("UserLoginPassword")
            Return Dt
        End Function

        Public Function Update_Password(ByVal RowID As Int64, ByVal UserLoginPassword As String) As Boolean
            Return Upd(RowID, "UserLoginPassword", PasswordHash(UserLoginPassword))
        End Function

        Public Function IsUnique_UserLoginName(ByVal UserLoginName As String, ByVal RowID As Int64) As Boolean
            Return IsUnique("UserInfo", "UserLoginName", UserLoginName, RowID)
        End Function

        ''' <summary>The active user with this login name and password, -1 when there is none.</summary>
        Public Function Get_RowID(ByVal UserLoginName As String, ByVal UserLoginPassword As String) As Int64
            ' The typed password is hashed with PasswordHash and compared with the stored hash,
            ' never as plain text; inactive users never match, and MIN picks the lowest RowID if a
            ' login name and hash appear twice.
            Return ScalarID("SELECT MIN(RowID) FROM UserInfo WHERE UserLoginName = @Name AND UserLoginPassword = @Password AND IsActive = 1",
                            "@Name", UserLoginName, "@Password", PasswordHash(UserLoginPassword))
        End Function

    End Class

    ''' <summary>Roles: a user holds roles (UserInfoRoles), a role holds access codes (RolesFix_AppObject).</summary>
    Public Class Roles
        Inherits SimpleTable
        Public Sub New()
        End Sub
        Public Sub New(ByVal Tr As SqlTransaction, ByVal Cn As SqlConnection)
            MyBase.New(Tr, Cn)
        End Sub

        Protected Overrides ReadOnly Property Owned() As String()
            Get
                ' A role's user assignments and access codes are the rows listed here, picked
                ' through @RowID.
                Return New String() {"UserInfoRoles WHERE Roles_ID = @RowID", "RolesFix_AppObject WHERE Roles_ID = @RowID"}
            End Get
        End Property

        Public Overloads Function Insert_(ByVal RowName As String, ByVal RowDesc As String, ByVal UniqueIdentifierValue As Guid) As Boolean
            ' Overloads adds this Insert_ beside any the base class has; only name, description
            ' and identifier are written.
            Return Ins("RowName", RowName, "RowDesc", RowDesc, "UniqueIdentifierValue", UniqueIdentifierValue)
        End Function

    End Class

End Namespace
