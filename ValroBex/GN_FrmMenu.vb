Imports SR_Common

''' <summary>
''' The menu screen (a tree) and the desktop (tiles inside the main window) of tolMenues and
''' tolDesktop. Items come from the GN_Menue table under the root GN_Menue_ID_ROOT; an item with a
''' function code runs General.GN_MenuClickEvent.Do_Functions with it.
''' </summary>
Public Class GN_FrmMenu
    Private Const ClassFullName_ As String = "ValroBex\Public Class GN_FrmMenu\"

    Public Property Is_Desktop As Boolean
    Public Property GN_Menue_ID_ROOT As Long = 1

    Private dt_ As New DataTable

    ' The desktop becomes a maximised child of the main window before it first shows.
    Protected Overrides Sub SetVisibleCore(ByVal value As Boolean)
        If value AndAlso Is_Desktop AndAlso Me.MdiParent Is Nothing Then Me.MdiParent = My.Forms.FrmMain : Me.WindowState = FormWindowState.Maximized
        MyBase.SetVisibleCore(value)
    End Sub

    Private Sub ThisForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Dim da As New SqlClient.SqlDataAdapter("SELECT RowID, Parent_ID, RowName, Function_RowID FROM GN_Menue ORDER BY OrderNo, RowID", PublicVariables.CnString)
            da.Fill(dt_)
            If Is_Desktop Then
                Me.Text = "میز کار"
                tvMenu.Visible = False
                lvDesktop.Visible = True
                Fill_Desktop(GN_Menue_ID_ROOT)
            Else
                Fill_Tree(tvMenu.Nodes, GN_Menue_ID_ROOT)
                tvMenu.ExpandAll()
            End If
        Catch ex As Exception
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)
        End Try
    End Sub

    Private Sub ThisForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub

    Private Function Children(ByVal Parent_ID As Long) As DataRow()
        Return dt_.Select("Parent_ID = " & Parent_ID.ToString)
    End Function

    Private Sub Fill_Tree(ByVal Nodes As TreeNodeCollection, ByVal Parent_ID As Long)
        For Each r As DataRow In Children(Parent_ID)
            Dim n As TreeNode = Nodes.Add(r("RowName").ToString)
            n.Tag = r("Function_RowID")
            Fill_Tree(n.Nodes, CLng(r("RowID")))
        Next
    End Sub

    ' The desktop shows every item that runs a function, at any depth under the root.
    Private Sub Fill_Desktop(ByVal Parent_ID As Long)
        For Each r As DataRow In Children(Parent_ID)
            If AmirLibrary.AmirValidation.Validating.GetNumericValue(r("Function_RowID"), 0) <> 0 Then
                lvDesktop.Items.Add(r("RowName").ToString).Tag = r("Function_RowID")
            End If
            Fill_Desktop(CLng(r("RowID")))
        Next
    End Sub

    Private Sub tvMenu_NodeMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles tvMenu.NodeMouseDoubleClick
        Run(e.Node.Tag)
    End Sub

    Private Sub tvMenu_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tvMenu.KeyDown
        If e.KeyCode = Keys.Enter AndAlso tvMenu.SelectedNode IsNot Nothing Then Run(tvMenu.SelectedNode.Tag)
    End Sub

    Private Sub lvDesktop_ItemActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvDesktop.ItemActivate
        If lvDesktop.SelectedItems.Count > 0 Then Run(lvDesktop.SelectedItems(0).Tag)
    End Sub

    Private Sub Run(ByVal Function_RowID As Object)
        General.GN_MenuClickEvent.Do_Functions(AmirLibrary.AmirValidation.Validating.GetNumericValue(Function_RowID, 0))
    End Sub
End Class
