' Lets the user pick a goods category through either a tree dialog or a list dialog, keeps the
' chosen row id, and shows that category's code and name. Both button handlers and the ID setter
' feed into Search_, which clears the two text boxes and refills them from the first row the
' database layer returns for the current id. A value of -1 means nothing is selected. The
' constructor also swaps in product-specific button images after the designer builds the controls.
Imports DevComponents.DotNetBar

Public Class ucGoodCaterorySelector
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' This prefix is written into error log entries so a logged failure can be traced to this
    ''' control and method.
    ''' </summary>
    Const ClassFullName_ As String = "ValroBex\Public Class ucGoodCaterorySelector\"

    ''' <summary>
    ''' Holds the current selection, with -1 meaning none; btnClearSelection restores that value.
    ''' Both dialog handlers convert it with CLng, so it must stay numeric.
    ''' </summary>
    Dim KalaGroupIDValue As Object = -1
    Dim CanSelectAnyLevelValue As Boolean = False

    ''' <summary>
    ''' ID is kept separately from KalaGroupIDValue. A dialog pick updates only KalaGroupIDValue, so
    ''' reading ID afterwards returns the last value assigned to ID, not the current selection.
    ''' </summary>
    Dim IDValue As Object
    Dim IsActive_ As SR_Common.Enums.IsActive
    Dim ButtonEnabled_ As Boolean

    ''' <summary>
    ''' The tree dialog opens preselected at the current category and shows only its select button.
    ''' Only a positive ReturnRowID counts as a choice, so closing without picking leaves the
    ''' previous selection and text unchanged.
    ''' </summary>
    Private Sub btnSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelect.Click

        Using fTree As New FrmTreeGoodCategory

        With fTree
            .IsShowMaximized = False
            .CanSelectAnyLevel = CanSelectAnyLevelValue
            .btnSelect.Visible = True
            .btnShowAccountTreeForm.Visible = False
            .btnFillTreeView.Visible = False
            .btnChangeFont.Visible = False

            .IsActive = IsActive_

            ' CLng turns Nothing into 0 but throws on a non-numeric object, so KalaGroupID must
            ' only be assigned numbers or Nothing.
            .selectedRowID_ = CLng(KalaGroupIDValue)
            .ShowDialog()

            If (.ReturnRowID > 0) Then
                KalaGroupIDValue = .ReturnRowID
                Search_()
            End If
        End With
        End Using
    End Sub

    ''' <summary>
    ''' Unlike the tree dialog, this picker gets no preselected row. Instead it filters by active
    ''' state, using the enum's integer value as the combo index, so the enum values must line up
    ''' with the combo item order.
    ''' </summary>
    Private Sub btnSelect2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelect2.Click
        Using fLInk As New FrmReturnGoodCategory
        With fLInk
            .IsShowMaximized = False
            .CanSelectAnyLevel = CanSelectAnyLevelValue
            .btnSelect.Visible = True
            .cboIsActive_GoodCategory.SelectedIndex = CInt(IsActive_)

            .ShowDialog()

            If (.ReturnRowID > 0) Then
                KalaGroupIDValue = .ReturnRowID
                Search_()
            End If
        End With
        End Using
    End Sub

    ''' <summary>
    ''' Restores the no-selection state directly instead of calling Search_, so no database query
    ''' runs.
    ''' </summary>
    Private Sub btnClearSelection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClearSelection.Click
        KalaGroupIDValue = -1
        txtRowCode.Text = ""
        txtKalaGroupName.Text = ""
    End Sub

    ''' <summary>
    ''' The boxes are cleared before the lookup, so a Nothing id or an empty result leaves them
    ''' blank rather than showing a stale category.
    ''' </summary>
    Private Sub Search_()
        txtRowCode.Text = ""
        txtKalaGroupName.Text = ""
        If IsNothing(KalaGroupIDValue) Then Exit Sub
        Dim dt As DataTable
        Dim SearchClass As New SR_DatabaseLayer.Salesroom.GoodCategory
        dt = SearchClass.Select_By_RowID(CLng(KalaGroupIDValue))
        ' Only the first returned row is read, and "" is passed as the fallback for each column
        ' value.
        If dt.Rows.Count > 0 Then
            txtRowCode.Text = AmirLibrary.AmirValidation.Validating.GetStringValue(dt.Rows(0)("RowCode"), "")
            txtKalaGroupName.Text = AmirLibrary.AmirValidation.Validating.GetStringValue(dt.Rows(0)("RowName"), "")
        End If
        dt = Nothing
    End Sub

#Region "Property"
    ''' <summary>
    ''' Setting this does not call Search_, so the text boxes keep showing the previous category
    ''' until a dialog pick or an ID assignment refreshes them.
    ''' </summary>
    Public Property KalaGroupID() As Object
        Get
            Return KalaGroupIDValue
        End Get
        Set(ByVal value As Object)
            KalaGroupIDValue = value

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

    ''' <summary>
    ''' The setter maps DBNull to -1, so a null bound value becomes no selection. It then copies the
    ''' value into KalaGroupIDValue and reloads the display. For example, ID = 12 sets
    ''' KalaGroupIDValue to 12, and Search_ fills in row 12's code and name.
    ''' </summary>
    Public Property ID() As Object
        Get
            Return IDValue
        End Get
        Set(ByVal value As Object)
            If IsDBNull(value) Then
                value = -1
            End If
            IDValue = value
            KalaGroupIDValue = ID
            Search_()
        End Set
    End Property
    ''' <summary>
    ''' Passed to both dialogs to limit which categories they list; btnSelect2 uses it as a combo
    ''' box index.
    ''' </summary>
    Public Property IsActive() As SR_Common.Enums.IsActive
        Get
            Return IsActive_
        End Get
        Set(ByVal value As SR_Common.Enums.IsActive)
            IsActive_ = value
        End Set
    End Property

    ''' <summary>
    ''' Enables or disables all three buttons together. The stored flag is only returned by the
    ''' getter and is not otherwise read.
    ''' </summary>
    Public Property ButtonEnabled() As Boolean
        Get
            Return ButtonEnabled_
        End Get
        Set(ByVal value As Boolean)
            ButtonEnabled_ = value
            btnClearSelection.Enabled = value
            btnSelect.Enabled = value
            btnSelect2.Enabled = value
        End Set
    End Property
#End Region

#Region "Inherited"
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Must run after InitializeComponent, because it changes images and text on buttons that
        ' call creates.
        LoadProductSettings()
    End Sub
#End Region


#Region "Import Product Settings"
    Sub LoadProductSettings()
        Try
            Select Case SR_Common.PublicVariables.ProductName_
                ' Melvetia and any other product keep the designer look. Only MelvetiaSkin swaps
                ' in images and clears the "..." text.
                Case SR_Common.Enums.ProductName.Melvetia
                Case SR_Common.Enums.ProductName.MelvetiaSkin
                    btnSelect.Image = My.Resources.MelvetiaSkin__FK_Find
                    btnSelect.Text = ""
                    btnClearSelection.Image = My.Resources.MelvetiaSkin_FK_Clear

                Case Else

            End Select
        Catch ex As Exception
            ' Failures while applying the skin are logged and not rethrown, so the control still
            ' finishes constructing with its designer look.
            SR_Common.PublicVariables.LastErrorDesc_ = Err.Description
            SR_Common.ErrorLog.WriteLog(Err.Number.ToString, ClassFullName_ + "Sub LoadProductSettings()", Err.Description)
        End Try
    End Sub
#End Region
End Class
