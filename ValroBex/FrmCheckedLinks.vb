Imports SR_Common
Imports SR_DatabaseLayer

''' <summary>
''' Ties one owner row to items of another table through a link table, as a list of check boxes:
''' the roles of a user (FrmSelectUserInfoRoles) and the access codes of a role
''' (FrmSelectRolesFix_AppObject). Save replaces the owner's links with the checked items.
''' </summary>
Public Class FrmCheckedLinks
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Prefix for the routine names written to ErrorLog.txt, so each logged error names this class
    ''' and its routine.
    ''' </summary>
    Private Const ClassFullName_ As String = "ValroBex\Public Class FrmCheckedLinks\"

    Public Property IsShowMaximized As Boolean = True
    ''' <summary>
    ''' Protected so a subclass can set the owner and link settings before the form loads; Load and
    ''' SaveLinks build their SQL from these fields.
    ''' </summary>
    Protected Owner_ID As Long = -1
    ''' <summary>
    ''' ItemsSql must return RowID and RowName columns, because Load reads both by name.
    ''' </summary>
    Protected LinkTable, OwnerField, ItemField, ItemsSql As String

    Private WithEvents clbItems As New CheckedListBox
    Private WithEvents btnSave As New Button
    Private WithEvents btnExit As New Button
    ''' <summary>
    ''' Holds the items in the same order as clbItems' entries, so checked index i in SaveLinks maps
    ''' to Items_.Rows(i).
    ''' </summary>
    Private Items_ As New DataTable

    Public Sub New()
        Dim pnl As New FlowLayoutPanel
        pnl.Dock = DockStyle.Bottom
        pnl.Height = 34
        btnSave.Text = "ثبت و خروج"
        btnExit.Text = "خروج"
        pnl.Controls.AddRange(New Control() {btnSave, btnExit})
        clbItems.Dock = DockStyle.Fill
        clbItems.CheckOnClick = True
        Controls.Add(clbItems)
        Controls.Add(pnl)
        RightToLeft = Windows.Forms.RightToLeft.Yes
        Font = New Font("Tahoma", 8.25!)
        Size = New Size(400, 500)
        KeyPreview = True
    End Sub

    Private Sub ThisForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            If IsShowMaximized Then WindowState = FormWindowState.Maximized
            Items_ = GetDataTable(Nothing, Nothing, ItemsSql)
            ' Reads only the item ids already linked to Owner_ID.
            Dim Linked As DataTable = GetDataTable(Nothing, Nothing, "SELECT " & ItemField & " FROM " & LinkTable & " WHERE " & OwnerField & " = @ID", "@ID", Owner_ID)
            For Each r As DataRow In Items_.Rows
                ' An item is added checked when a linked row carries its id; for example, the item
                ' with RowID 7 is checked if Linked holds a row whose ItemField is 7.
                clbItems.Items.Add(r("RowName").ToString, Linked.Select(ItemField & " = " & r("RowID").ToString).Length > 0)
            Next
        Catch ex As Exception
            ' On failure the error is logged, and the form still opens with whatever items were
            ' added before it.
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)
        End Try
    End Sub

    Private Sub ThisForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then Close()
    End Sub

    Private Sub btnExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Close()
    End Sub

    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click
        ' The form closes only after a committed save; otherwise MsgLastError runs after SaveLinks
        ' has put the error text in LastErrorDesc_.
        If SaveLinks() Then Close() Else ClsGeneral.MsgLastError()
    End Sub

    ''' <summary>Deletes the owner's links and inserts one for each checked item, in one transaction.</summary>
    Private Function SaveLinks() As Boolean
        Dim cn As New SqlClient.SqlConnection(PublicVariables.CnString)
        Dim tr As SqlClient.SqlTransaction = Nothing
        Try
            cn.Open()
            tr = cn.BeginTransaction
            ' Deleting before inserting makes the saved links match the checked set exactly; with
            ' nothing checked, the owner is left with no links.
            ExecuteCommand(tr, cn, "DELETE FROM " & LinkTable & " WHERE " & OwnerField & " = @ID", "@ID", Owner_ID)
            For Each i As Integer In clbItems.CheckedIndices
                ExecuteCommand(tr, cn, "INSERT INTO " & LinkTable & " (" & OwnerField & ", " & ItemField & ", InsertedBy, FDateInsert, FTimeInsert, RowUpdateVersion) VALUES (@ID, @Item, @User, @FDate, @FTime, 1)",
                               "@ID", Owner_ID, "@Item", Items_.Rows(i)("RowID"), "@User", PublicVariables.CurrentUserInfo_.RowID, "@FDate", FDateNow(), "@FTime", FTimeNow())
            Next
            tr.Commit()
            Return True
        Catch ex As Exception
            ' Rolling back also undoes the delete, so a failed save keeps the old links; tr is
            ' still Nothing if Open failed.
            If tr IsNot Nothing Then tr.Rollback()
            PublicVariables.LastErrorDesc_ = Err.Description
            ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ & "Private Function SaveLinks()", Err.Description)
            Return False
        Finally
            ' Runs on both success and failure, closing the connection either way.
            cn.Close()
        End Try
    End Function
End Class
