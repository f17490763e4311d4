''' <summary>The roles a user holds (UserInfoRoles); FrmSelectUserInfo opens it for the selected user.</summary>
Public Class FrmSelectUserInfoRoles
    Inherits FrmCheckedLinks

    Public Property UserInfo_ID_ As Long
        Get
            Return Owner_ID
        End Get
        Set(ByVal value As Long)
            Owner_ID = value
        End Set
    End Property

    Public Sub New()
        Text = "نقش های کاربر"
        LinkTable = "UserInfoRoles" : OwnerField = "UserInfo_ID" : ItemField = "Roles_ID"
        ItemsSql = "SELECT RowID, RowName FROM Roles WHERE IsActive = 1 ORDER BY RowID"
    End Sub
End Class
