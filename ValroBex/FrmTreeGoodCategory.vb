' Shows good categories as a tree under a single root node and lets the caller pick one, handing
' the chosen row ID back through ReturnRowID when the form closes. On load the window state is set
' from the view-mode setting. Fill_TreeView then queries the first-level categories, and AddNodes
' recurses into each one's children, so the whole hierarchy is read before the tree appears.
' IsActive and selectedRowID_ must be set before the form loads, because both are read only while
' the tree is built. Selecting goes through ReturnINFO, which refuses parent nodes unless
' CanSelectAnyLevel is set, and closing the form saves the tree font.
Imports System.Windows.Forms
Imports DevComponents.DotNetBar
Imports System.Drawing

Imports System.Security.Cryptography

Imports SR_Common
Imports SR_Common.PublicVariables
Imports AmirLibrary.AmirValidation
Imports SR_Common.Enums

Public Class FrmTreeGoodCategory

#Region "## Constants ##"

    ''' <summary>
    ''' Prefix for every error-log entry written by this form; each entry appends the failing
    ''' method's signature.
    ''' </summary>
    Private Const ClassFullName_ As String = "ValroBex\Public Class FrmTreeGoodCategory\"
    ''' <summary>
    ''' Key of the root node; ReturnINFO compares the selected node's Name with it so the root can
    ''' never be returned.
    ''' </summary>
    Private Const RootNode As String = "RootNode"
    ''' <summary>
    ''' Tag values: RT marks the root node and GC marks every category node, and
    ''' btnShowAccountTreeForm_Click switches on them.
    ''' </summary>
    Private Const RT As String = "RT"
    Private Const GC As String = "GC"
#End Region

#Region "## PrivateVariables ##"
    ''' <summary>
    ''' Row ID to preselect after the tree is filled; only values above zero are searched for, so
    ''' the default -1 selects nothing.
    ''' </summary>
    Public selectedRowID_ As Long = -1

    Private IsShowMaximized_ As Boolean = True


    ''' <summary>
    ''' When False, a node with children cannot be returned, and selecting it only expands it.
    ''' </summary>
    Private CanSelectAnyLevelValue As Boolean = False
    ''' <summary>
    ''' Stays -1 unless ReturnINFO accepts a node, so a caller can read -1 after the form closes as
    ''' nothing chosen.
    ''' </summary>
    Private ReturnRowIDValue As Long = -1
    ''' <summary>
    ''' Filter passed to every category query, first-level and child alike; All by default.
    ''' </summary>
    Private IsActive_ As Enums.IsActive = Enums.IsActive.All

#End Region

#Region "## Public Variables ##"

    ''' <summary>
    ''' Read only by FormLoadEvents in view mode 0, so changing it after the form has loaded has no
    ''' effect.
    ''' </summary>
    Public Property IsShowMaximized() As Boolean
        Get
            Return IsShowMaximized_
        End Get
        Set(ByVal value As Boolean)
            IsShowMaximized_ = value
        End Set
    End Property
    Public Property CanSelectAnyLevel() As Boolean
        Get
            Return CanSelectAnyLevelValue
        End Get
        Set(ByVal value As Boolean)
            CanSelectAnyLevelValue = value
        End Set
    End Property

    Public Property ReturnRowID() As Long
        Get
            Return ReturnRowIDValue
        End Get
        Set(ByVal value As Long)
            ReturnRowIDValue = value
        End Set
    End Property

    Public Property IsActive() As Enums.IsActive
        Get
            Return IsActive_
        End Get
        Set(ByVal value As Enums.IsActive)
            IsActive_ = value
        End Set
    End Property
#End Region

#Region "## Form Events ##"
    ''' <summary>
    ''' Persists the tree font; any error is logged instead of raised, so a failed save does not
    ''' stop the close.
    ''' </summary>
    Private Sub ThisForm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try

            Call SaveSettings()

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            Call ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & _
                   "Private Sub This_FormClosed(...) Handles Me.FormClosed", Err.Description)
        End Try
    End Sub
    Private Sub ThisForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Call FormLoadEvents()

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            Call ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & _
                   "Private Sub This_Form_Load(...) Handles Me.Load", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Escape closes without going through ReturnINFO, so ReturnRowID keeps whatever value it
    ''' already had.
    ''' </summary>
    Private Sub ThisForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            Select Case e.KeyCode
                Case Keys.Escape
                    Me.Close()
            End Select
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            Call ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & _
                   "Private Sub ThisForm_KeyDown(...) Handles Me.KeyDown", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' The button stays disabled during the refill so a second click cannot start a nested rebuild
    ''' while DoEvents pumps messages; Finally re-enables it and hides the progress bar even if
    ''' loading fails.
    ''' </summary>
    Private Sub btnFillTreeView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFillTreeView.Click
        btnFillTreeView.Enabled = False
        Try
            Me.Fill_TreeView()
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            Call ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & _
                   "Private Sub btnFillTreeView_Click(...) Handles btnFillTreeView.Click", Err.Description)
        Finally
            ProgressBarItem1.Visible = False
            btnFillTreeView.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' Opens FrmSelectGoodCategory for the selected node: the root opens it with a fixed caption
    ''' and no category, and a category node opens it with that category's ID; a node with any other
    ''' tag does nothing.
    ''' </summary>
    Private Sub btnShowAccountTreeForm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShowAccountTreeForm.Click
        Try

            If IsNothing(TreeView1.SelectedNode) Then
                Exit Sub
            End If

            Dim tmpNode As TreeNode = TreeView1.SelectedNode
            Dim TreeViewNodeRowType As String = AmirLibrary.AmirValidation.Validating.GetStringValue(tmpNode.Tag, "")
            Dim TreeViewNodeRowName As String = AmirLibrary.AmirValidation.Validating.GetStringValue(tmpNode.Name, "")
            Dim TreeViewNodeRowID As Long = AmirLibrary.AmirValidation.Validating.GetNumericValue(tmpNode.Name, -1D)
            Select Case TreeViewNodeRowType
                Case RT


                    Dim SGCFC As New FrmSelectGoodCategory
                    With SGCFC
                        .Text = "طبقه بندی کالا"
                        .IsShowMaximized = False
                        ' In view mode 0 the new form is owned by this one only when
                        ' IsFormOwnerActive is set, and in mode 1 it becomes an MDI child of
                        ' FrmMain; any other value leaves it a standalone window.
                        Select Case My.Settings.AppFormsViewMode
                            Case 0
                                If My.Settings.IsFormOwnerActive = True Then
                                    .Owner = Me
                                End If
                            Case 1
                                .MdiParent = FrmMain
                        End Select
                        .Show()
                        .Focus()
                    End With


                    Exit Sub
                Case GC
                    Dim SGCFC As New FrmSelectGoodCategory

                    With SGCFC

                        .GoodCategory_ID_ = TreeViewNodeRowID
                        .IsShowMaximized = False
                        Select Case My.Settings.AppFormsViewMode
                            Case 0
                                If My.Settings.IsFormOwnerActive = True Then
                                    .Owner = Me
                                End If
                            Case 1
                                .MdiParent = FrmMain
                        End Select
                        .Show()
                        .Focus()

                    End With

            End Select
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            Call ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & _
                   "Private Sub btnShowAccountTreeForm_Click(...) Handles btnShowAccountTreeForm.Click", Err.Description)
        Finally

        End Try

    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    Private Sub btnChangeFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChangeFont.Click
        ClsGeneral.Change_Font(TreeView1)
    End Sub
    ''' <summary>
    ''' A double-click reuses the Select button's handler, so the same visibility and level checks
    ''' apply.
    ''' </summary>
    Private Sub TreeView1_NodeMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles TreeView1.NodeMouseDoubleClick
        btnSelect.PerformClick()
    End Sub
    Private Sub btnSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelect.Click
        ReturnINFO()
    End Sub
#End Region

#Region "## General Usage Methods ##"

    ''' <summary>
    ''' Order matters: window state first, then the tree, then access rules, then the saved font,
    ''' which is applied once the nodes exist.
    ''' </summary>
    Private Sub FormLoadEvents()

        Try
            Select Case My.Settings.AppFormsViewMode
                Case 0
                    If IsShowMaximized_ Then
                        Me.WindowState = FormWindowState.Maximized
                    End If
                Case 1
                    Me.WindowState = FormWindowState.Normal
            End Select
            Call Fill_TreeView()
            Call SetUserAccess()
            Call LoadSettings()
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            Call ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & _
                   "Private Sub FormLoadEvents()", Err.Description)
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the whole tree. The root is built off-screen and attached only after every level is
    ''' loaded, so the control receives the finished hierarchy in one Add.
    ''' </summary>
    Public Sub Fill_TreeView()
        TreeView1.Nodes.Clear()
        ProgressBarItem1.Visible = True

        Dim RootTreeNode As New Windows.Forms.TreeNode
        With RootTreeNode
            .Name = RootNode
            .Text = "درختواره طبقه بندی کالاها"
            .Tag = RT
        End With

        Dim GC_BUS As New SR_DatabaseLayer.Salesroom.GoodCategory
        ' Called with -1 as the parent argument, whereas AddNodes passes a category's own ID to
        ' fetch that category's children; the rows returned here become the root's direct
        ' children.
        Dim All_dt As DataTable = GC_BUS.Select_All_(IsActive_, -1L, "")

        ' The progress bar counts only first-level rows, and deeper rows loaded by AddNodes do not
        ' advance it. For example, 5 first-level categories with 40 descendants give a maximum of
        ' 5.
        ProgressBarItem1.Maximum = All_dt.Rows.Count
        ProgressBarItem1.Minimum = 0
        ProgressBarItem1.Value = 0

        For Each All_dr As DataRow In All_dt.Rows
            Dim tmpNode As New TreeNode
            With tmpNode
                ' The node Name holds the row ID as text, which ReturnINFO and the preselection
                ' search read back later; Text combines code and name, such as "12 - Tools".
                .Name = AmirLibrary.AmirValidation.Validating.GetNumericValue(All_dr("RowID"), -1D)
                .Tag = GC
                .Text = AmirLibrary.AmirValidation.Validating.GetStringValue(All_dr("RowCode") & " - " & All_dr("RowName"), "")
            End With
            ProgressBarItem1.Value += 1
            ' DoEvents keeps the window responsive during the per-row queries, but it also lets
            ' other events run before the tree is complete.
            System.Windows.Forms.Application.DoEvents()

            tmpNode = AddNodes(tmpNode, AmirLibrary.AmirValidation.Validating.GetNumericValue(All_dr("RowID"), -1D))
            RootTreeNode.Nodes.Add(tmpNode)

        Next

        TreeView1.Nodes.Add(RootTreeNode)
        TreeView1.Nodes(RootNode).Expand()
        All_dt = Nothing
        GC_BUS = Nothing

        ' Searches every descendant of the root by Name for selectedRowID_; when nothing matches,
        ' indexing the empty result throws and the empty Catch leaves the selection unset.
        Try
            If selectedRowID_ > 0 Then
                TreeView1.SelectedNode = TreeView1.Nodes(0).Nodes.Find(selectedRowID_, True)(0)
            End If
        Catch ex As Exception

        End Try

        ProgressBarItem1.Visible = False

    End Sub
    ''' <summary>
    ''' Loads a node's children recursively, with one query per node; each child is filled with its
    ''' own descendants before it is attached. For N categories, Fill_TreeView and AddNodes together
    ''' make N+1 queries. The node passed in is the node returned.
    ''' </summary>
    Private Function AddNodes(ByVal node_ As TreeNode, ByVal GoodCategory_ID_ As Long) As TreeNode

        Dim GC_BUS As New SR_DatabaseLayer.Salesroom.GoodCategory
        Dim All_dt As DataTable = GC_BUS.Select_All_(IsActive_, GoodCategory_ID_, "")

        For Each All_dr As DataRow In All_dt.Rows
            Dim tmpNode As New TreeNode
            With tmpNode
                .Name = AmirLibrary.AmirValidation.Validating.GetNumericValue(All_dr("RowID"), -1D)
                .Tag = GC
                .Text = AmirLibrary.AmirValidation.Validating.GetStringValue(All_dr("RowCode") & " - " & All_dr("RowName"), "")
            End With
            System.Windows.Forms.Application.DoEvents()

            tmpNode = AddNodes(tmpNode, AmirLibrary.AmirValidation.Validating.GetNumericValue(All_dr("RowID"), -1D))
            node_.Nodes.Add(tmpNode)

        Next

        All_dt = Nothing
        GC_BUS = Nothing
        Return node_
    End Function
  
    ''' <summary>
    ''' Returns the selection and closes the form; every failed check exits with the form still
    ''' open.
    ''' </summary>
    Private Sub ReturnINFO()
        ' A hidden Select button disables selection completely, including selection by
        ' double-click.
        If btnSelect.Visible = False Then
            Exit Sub
        End If

        If IsNothing(TreeView1.SelectedNode) Then
            Exit Sub
        End If

        ' With CanSelectAnyLevel False, a category with 3 children is expanded instead of
        ' returned, while a leaf is accepted. The RootNode check below stops the root when any
        ' level is allowed or when the root has no children.
        If CanSelectAnyLevelValue = False AndAlso TreeView1.SelectedNode.Nodes.Count > 0 Then
            TreeView1.SelectedNode.Expand()
            Exit Sub
        Else
            If TreeView1.SelectedNode.Name = RootNode Then
                Exit Sub
            Else
                ReturnRowIDValue = AmirLibrary.AmirValidation.Validating.GetNumericValue(TreeView1.SelectedNode.Name, -1D)
            End If
        End If

        Me.Close()
    End Sub

#End Region

#Region "## Form Settings ##"

    ''' <summary>
    ''' Reads the font that SaveSettings stores under this form's key; FormLoadEvents calls it after
    ''' Fill_TreeView.
    ''' </summary>
    Private Sub LoadSettings()
        Try
            TreeView1.Font = Settings_Font.Default.FrmTreeGoodCategory__TreeView
        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            Call ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & _
                   "Private Sub LoadSettings()", Err.Description)
        End Try
    End Sub

    Private Sub SaveSettings()
        Try
            Settings_Font.Default.FrmTreeGoodCategory__TreeView = TreeView1.Font
            Settings_Font.Default.Save()

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            Call ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & _
                   "Sub SaveSettings()", Err.Description)
        End Try

    End Sub

#End Region

#Region "## User Access Area ##"

    ''' <summary>
    ''' Called from FormLoadEvents after the tree is filled and before the saved font is applied.
    ''' </summary>
    Private Sub SetUserAccess()
        Try

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            Call ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & _
                   "Private Sub SetUserAccess()", Err.Description)
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' LoadProductSettings runs after InitializeComponent, so its icon change is applied to a fully
    ''' initialised form.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        LoadProductSettings()
    End Sub

    ''' <summary>
    ''' Chooses the window icon from ProductName_; only Melvetia changes it, and every other product
    ''' keeps the designer icon.
    ''' </summary>
    Sub LoadProductSettings()
        Try
            Select Case ProductName_
                Case Enums.ProductName.NotSelected

                Case Enums.ProductName.BribeRen

                Case Enums.ProductName.Melvetia
                    Me.Icon = My.Resources.MelvetiaSkin_Good1

            End Select

        Catch ex As Exception
            LastErrorDesc_ = Err.Description
            Call ErrorLog.WriteLog(Err.Number.ToString(), ClassFullName_ & _
                   "Sub LoadProductSettings()", Err.Description)
        End Try

    End Sub

End Class
