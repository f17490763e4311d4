''' <summary>
''' The grid toolbar's categorized view: the rows of DataTable_ grouped by the column the user picks,
''' with each group's row count and the sum of the numeric column picked.
''' </summary>
Public Class FrmSummorizeDataTable
    Inherits Form

    ''' <summary>
    ''' Must be set before the form is shown, because Load reads its columns at once.
    ''' </summary>
    Public Property DataTable_ As DataTable

    Friend WithEvents cboGroup As New ComboBox With {.Dock = DockStyle.Right, .Width = 200, .DropDownStyle = ComboBoxStyle.DropDownList}
    Friend WithEvents cboSum As New ComboBox With {.Dock = DockStyle.Right, .Width = 200, .DropDownStyle = ComboBoxStyle.DropDownList}
    Friend WithEvents Grid As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False, .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill}

    Public Sub New()
        Dim Bar As New Panel With {.Dock = DockStyle.Top, .Height = 24}
        Bar.Controls.AddRange(New Control() {cboSum, cboGroup})
        Controls.AddRange(New Control() {Grid, Bar})
        Text = "مشاهده اطلاعات بصورت دسته بندی شده"
        RightToLeft = Windows.Forms.RightToLeft.Yes
        RightToLeftLayout = True
        Font = New Font("Tahoma", 8.25!)
        Size = New Size(600, 400)
    End Sub

    Private Sub FrmSummorizeDataTable_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        For Each C As DataColumn In DataTable_.Columns
            cboGroup.Items.Add(C.Caption)
            ' A column is offered for summing when its type is primitive or Decimal but not
            ' Boolean, so Int32, Double and Decimal qualify while String, Boolean and DateTime do
            ' not.
            If C.DataType IsNot GetType(String) AndAlso C.DataType IsNot GetType(Boolean) AndAlso (C.DataType.IsPrimitive OrElse C.DataType Is GetType(Decimal)) Then cboSum.Items.Add(C.Caption)
        Next
        ' The first column that is not summed (a name or a kind) is the first grouping.
        cboGroup.SelectedItem = cboGroup.Items.Cast(Of Object).FirstOrDefault(Function(c) Not cboSum.Items.Contains(c))
        ' When every column is summable, no non-summed column exists, so grouping falls back to
        ' the first column.
        If cboGroup.SelectedIndex < 0 AndAlso cboGroup.Items.Count > 0 Then cboGroup.SelectedIndex = 0
        If cboSum.Items.Count > 0 Then cboSum.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' The combo boxes hold captions, so the column is found again by caption, and the first match
    ''' wins.
    ''' </summary>
    Private Function Column_(ByVal Caption As Object) As DataColumn
        Return DataTable_.Columns.Cast(Of DataColumn).FirstOrDefault(Function(C) C.Caption = CStr(Caption))
    End Function

    ''' <summary>
    ''' Runs when either selection changes, including the selections set in Load: the group pick
    ''' fires first with no sum column, so counts alone are shown, and then the sum pick fires and
    ''' refills the grid with the sum.
    ''' </summary>
    Private Sub Fill_Grid() Handles cboGroup.SelectedIndexChanged, cboSum.SelectedIndexChanged
        Dim G = Column_(cboGroup.SelectedItem), S = Column_(cboSum.SelectedItem)
        If G Is Nothing Then Exit Sub
        Dim Dt As New DataTable
        Dt.Columns.Add(G.Caption)
        Dt.Columns.Add("تعداد", GetType(Integer))
        If S IsNot Nothing Then Dt.Columns.Add("جمع " & S.Caption, GetType(Decimal))
        ' Groups by the value's text, so DBNull and an empty string fall into one group whose key
        ' is the empty string.
        For Each Grp In DataTable_.Rows.Cast(Of DataRow).GroupBy(Function(R) Convert.ToString(R(G)))
            If S Is Nothing Then
                Dt.Rows.Add(Grp.Key, Grp.Count)
            Else
                ' Cells that are null or not numeric add zero: the values 5, DBNull and 3 give a
                ' count of 3 and a sum of 8.
                Dt.Rows.Add(Grp.Key, Grp.Count, Grp.Sum(Function(R) AmirLibrary.AmirValidation.GetNumericValue(R(S))))
            End If
        Next
        Grid.DataSource = Dt
    End Sub

End Class
