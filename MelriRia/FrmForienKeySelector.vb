Imports Janus.Windows.GridEX
''' <summary>
''' A lookup dialog that lets the user pick one row from a database table and hands back that row's
''' id, code and description. The caller sets the table, the connection, the three column
''' expressions, an optional filter and an optional ordering, then shows the form; Load reads these,
''' so they must be set first. Load and every edit of the search box call FillGrid, which rebuilds a
''' SELECT and rebinds the grid. A pick by button, Enter or double-click copies the current row into
''' the Return properties and closes the dialog with OK; Exit closes it with No.
''' </summary>
Public Class FrmForienKeySelector

	Private TableNameValue As String
	Private ConnectionStringValue As String
	Private FieldCodeValue As String
	Private FieldDescValue As String
	Private FieldIdValue As String
	Private WhereClauseValue As String
	Private OrderByFieldValue As String

	''' <summary>
	''' Filled from the RowID cell by implicit conversion, so the id column's values must convert to
	''' Double.
	''' </summary>
	Private ReturnIdValue As Double
	Private ReturnCodeValue As String
	Private ReturnDescValue As String

	''' <summary>
	''' Ascending is an alias whose value equals Asc, so FillGrid treats the two the same. Asc is
	''' also the default, because the mode field starts at zero.
	''' </summary>
	Public Enum OrderByClause
		Asc
		Desc
		Ascending = Asc
	End Enum
	Private OrderByModeValue As OrderByClause
	Private FieldCodeCaptionValue As String
	Private FieldDescCaptionValue As String

	''' <summary>
	''' Mirrored button positions, worked out once in the constructor, for use when English switches
	''' the layout to left-to-right.
	''' </summary>
	Private btnReturn_Left_Location As Point
	Private btnExit_Left_Location As Point
	Private CurrentLanguage_ As Enums.Language

	''' <summary>The left-to-right places mirror the designer's, so in English the buttons stand at the left edge.</summary>
	Public Sub New()
		InitializeComponent()
		' For example, a client width of 400 and a button whose right edge is at 380 give X = 20,
		' the same gap from the left edge.
		btnReturn_Left_Location = New Point(ClientSize.Width - btnReturn.Right, btnReturn.Top)
		btnExit_Left_Location = New Point(ClientSize.Width - btnExit.Right, btnExit.Top)
	End Sub

	Public Property TableName() As String
		Get
			Return TableNameValue
		End Get
		Set(ByVal value As String)
			TableNameValue = value
		End Set
	End Property

	Public Property ConnectionString() As String
		Get
			Return ConnectionStringValue
		End Get
		Set(ByVal value As String)
			ConnectionStringValue = value
		End Set
	End Property

	Public Property FieldCode() As String
		Get
			Return FieldCodeValue
		End Get
		Set(ByVal value As String)
			FieldCodeValue = value
		End Set
	End Property

	Public Property FieldDesc() As String
		Get
			Return FieldDescValue
		End Get
		Set(ByVal value As String)
			FieldDescValue = value
		End Set
	End Property

	Public Property FieldId() As String
		Get
			Return FieldIdValue
		End Get
		Set(ByVal value As String)
			FieldIdValue = value
		End Set
	End Property

	Public Property WhereClause() As String
		Get
			Return WhereClauseValue
		End Get
		Set(ByVal value As String)
			WhereClauseValue = value
		End Set
	End Property

	Public Property OrderByField() As String
		Get
			Return OrderByFieldValue
		End Get
		Set(ByVal value As String)
			OrderByFieldValue = value
		End Set
	End Property

	Public Property ReturnId() As Double
		Get
			Return ReturnIdValue
		End Get
		Set(ByVal value As Double)
			ReturnIdValue = value
		End Set
	End Property

	Public Property ReturnCode() As String
		Get
			Return ReturnCodeValue
		End Get
		Set(ByVal value As String)
			ReturnCodeValue = value
		End Set
	End Property

	Public Property ReturnDesc() As String
		Get
			Return ReturnDescValue
		End Get
		Set(ByVal value As String)
			ReturnDescValue = value
		End Set
	End Property

	Public Property OrderByMode() As OrderByClause
		Get
			Return OrderByModeValue
		End Get
		Set(ByVal value As OrderByClause)
			OrderByModeValue = value
		End Set
	End Property

	Public Property FieldCodeCaption() As String
		Get
			' Reading this before Load replaces the value given to the setter with the grid's
			' current caption. Load then writes that value back to the grid.
			FieldCodeCaptionValue = GridEX1.CurrentTable.Columns("Fieldcode").Caption
			Return FieldCodeCaptionValue
		End Get
		Set(ByVal value As String)
			FieldCodeCaptionValue = value
		End Set
	End Property

	Public Property FieldDescCaption() As String
		Get
			FieldDescCaptionValue = GridEX1.CurrentTable.Columns("FieldDesc").Caption
			Return FieldDescCaptionValue
		End Get
		Set(ByVal value As String)
			FieldDescCaptionValue = value
		End Set
	End Property

	Public Property CurrentLanguage() As Enums.Language
		Get
			Return CurrentLanguage_
		End Get
		Set(ByVal value As Enums.Language)
			' Only the English branch moves and re-anchors the buttons. Persian and Arabic keep
			' the designer layout. Any exception here is swallowed, so a failure leaves the labels
			' partly changed.
			CurrentLanguage_ = value
			Try
				Select Case CurrentLanguage_
					Case Enums.Language.Persian
						Me.RightToLeft = Windows.Forms.RightToLeft.Yes
						Me.btnReturn.Text = "انتخاب"
						Me.btnExit.Text = "خروج"
					Case Enums.Language.English
						Me.RightToLeft = Windows.Forms.RightToLeft.No
						Me.btnReturn.Text = "Select"
						Me.btnExit.Text = "Exit"
						Me.btnReturn.Location = btnReturn_Left_Location
						Me.btnExit.Location = btnExit_Left_Location
						Me.btnReturn.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
						Me.btnExit.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
					Case Enums.Language.Arabic
						Me.RightToLeft = Windows.Forms.RightToLeft.Yes
						Me.btnReturn.Text = "اختر"
						Me.btnExit.Text = "خروج"
				End Select
			Catch ex As Exception
			End Try
		End Set
	End Property

	Private Sub FrmForienKeySelector_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

	End Sub

	Private Sub FrmForienKeySelector_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
		Select Case e.KeyCode
			Case Keys.Escape
				Me.Close()
		End Select
	End Sub

	Private Sub FrmForienKeySelector_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
		' This word stays in use when the language matches none of the three cases.
		Dim SearchText As String = "جستجوی"
		Select Case CurrentLanguage_
			Case Enums.Language.Persian
				SearchText = "جستجوی"
			Case Enums.Language.English
				SearchText = "Search"
			Case Enums.Language.Arabic
				SearchText = "بحث"
		End Select
		' The watermark uses the stored description caption, so that caption must be set before
		' the form loads.
		txtSearch.WatermarkText = SearchText & " " & FieldDescCaptionValue
		Me.txtSearch.Text = String.Empty

		GridEX1.CurrentTable.Columns("Fieldcode").Caption = FieldCodeCaptionValue
		GridEX1.CurrentTable.Columns("FieldDesc").Caption = FieldDescCaptionValue
		' When code and description are the same expression, the code column would only repeat the
		' description, so it is hidden.
		If FieldCodeValue = FieldDescValue Then GridEX1.CurrentTable.Columns("Fieldcode").Visible = False

		' Only the gray skin swaps the button images and the icon. Any other skin keeps the
		' designer images.
		Select Case MelriRia.Skin.DefaultSkin.ActiveSkinName
			Case MelriRia.Skin.DefaultSkin.SkinName.GraySkin
				btnReturn.Image = My.Resources.GrayCheck16
				btnExit.Image = My.Resources.GrayArrowLeft16
				Me.Icon = My.Resources.GrayCheckIcon
		End Select

		FillGrid()
	End Sub

	Private Sub txtSearch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSearch.KeyDown
		Select Case e.KeyCode
			Case Keys.Down
				' Focus moves to the grid only when there is more than one row to move through.
				If GridEX1.RowCount > 1 Then
					GridEX1.Focus()
				End If
			Case Keys.Enter
				' The key press is consumed so the text box does not handle Enter itself before
				' the pick runs.
				e.Handled = True
				e.SuppressKeyPress = True
				btnReturn.PerformClick()
		End Select
	End Sub

	Private Sub txtSearch_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSearch.TextChanged
		FillGrid()
	End Sub

	Private Sub btnReturn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReturn.Click
		' These guards make a pick with no usable current row do nothing, so the dialog stays open
		' and the Return values keep their old contents.
		If Me.GridEX1.RowCount = 0 Then Exit Sub
		If IsNothing(Me.GridEX1.CurrentRow) Then Exit Sub
		If Me.GridEX1.CurrentRow.RowIndex < 0 Then Exit Sub

		ReturnIdValue = Me.GridEX1.CurrentRow.Cells("RowID").Value
		ReturnCodeValue = Me.GridEX1.CurrentRow.Cells("Fieldcode").Value
		ReturnDescValue = Me.GridEX1.CurrentRow.Cells("FieldDesc").Value

		' On a modal form, setting DialogResult closes it. Escape uses Close instead, which
		' returns Cancel rather than No.
		Me.DialogResult = System.Windows.Forms.DialogResult.OK
	End Sub

	Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
		Me.DialogResult = System.Windows.Forms.DialogResult.No
	End Sub

	Private Sub GridEX1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GridEX1.KeyDown
		Select Case e.KeyCode
			Case Keys.Home
				GridEX1.MoveFirst()
			Case Keys.End
				GridEX1.MoveLast()
			Case Keys.Enter
				btnReturn.PerformClick()
			Case Keys.Up
				If GridEX1.RowCount > 0 AndAlso Not IsNothing(GridEX1.CurrentRow) Then
					' Up on the first row hands focus back to the search box, which pairs with
					' Down in the search box.
					If GridEX1.CurrentRow.Position = 0 Then
						txtSearch.Focus()
					End If
				End If
		End Select
	End Sub

	Private Sub GridEX1_RowDoubleClick(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowActionEventArgs) Handles GridEX1.RowDoubleClick
		btnReturn.PerformClick()
	End Sub

	''' <summary>
	''' Builds and runs the lookup query. For id ID, code Code, description Name, table Units and
	''' search "ab", it gives SELECT ID AS RowID, Code AS Fieldcode, Name AS FieldDesc FROM Units
	''' WHERE ((Name LIKE N'%ab%') or … ) followed by the optional AND filter and ORDER BY.
	''' </summary>
	Private Sub FillGrid()
		Dim mStringSearch As String = ""
		If Me.txtSearch.Text.Trim <> String.Empty Then mStringSearch = txtSearch.Text.Trim
		' Apostrophes are dropped because the text goes inside N'%…%' literals. An empty search
		' gives N'%%', which matches every row whose description is not NULL.
		mStringSearch = Replace(mStringSearch, "'", "")

		Dim mQuery As String = ""
		mQuery &= "SELECT " & vbCrLf
		mQuery &= FieldIdValue & " AS RowID , " & vbCrLf
		mQuery &= FieldCodeValue & " AS Fieldcode , " & vbCrLf
		mQuery &= FieldDescValue & " AS FieldDesc " & vbCrLf
		mQuery &= "FROM " & TableNameValue & " " & vbCrLf

		mQuery &= "WHERE ((" & FieldDescValue & " LIKE N'%" & mStringSearch & "%') " & vbCrLf
		' The same text is passed through six conversion functions of the helper library. A row
		' matches if its description contains any one of the seven forms.
		mQuery &= "or (" & FieldDescValue & " LIKE N'%" & AmirLibrary.AmirValidation.Validating.GetFarsi(mStringSearch) & "%') " & vbCrLf
		mQuery &= "or (" & FieldDescValue & " LIKE N'%" & AmirLibrary.AmirValidation.Validating.GetFarsi2(mStringSearch) & "%') " & vbCrLf
		mQuery &= "or (" & FieldDescValue & " LIKE N'%" & AmirLibrary.AmirValidation.Validating.GetFarsi3(mStringSearch) & "%') " & vbCrLf
		mQuery &= "or (" & FieldDescValue & " LIKE N'%" & AmirLibrary.AmirValidation.Validating.GetArabic(mStringSearch) & "%') " & vbCrLf
		mQuery &= "or (" & FieldDescValue & " LIKE N'%" & AmirLibrary.AmirValidation.Validating.GetArabic2(mStringSearch) & "%') " & vbCrLf
		mQuery &= "or (" & FieldDescValue & " LIKE N'%" & AmirLibrary.AmirValidation.Validating.GetArabic3(mStringSearch) & "%')) " & vbCrLf

		' The filter is raw SQL joined with AND after the parenthesized OR group, so it restricts
		' every search variant.
		If Trim(WhereClauseValue) <> String.Empty Then mQuery &= "AND " & WhereClauseValue & " " & vbCrLf
		If Trim(OrderByFieldValue) <> String.Empty Then
			mQuery &= "ORDER BY " & OrderByFieldValue & " "
			Select Case OrderByModeValue
				Case OrderByClause.Asc
					mQuery &= "ASC " & vbCrLf
				Case OrderByClause.Desc
					mQuery &= "DESC " & vbCrLf
			End Select
		End If
		mQuery &= " " & vbCrLf

		Dim mDataTable As New DataTable
		' The aliases RowID, Fieldcode and FieldDesc must match the cell and column names used
		' elsewhere in the form. The first table of the returned dataset becomes the grid's
		' source, replacing the previous rows on each call.
		mDataTable = AmirLibrary.AmirSQL.SQL_Direct.ReturnDataset(ConnectionStringValue, mQuery, TableNameValue).Tables(0)
		GridEX1.DataSource = mDataTable
	End Sub

End Class
