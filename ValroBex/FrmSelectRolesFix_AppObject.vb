''' <summary>The access codes a role holds (RolesFix_AppObject); FrmSelectRoles opens it for the selected role.</summary>
Public Class FrmSelectRolesFix_AppObject
    Inherits FrmCheckedLinks

    Public Property Roles_ID_ As Long
        Get
            Return Owner_ID
        End Get
        Set(ByVal value As Long)
            Owner_ID = value
        End Set
    End Property

    Public Sub New()
        Text = "دسترسی های نقش"
        LinkTable = "RolesFix_AppObject" : OwnerField = "Roles_ID" : ItemField = "Fix_AppObject_ID"
        ItemsSql = "SELECT RowID, RowName FROM Fix_AppObject ORDER BY RowID"
    End Sub
End Class
