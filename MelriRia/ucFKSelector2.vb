''' <summary>
''' A WinForms control for picking one row of a database table by its id and showing that row's
''' description in a text box. The Select button opens FrmForienKeySelector with this control's
''' table, field, filter and sort settings and copies back the chosen id and description. The Clear
''' button resets the selection. Setting ID queries the table through SearchId. Each path ends by
''' raising selectedID_Changed, except setting ID below zero. ConnectionString, TableName, FieldId
''' and FieldDesc must be set before ID, because the ID setter runs its query at once.
''' </summary>
<System.Drawing.ToolboxBitmapAttribute(GetType(ucFKSelector2), "uc_ForienKeySelector.bmp")> _
Public Class ucFKSelector2

#Region " Database Values "

    ''' <summary>
    ''' Asc and its four aliases all equal 0, so SearchId's Select Case treats any of them as
    ''' ascending. A value other than 0 or 1 adds no direction word, and the database default
    ''' applies.
    ''' </summary>
    Public Enum OrderByClause As Integer
        Asc = 0 : Ascending = 0 : Field = 0 : ForID = 0 : RowID = 0 ' the designers' names for Asc
        Desc = 1
    End Enum
    ' -----------------------------------------------------------------------------------
    Private TableNameValue As String
    Private ConnectionStringValue As String
    ' -----------------------------------------------------------------------------------
    ' Mapping Value
    Private FieldDescValue As String
    Private FieldIdValue As String
    Private WhereClauseValue As String
    Private OrderByFieldValue As String
    ' -----------------------------------------------------------------------------------
    ' Returning Data Base Valuee
    Private ReturnIdValue As Double
    Private ReturnDescValue As String
    Private OrderByModeValue As OrderByClause
#End Region

#Region "Public Values & Properties & Events"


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


    ''' <summary>
    ''' A value of -1 marks no selection. Clearing, setting ID below zero and a lookup that finds no
    ''' row all set it.
    ''' </summary>
    Public Property ReturnId() As Double
        Get
            Return ReturnIdValue
        End Get
        Set(ByVal value As Double)
            ReturnIdValue = value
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

    Private IDValue As Double
    ''' <summary>
    ''' IDValue keeps the requested id even when SearchId finds no row. In that case ReturnId
    ''' becomes -1 while ID still holds the request.
    ''' </summary>
    Public Property ID() As Double
        Get
            Return IDValue
        End Get
        Set(ByVal value As Double)
            IDValue = value
            ' Zero counts as a real id and is looked up. Only negative values clear the control,
            ' and that branch raises no selectedID_Changed event.
            If IDValue > -1 Then
                Me.SearchId(IDValue)
            Else
                ReturnId = -1
                Me.txtDesc.Text = ""
                ReturnDesc = ""
            End If
        End Set
    End Property
    ' -----------------------------------------------------------------------------------
    Private LostFocusAfterSelectValue As Boolean
    Public Property LostFocusAfterSelect() As Boolean
        Get
            Return LostFocusAfterSelectValue
        End Get
        Set(ByVal value As Boolean)
            LostFocusAfterSelectValue = value
        End Set
    End Property
    ' ------------------------------------------------------------------------------------
    Private FieldDescCaptionValue As String
    Public Property FieldDescCaption() As String
        Get
            Return FieldDescCaptionValue
        End Get
        Set(ByVal value As String)
            FieldDescCaptionValue = value
        End Set
    End Property
    ' -----------------------------------------------------------------------------------
    Private ButtonEnabled_ As Boolean
    Public Property ButtonEnabled() As Boolean
        Get
            Return ButtonEnabled_
        End Get
        Set(ByVal value As Boolean)
            ButtonEnabled_ = value
            Me.btnClear.Enabled = ButtonEnabled_
            Me.btnSelect.Enabled = ButtonEnabled_
            ' TabStop follows the enabled state, so Tab skips the control while its buttons are
            ' disabled.
            Me.TabStop = value
            Me.btnClear.Refresh()
            Me.btnSelect.Refresh()
            Me.Refresh()
        End Set
    End Property

    Private btnSelect_Left_Location As Point
    Private btnClear_Left_Location As Point
    Private txtDesc_Left_Location As Point

    ''' <summary>The left-to-right places are the designer's, so English keeps the box and its buttons apart.</summary>
    Public Sub New()
        InitializeComponent()
        ' These positions are read after InitializeComponent has placed the children. Switching to
        ' English puts them back.
        btnSelect_Left_Location = btnSelect.Location
        btnClear_Left_Location = btnClear.Location
        txtDesc_Left_Location = txtDesc.Location
    End Sub

    Private CurrentLanguage_ As Enums.Language
    Public Property CurrentLanguage() As Enums.Language
        Get
            Return CurrentLanguage_
        End Get
        Set(ByVal value As Enums.Language)
            CurrentLanguage_ = value

            Try


                Select Case CurrentLanguage_
                    ' Persian and Arabic only mirror the control through RightToLeft and leave the
                    ' child locations as they are.
                    Case Enums.Language.Persian


                        Me.RightToLeft = Windows.Forms.RightToLeft.Yes

                    Case Enums.Language.English
                        Me.RightToLeft = Windows.Forms.RightToLeft.No
                        Me.btnSelect.Location = btnSelect_Left_Location
                        Me.btnClear.Location = btnClear_Left_Location
                        Me.txtDesc.Location = txtDesc_Left_Location


                    Case Enums.Language.Arabic
                        Me.RightToLeft = Windows.Forms.RightToLeft.Yes

                End Select
            Catch ex As Exception

            End Try
        End Set
    End Property
#End Region

    Public Event selectedID_Changed()
    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click

        txtDesc.Text = ""
        ' The backing field is written directly instead of the ID property, so clearing runs no
        ' query. Handlers still learn of the change through the event.
        Me.IDValue = -1
        Me.ReturnDescValue = ""
        Me.ReturnIdValue = -1
        RaiseEvent selectedID_Changed()

    End Sub

    Private Sub btnSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelect.Click
        ' The Using block disposes the dialog only after its ReturnId and ReturnDesc have been
        ' read.
        Using f As New FrmForienKeySelector
        With f
            .CurrentLanguage = Me.CurrentLanguage_
            .ConnectionString = Me.ConnectionStringValue
            .TableName = Me.TableNameValue
            ' The description field and its caption are passed for both the code and the
            ' description columns of the dialog.
            .FieldCode = Me.FieldDescValue
            .FieldDesc = Me.FieldDescValue
            .FieldId = Me.FieldIdValue
            .OrderByField = Me.OrderByFieldValue
            .WhereClause = Me.WhereClauseValue
            .OrderByMode = Me.OrderByModeValue
            .FieldCodeCaption = Me.FieldDescCaptionValue
            .FieldDescCaption = Me.FieldDescCaptionValue
            .ShowDialog()
            ' Any result other than OK, such as closing the dialog, leaves the current selection
            ' and text unchanged and raises no event.
            If .DialogResult = Windows.Forms.DialogResult.OK Then
                Me.ReturnIdValue = f.ReturnId
                ' The event fires after ReturnDesc and the text box change, so handlers see the
                ' new ReturnId with its matching description.
                Me.ReturnDescValue = .ReturnDesc
                Me.txtDesc.Text = Me.ReturnDescValue
                RaiseEvent selectedID_Changed()
                If Me.LostFocusAfterSelectValue Then
                    ' Sending Tab moves focus to the next control in tab order once a row has been
                    ' picked.
                    SendKeys.Send("{TAB}")
                End If
            End If
        End With
        End Using

    End Sub

    ''' <summary>
    ''' Enter acts as Tab only when LostFocusAfterSelect is set. Otherwise the key passes through
    ''' unchanged.
    ''' </summary>
    Private Sub txtDesc_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDesc.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                If Me.LostFocusAfterSelectValue Then
                    e.Handled = True
                    ' Suppressing the key press stops the text box from also handling the Enter
                    ' key itself.
                    e.SuppressKeyPress = True
                    SendKeys.Send("{TAB}")
                End If
        End Select
    End Sub
    ''' <summary>
    ''' Looks up one row by id and fills the text box, ReturnDesc and ReturnId from it. For example,
    ''' FieldId CustId, FieldDesc Name, TableName Customers, Id_ 12 and WhereClause Active=1 give
    ''' SELECT CustId, Name FROM Customers WHERE CustId = 12 AND Active=1.
    ''' </summary>
    Private Sub SearchId(ByVal Id_ As Double)
        Dim dt As DataTable
        Dim sql As String = ""
        sql += "SELECT " & vbCrLf
        sql += FieldIdValue & "  , " & vbCrLf
        sql += FieldDescValue & " " & vbCrLf
        sql += "FROM " & TableNameValue & " " & vbCrLf
        sql += "WHERE " & FieldIdValue & " = " & Id_ & " " & vbCrLf
        ' Trim returns an empty string for Nothing, so an unset filter or sort field is skipped
        ' just like a blank one.
        If Not Trim(WhereClauseValue) = String.Empty Then
            sql += "AND " & WhereClauseValue & " " & vbCrLf
        End If

        ' The sort order only matters if several rows share the id, because only the first row is
        ' read.
        If Not Trim(OrderByFieldValue) = String.Empty Then
            sql += "ORDER BY " + OrderByFieldValue + " "
            Select Case OrderByModeValue
                Case OrderByClause.Asc
                    sql += "ASC " & vbCrLf
                Case OrderByClause.Desc
                    sql += "DESC " & vbCrLf
            End Select
        End If
        sql += " " & vbCrLf
        dt = New DataTable
        dt = AmirLibrary.AmirSQL.SQL_Direct.ReturnDataset(Me.ConnectionStringValue, sql, TableNameValue).Tables(0)
        ' The first row of the first returned table supplies both values. The description shown in
        ' the text box is also the value stored in ReturnDesc.
        If dt.Rows.Count > 0 Then
            txtDesc.Text = dt.Rows(0).Item(Me.FieldDescValue)
            ReturnDescValue = txtDesc.Text
            ReturnIdValue = CDbl(dt.Rows(0).Item(Me.FieldIdValue))
            RaiseEvent selectedID_Changed()
        Else
            txtDesc.Text = ""
            ReturnDescValue = txtDesc.Text
            ReturnIdValue = -1
            RaiseEvent selectedID_Changed()
        End If
        dt = Nothing
    End Sub
End Class
