Imports System.Data.SqlClient
Imports System.Xml.Linq
Imports Janus.Windows.GridEX

''' <summary>
''' What the grid toolbar and the document forms do to a GridEX: save its layout in the database
''' under a name and load it back, change its font and line wrapping, and write its rows to an
''' Excel file. Each name holds two rows of the table GridEXSchema: the structure (the columns,
''' as the grid's layout text) and the properties (font, wrapping and the grid's own switches).
''' </summary>
Public NotInheritable Class JanusGridEX

    Private Const Structure_ As String = "Structure", Properties_ As String = "Properties"

    Public Shared Sub Save_GridStructure(ByVal CnString As String, ByVal SchemaName As String, ByVal Grid As GridEX)
        Save_Schema(CnString, SchemaName, Structure_, Grid.GetLayout.LayoutString)
    End Sub

    Public Shared Sub Save_Properties(ByVal CnString As String, ByVal SchemaName As String, ByVal Grid As GridEX)
        Dim x As New XElement(Properties_,
            New XAttribute("Font", New FontConverter().ConvertToInvariantString(Grid.Font)),
            New XAttribute("WordWrap", Grid.DefaultCellStyle.WrapMode = DataGridViewTriState.True),
            New XAttribute("ColumnAutoResize", Grid.ColumnAutoResize),
            New XAttribute("GroupByBoxVisible", Grid.GroupByBoxVisible))
        Save_Schema(CnString, SchemaName, Properties_, x.ToString)
    End Sub

    ''' <summary>A name with nothing saved leaves the grid as it is.</summary>
    Public Shared Sub GridStructure_From_DataBase(ByVal CnString As String, ByVal SchemaName As String, ByVal Grid As GridEX)
        Dim s = Read_Schema(CnString, SchemaName, Structure_)
        If s <> "" Then Grid.LoadLayout(New GridEXLayout With {.LayoutString = s})
    End Sub

    Public Shared Sub GridProperties_From_DataBase(ByVal CnString As String, ByVal SchemaName As String, ByVal Grid As GridEX)
        Dim s = Read_Schema(CnString, SchemaName, Properties_)
        If s = "" Then Exit Sub
        Dim x = XElement.Parse(s)
        Grid.Font = CType(New FontConverter().ConvertFromInvariantString(x.@Font), Font)
        Set_WordWrap(Grid, CBool(x.@WordWrap))
        Grid.ColumnAutoResize = CBool(x.@ColumnAutoResize)
        Grid.GroupByBoxVisible = CBool(x.@GroupByBoxVisible)
    End Sub

    Public Shared Sub Delete_OneSchema(ByVal CnString As String, ByVal SchemaName As String)
        Delete_Schema(CnString, SchemaName, Structure_)
    End Sub

    Public Shared Sub Delete_OneSchemaProperties(ByVal CnString As String, ByVal SchemaName As String)
        Delete_Schema(CnString, SchemaName, Properties_)
    End Sub

    ''' <summary>The user picks the grid's font.</summary>
    Public Shared Sub Change_GridEX_Font(ByVal Grid As GridEX)
        Using dlg As New FontDialog With {.Font = Grid.Font}
            If dlg.ShowDialog = DialogResult.OK Then Grid.Font = dlg.Font
        End Using
    End Sub

    ''' <summary>Switches between one line a row and long texts wrapped over as many lines as they need.</summary>
    Public Shared Sub Ghange_WordRap_MaxLine(ByVal Grid As GridEX)
        Set_WordWrap(Grid, Grid.DefaultCellStyle.WrapMode <> DataGridViewTriState.True)
    End Sub

    ''' <summary>
    ''' Writes the grid's visible columns and all its rows to a file the user names, as an Excel
    ''' XML workbook shown right to left.
    ''' </summary>
    Public Shared Sub Save_In_XLS(ByVal Grid As GridEX)
        Using dlg As New SaveFileDialog With {.Filter = "Excel (*.xls)|*.xls", .DefaultExt = "xls"}
            If dlg.ShowDialog <> DialogResult.OK Then Exit Sub
            Write_XLS(Grid, dlg.FileName)
        End Using
        Msg.Info("فایل اکسل ذخیره شد", "توجه")
    End Sub

    Private Shared Sub Write_XLS(ByVal Grid As GridEX, ByVal FileName As String)
        Dim ss As XNamespace = "urn:schemas-microsoft-com:office:spreadsheet"
        Dim cols = Grid.RootTable.Columns.Where(Function(c) c.Visible).ToList
        Dim cell = Function(v As Object)
                       Dim num = v IsNot Nothing AndAlso Not TypeOf v Is String AndAlso Not TypeOf v Is Boolean AndAlso IsNumeric(v)
                       Return New XElement(ss + "Cell", New XElement(ss + "Data", New XAttribute(ss + "Type", If(num, "Number", "String")),
                           If(num, CDec(v).ToString(Globalization.CultureInfo.InvariantCulture), If(v, "").ToString)))
                   End Function
        Dim table As New XElement(ss + "Table", New XElement(ss + "Row", cols.Select(Function(c) cell(c.Caption))))
        For i = 0 To Grid.RowCount - 1
            Dim r = Grid.GetRow(i)
            table.Add(New XElement(ss + "Row", cols.Select(Function(c) cell(r.Cells(c.Key).Value))))
        Next
        Dim book As New XElement(ss + "Workbook", New XAttribute(XNamespace.Xmlns + "ss", ss),
            New XElement(ss + "Worksheet", New XAttribute(ss + "Name", "Sheet1"), table,
                New XElement(XName.Get("WorksheetOptions", "urn:schemas-microsoft-com:office:excel"), New XElement(XName.Get("DisplayRightToLeft", "urn:schemas-microsoft-com:office:excel")))))
        Call New XDocument(New XDeclaration("1.0", "utf-8", Nothing), New XProcessingInstruction("mso-application", "progid=""Excel.Sheet"""), book).Save(FileName)
    End Sub

    Private Shared Sub Set_WordWrap(ByVal Grid As GridEX, ByVal Wrap As Boolean)
        Grid.DefaultCellStyle.WrapMode = If(Wrap, DataGridViewTriState.True, DataGridViewTriState.False)
        Grid.AutoSizeRowsMode = If(Wrap, DataGridViewAutoSizeRowsMode.AllCells, DataGridViewAutoSizeRowsMode.None)
    End Sub

#Region " The table "

    ' One value a name and type: the grid toolbar's reports (MelriRia.FrmTblFastReports) keep theirs here too.

    Private Shared Function Run(ByVal CnString As String, ByVal Sql As String, ByVal SchemaName As String, ByVal SchemaType As String, Optional ByVal SchemaValue As String = Nothing) As Object
        Using cn As New SqlConnection(CnString), cmd As New SqlCommand(Sql, cn)
            cmd.Parameters.AddWithValue("@SchemaName", SchemaName)
            cmd.Parameters.AddWithValue("@SchemaType", SchemaType)
            If SchemaValue IsNot Nothing Then cmd.Parameters.AddWithValue("@SchemaValue", SchemaValue)
            cn.Open()
            Return cmd.ExecuteScalar
        End Using
    End Function

    Public Shared Sub Save_Schema(ByVal CnString As String, ByVal SchemaName As String, ByVal SchemaType As String, ByVal SchemaValue As String)
        Delete_Schema(CnString, SchemaName, SchemaType)
        Run(CnString, "INSERT INTO GridEXSchema (SchemaName, SchemaType, SchemaValue) VALUES (@SchemaName, @SchemaType, @SchemaValue)", SchemaName, SchemaType, SchemaValue)
    End Sub

    Public Shared Sub Delete_Schema(ByVal CnString As String, ByVal SchemaName As String, ByVal SchemaType As String)
        Run(CnString, "DELETE FROM GridEXSchema WHERE SchemaName = @SchemaName AND SchemaType = @SchemaType", SchemaName, SchemaType)
    End Sub

    Public Shared Function Read_Schema(ByVal CnString As String, ByVal SchemaName As String, ByVal SchemaType As String) As String
        Return AmirValidation.GetStringValue(Run(CnString, "SELECT SchemaValue FROM GridEXSchema WHERE SchemaName = @SchemaName AND SchemaType = @SchemaType", SchemaName, SchemaType))
    End Function

#End Region

End Class
