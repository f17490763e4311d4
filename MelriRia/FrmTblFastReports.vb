Imports System.Data.SqlClient

''' <summary>
''' The grid toolbar's "other reports": the reports the users designed over one screen's rows, kept
''' in the database under the screen's UniqName. New and Design open the report designer on the rows
''' (ReportData_, registered as "Data") and save the definition; Show previews the picked report with
''' the rows and the screen's parameters (each column of ReportParameters_' first row).
''' </summary>
Public Class FrmTblFastReports
    Inherits Form

    ''' <summary>
    ''' Prefixes every stored report name, so the report "Sales" of screen "Frm1" is saved under
    ''' "Frm1|Sales".
    ''' </summary>
    Public Property UniqName As String = ""
    Public Property ConnectionString As String = ""
    ''' <summary>
    ''' Registered under the name "Data" each time a report is loaded, whether to show it or to
    ''' design it.
    ''' </summary>
    Public Property ReportData_ As DataView
    ''' <summary>
    ''' Only the first row is read, and each of its columns becomes a report parameter of the same
    ''' name.
    ''' </summary>
    Public Property ReportParameters_ As DataView
    Public Property isShowMaximized As Boolean

    ' The definitions share the grid layouts' table: name "UniqName|report name", type FastReport.
    Private Const Type_ As String = "FastReport"

    Friend WithEvents lstReports As New ListBox With {.Dock = DockStyle.Fill, .IntegralHeight = False}
    Friend WithEvents btnShow As New Button With {.Text = "نمایش", .Dock = DockStyle.Right}
    Friend WithEvents btnNew As New Button With {.Text = "جدید", .Dock = DockStyle.Right}
    Friend WithEvents btnDesign As New Button With {.Text = "طراحی", .Dock = DockStyle.Right}
    Friend WithEvents btnDelete As New Button With {.Text = "حذف", .Dock = DockStyle.Right}

    Public Sub New()
        Dim Bar As New Panel With {.Dock = DockStyle.Bottom, .Height = 28}
        Bar.Controls.AddRange(New Control() {btnDelete, btnDesign, btnNew, btnShow})
        Controls.AddRange(New Control() {lstReports, Bar})
        Text = "سایر گزارشات"
        RightToLeft = Windows.Forms.RightToLeft.Yes
        RightToLeftLayout = True
        Font = New Font("Tahoma", 8.25!)
        Size = New Size(360, 300)
        StartPosition = FormStartPosition.CenterScreen
    End Sub

    ''' <summary>The form's icon after the active skin.</summary>
    Public Sub LoadSkin()
        ' The MelvetiaSkin gets its own image; every other skin uses the chart image.
        Dim Img As Image = If(Skin.DefaultSkin.ActiveSkinName = Skin.DefaultSkin.SkinName.MelvetiaSkin, My.Resources.MelvetiaSkin_btnFastReportImage, My.Resources.Chart_24)
        Icon = Icon.FromHandle(New Bitmap(Img).GetHicon)
    End Sub

    Private Sub FrmTblFastReports_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        If isShowMaximized Then WindowState = FormWindowState.Maximized
        Fill_List()
    End Sub

    Private Function Run(ByVal Sql As String, ByVal Name_ As String) As DataTable
        Dim Dt As New DataTable
        Using Da As New SqlDataAdapter(Sql, ConnectionString)
            Da.SelectCommand.Parameters.AddWithValue("@Name", Name_)
            Da.SelectCommand.Parameters.AddWithValue("@Type", Type_)
            Da.Fill(Dt)
        End Using
        Return Dt
    End Function

    Private Sub Fill_List()
        lstReports.Items.Clear()
        ' The LIKE pattern lists only this screen's reports, and Substring drops the prefix and
        ' the bar, so "Frm1|Sales" becomes "Sales".
        For Each R As DataRow In Run("SELECT SchemaName FROM GridEXSchema WHERE SchemaName LIKE @Name AND SchemaType = @Type ORDER BY SchemaName", UniqName & "|%").Rows
            lstReports.Items.Add(CStr(R(0)).Substring(UniqName.Length + 1))
        Next
        ' Picks the first report so that Show and Design have a target without a click.
        If lstReports.Items.Count > 0 Then lstReports.SelectedIndex = 0
    End Sub

    ''' <summary>The picked report loaded over the rows and parameters, or Nothing when none is picked.</summary>
    Private Function Load_Report(ByVal Name_ As String) As FastReport.Report
        Dim Rep As New FastReport.Report
        ' An empty name, or a name with nothing saved, leaves a blank report, which is where New
        ' starts designing.
        If Name_ <> "" Then
            Dim Definition = AmirLibrary.JanusGridEX.Read_Schema(ConnectionString, UniqName & "|" & Name_, Type_)
            ' The definition is stored as UTF-8 text, so it is turned back into bytes the same way
            ' Design wrote it.
            If Definition <> "" Then Rep.Load(New IO.MemoryStream(System.Text.Encoding.UTF8.GetBytes(Definition)))
        End If
        Rep.RegisterData(ReportData_, "Data")
        ' Parameters are skipped when the view is missing or has no rows.
        If ReportParameters_ IsNot Nothing AndAlso ReportParameters_.Count > 0 Then
            For Each C As DataColumn In ReportParameters_.Table.Columns
                Rep.SetParameterValue(C.ColumnName, ReportParameters_(0)(C.ColumnName))
            Next
        End If
        Return Rep
    End Function

    Private Sub Design(ByVal Name_ As String)
        Dim Rep = Load_Report(Name_)
        ' Once the designer returns, the report is saved as it stands, whatever the user did in
        ' it.
        Rep.Design()
        Dim S As New IO.MemoryStream
        Rep.Save(S)
        ' Save_Schema deletes before it inserts, so saving under an existing name replaces that
        ' report.
        AmirLibrary.JanusGridEX.Save_Schema(ConnectionString, UniqName & "|" & Name_, Type_, System.Text.Encoding.UTF8.GetString(S.ToArray))
        Fill_List()
        ' Reselects the saved report in the rebuilt list.
        lstReports.SelectedItem = Name_
    End Sub

    ''' <summary>
    ''' A double-click on the list shows the report just like the button.
    ''' </summary>
    Private Sub btnShow_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnShow.Click, lstReports.DoubleClick
        If lstReports.SelectedIndex < 0 Then Exit Sub
        Load_Report(CStr(lstReports.SelectedItem)).Show()
    End Sub

    Private Sub btnNew_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnNew.Click
        ' Cancel or a blank name does nothing; a name that already exists opens that report and
        ' then overwrites it.
        Dim Name_ As String = InputBox("نام گزارش", Text).Trim
        If Name_ <> "" Then Design(Name_)
    End Sub

    Private Sub btnDesign_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDesign.Click
        If lstReports.SelectedIndex >= 0 Then Design(CStr(lstReports.SelectedItem))
    End Sub

    Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDelete.Click
        If lstReports.SelectedIndex < 0 Then Exit Sub
        ' Delete makes No the default button, so a hasty Enter keeps the report.
        If AmirLibrary.Msg.Delete("گزارش " & CStr(lstReports.SelectedItem) & " حذف شود؟", "تایید عملیات") <> MsgBoxResult.Yes Then Exit Sub
        AmirLibrary.JanusGridEX.Delete_Schema(ConnectionString, UniqName & "|" & CStr(lstReports.SelectedItem), Type_)
        Fill_List()
    End Sub

End Class
