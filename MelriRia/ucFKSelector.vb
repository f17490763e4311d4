Imports System.Data.SqlClient

''' <summary>
''' The foreign-key picker with a code box: the user types a row's code (Enter or leaving the box
''' looks it up), or opens FrmForienKeySelector with the button to search and pick a row. ReturnId,
''' ReturnCode and ReturnDesc hold the picked row; -1 and empty texts mean no selection. The
''' picker without a code box is ucFKSelector2.
''' </summary>
<System.Drawing.ToolboxBitmap(GetType(ucFKSelector), "uc_ForienKeySelector.bmp")> _
Public Class ucFKSelector
    Inherits UserControl

    Public Enum OrderByClause As Integer
        Asc = 0 : Ascending = 0 : ByID = 0 : Code = 0 : NON = 0 : None = 0 : NoOrderBy = 0 : OrderByCode = 0 : OrderById = 0 ' the designers' names for Asc
        Desc = 1
    End Enum

    Friend WithEvents txtCode As New DevComponents.DotNetBar.Controls.TextBoxX With {.Dock = DockStyle.Right, .Width = 70}
    Friend WithEvents btnSelect As New DevComponents.DotNetBar.ButtonX With {.Dock = DockStyle.Right, .Width = 28, .Text = "..."}
    Friend WithEvents btnClear As New DevComponents.DotNetBar.ButtonX With {.Dock = DockStyle.Right, .Width = 28, .Image = My.Resources.delete2, .TabStop = False}
    Friend WithEvents txtDesc As New DevComponents.DotNetBar.Controls.TextBoxX With {.Dock = DockStyle.Fill, .ReadOnly = True, .TabStop = False, .BackColor = SystemColors.Info}

    Public Event selectedID_Changed()

    Public Sub New()
        ' Docked right to left: code box, select button, clear button, then the description.
        Controls.AddRange(New Control() {txtDesc, btnClear, btnSelect, txtCode})
        Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(178, Byte))
        RightToLeft = Windows.Forms.RightToLeft.Yes
        Size = New Size(397, 21)
    End Sub

#Region " Properties "
    Public Property TableName As String = ""
    Public Property ConnectionString As String = ""
    Public Property FieldId As String = ""
    Public Property FieldCode As String = ""
    Public Property FieldDesc As String = ""
    Public Property FieldCodeCaption As String = ""
    Public Property FieldDescCaption As String = ""
    Public Property WhereClause As String = ""
    Public Property OrderByField As String = ""
    Public Property OrderByMode As OrderByClause
    Public Property LostFocusAfterSelect As Boolean
    Public Property CurrentLanguage As Enums.Language
    Public Property ReturnId As Double = -1
    Public Property ReturnCode As String = ""
    Public Property ReturnDesc As String = ""

    ''' <summary>Zero or more loads that row (or clears when none has that id); a negative value clears without raising selectedID_Changed.</summary>
    Public Property ID As Double
        Get
            Return ReturnId
        End Get
        Set(ByVal value As Double)
            If value > -1 Then
                Search(FieldId, value)
            Else
                Show_Row(Nothing, Raise_:=False)
            End If
        End Set
    End Property

    ''' <summary>The text in the code box.</summary>
    Public Property TextCode As String
        Get
            Return txtCode.Text
        End Get
        Set(ByVal value As String)
            txtCode.Text = value
        End Set
    End Property

    Public Property txtCodeEnabled As Boolean
        Get
            Return txtCode.Enabled
        End Get
        Set(ByVal value As Boolean)
            txtCode.Enabled = value
        End Set
    End Property

    ''' <summary>Enables both buttons and the control's tab stop together.</summary>
    Public Property ButtonEnabled As Boolean
        Get
            Return btnSelect.Enabled
        End Get
        Set(ByVal value As Boolean)
            btnSelect.Enabled = value
            btnClear.Enabled = value
            TabStop = value
        End Set
    End Property
#End Region

    ''' <summary>Sets the returned values and the boxes from a row (Nothing clears them), then raises selectedID_Changed.</summary>
    Private Sub Show_Row(ByVal Id_ As Object, Optional ByVal Code_ As Object = "", Optional ByVal Desc_ As Object = "", Optional ByVal Raise_ As Boolean = True)
        ReturnId = If(Id_ Is Nothing, -1, CDbl(Id_))
        ReturnCode = AmirLibrary.AmirValidation.GetStringValue(Code_)
        ReturnDesc = AmirLibrary.AmirValidation.GetStringValue(Desc_)
        txtCode.Text = ReturnCode
        txtDesc.Text = ReturnDesc
        txtCode.Modified = False
        If Raise_ Then RaiseEvent selectedID_Changed()
    End Sub

    ''' <summary>Loads the first row whose Field_ (FieldId or FieldCode) equals Value_ within WhereClause.</summary>
    Private Sub Search(ByVal Field_ As String, ByVal Value_ As Object)
        Dim Sql As String = "SELECT " & FieldId & ", " & FieldCode & ", " & FieldDesc & " FROM " & TableName & " WHERE " & Field_ & " = @Value"
        If Not String.IsNullOrWhiteSpace(WhereClause) Then Sql &= " AND " & WhereClause
        Dim Dt As New DataTable
        Using Da As New SqlDataAdapter(Sql, ConnectionString)
            Da.SelectCommand.Parameters.AddWithValue("@Value", Value_)
            Da.Fill(Dt)
        End Using
        If Dt.Rows.Count = 0 Then Show_Row(Nothing) Else Show_Row(Dt.Rows(0)(0), Dt.Rows(0)(1), Dt.Rows(0)(2))
    End Sub

    Private Sub btnSelect_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSelect.Click
        Using f As New FrmForienKeySelector
            With f
                .CurrentLanguage = CurrentLanguage
                .ConnectionString = ConnectionString
                .TableName = TableName
                .FieldId = FieldId
                .FieldCode = FieldCode
                .FieldDesc = FieldDesc
                .FieldCodeCaption = FieldCodeCaption
                .FieldDescCaption = FieldDescCaption
                .WhereClause = WhereClause
                .OrderByField = OrderByField
                .OrderByMode = OrderByMode
                If .ShowDialog() <> DialogResult.OK Then Exit Sub
                Show_Row(.ReturnId, .ReturnCode, .ReturnDesc)
            End With
        End Using
        If LostFocusAfterSelect Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub btnClear_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnClear.Click
        Show_Row(Nothing)
    End Sub

    ''' <summary>A typed code is looked up when the user presses Enter or leaves the box; an empty box clears the selection.</summary>
    Private Sub txtCode_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtCode.KeyDown
        If e.KeyCode <> Keys.Enter Then Exit Sub
        e.SuppressKeyPress = True
        txtCode_Leave(sender, e)
        If LostFocusAfterSelect Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub txtCode_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles txtCode.Leave
        If Not txtCode.Modified Then Exit Sub
        If txtCode.Text.Trim = "" Then Show_Row(Nothing) Else Search(FieldCode, txtCode.Text.Trim)
    End Sub

End Class
