' Stand-in for the report engine's Report: it keeps the data registered under names, the parameters
' and the report's definition (saved and loaded as text). No renderer: Show opens a preview window
' listing each registered data source's rows, and Print prints those rows as plain lines.
Namespace FastReport

    Public Class Report
        Inherits System.ComponentModel.Component

        ''' <summary>Data source name -> DataView, in the order registered (Nothing for a name only known from a loaded definition).</summary>
        Private ReadOnly Sources_ As New Specialized.OrderedDictionary
        Private ReadOnly Parameters_ As New Dictionary(Of String, Object)
        Private Pages_ As List(Of String)

        ''' <summary>The report's definition as the designer edits it; kept by Save and Load.</summary>
        Public Property Layout As String = ""

        ''' <summary>A DataTable or DataView is registered under Name; a DataSet registers each of its tables under the table's name.</summary>
        Public Sub RegisterData(ByVal Data As Object, ByVal Name As String)
            If TypeOf Data Is DataSet Then
                For Each Table As DataTable In CType(Data, DataSet).Tables
                    RegisterData(Table, Table.TableName)
                Next
                Return
            End If
            If TypeOf Data Is DataTable Then Data = CType(Data, DataTable).DefaultView
            Sources_(Name) = CType(Data, DataView)
            Pages_ = Nothing
        End Sub

        Public ReadOnly Property DataSourceNames As List(Of String)
            Get
                Return Sources_.Keys.Cast(Of String).ToList
            End Get
        End Property

        Public Function GetDataSource(ByVal Name As String) As DataView
            Return CType(Sources_(Name), DataView)
        End Function

        Public Sub SetParameterValue(ByVal Name As String, ByVal Value As Object)
            Parameters_(Name) = Value
            Pages_ = Nothing
        End Sub

        ''' <summary>Writes the definition and the names of the data sources it uses.</summary>
        Public Sub Save(ByVal Stream As IO.Stream)
            Dim X = <Report><%= From N In DataSourceNames Select <DataSource Name=<%= N %>/> %><Layout><%= Layout %></Layout></Report>
            ' Line breaks are written as entities so the definition reads back unchanged.
            Using W = Xml.XmlWriter.Create(Stream, New Xml.XmlWriterSettings With {.NewLineHandling = Xml.NewLineHandling.Entitize, .CloseOutput = False})
                X.Save(W)
            End Using
        End Sub

        Public Sub Save(ByVal FileName As String)
            Using S As New IO.FileStream(FileName, IO.FileMode.Create)
                Save(S)
            End Using
        End Sub

        ''' <summary>
        ''' Replaces the report's contents, as the engine does: the data registered before is dropped,
        ''' and the definition (no stream or an empty one, as for a layout never designed, is an empty
        ''' definition) and its source names, without data, take its place. Register data after Load.
        ''' </summary>
        Public Sub Load(ByVal Stream As IO.Stream)
            Dim Text As String = If(Stream Is Nothing, "", New IO.StreamReader(Stream).ReadToEnd)
            Dim X = If(Text.Trim = "", <Report/>, XElement.Parse(Text, LoadOptions.PreserveWhitespace))
            Layout = If(X.<Layout>.Value, "")
            Sources_.Clear()
            For Each D In X.<DataSource>
                If Not Sources_.Contains(D.@Name) Then Sources_.Add(D.@Name, Nothing)
            Next
            Pages_ = Nothing
        End Sub

        Public Sub Load(ByVal FileName As String)
            Using S As New IO.FileStream(FileName, IO.FileMode.Open, IO.FileAccess.Read)
                Load(S)
            End Using
        End Sub

        ''' <summary>
        ''' Makes the plain-text pages: one per data source with data (its name, the column captions,
        ''' then a line a row), then one of the parameters. False when there is nothing to show.
        ''' </summary>
        Public Function Prepare() As Boolean
            Pages_ = New List(Of String)
            For Each Name As String In DataSourceNames
                Dim View As DataView = GetDataSource(Name)
                If View Is Nothing Then Continue For
                Dim Lines As New List(Of String) From {Name, String.Join(" | ", From C As DataColumn In View.Table.Columns Select C.Caption)}
                For Each Row As DataRowView In View
                    Lines.Add(String.Join(" | ", Row.Row.ItemArray.Select(Function(V) Convert.ToString(V))))
                Next
                Pages_.Add(String.Join(vbLf, Lines))
            Next
            If Parameters_.Count > 0 Then Pages_.Add(ParameterText())
            Return Pages_.Count > 0
        End Function

        Private Function ParameterText() As String
            Return String.Join(vbLf, Parameters_.Select(Function(P) P.Key & " = " & Convert.ToString(P.Value)))
        End Function

        ''' <summary>The preview: one tab per data source with data, its rows in a grid headed by the column captions; the parameters on a last tab.</summary>
        Public Sub Show()
            Using Frm As New Form With {.Text = "پیش نمایش گزارش", .Size = New Size(800, 560), .StartPosition = FormStartPosition.CenterScreen}
                Dim Tabs As New TabControl With {.Dock = DockStyle.Fill}
                Frm.Controls.Add(Tabs)
                For Each Name As String In DataSourceNames
                    Dim View As DataView = GetDataSource(Name)
                    If View Is Nothing Then Continue For
                    Dim Grid As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False}
                    Tabs.TabPages.Add(New TabPage(Name))
                    Tabs.TabPages(Tabs.TabCount - 1).Controls.Add(Grid)
                    AddHandler Grid.DataBindingComplete, Sub(s, e)
                                                             For Each Col As DataGridViewColumn In Grid.Columns
                                                                 Col.HeaderText = View.Table.Columns(Col.DataPropertyName).Caption
                                                             Next
                                                         End Sub
                    Grid.DataSource = View
                Next
                If Parameters_.Count > 0 Then
                    Tabs.TabPages.Add(New TabPage("Parameters"))
                    Tabs.TabPages(Tabs.TabCount - 1).Controls.Add(New TextBox With {.Dock = DockStyle.Fill, .Multiline = True, .ReadOnly = True, .Text = ParameterText.Replace(vbLf, vbCrLf)})
                End If
                Frm.ShowDialog()
            End Using
        End Sub

        ''' <summary>Opens the designer on this report.</summary>
        Public Sub Design()
            Using Frm As New Form With {.Text = "طراحی گزارش", .Size = New Size(800, 560), .StartPosition = FormStartPosition.CenterScreen}
                Frm.Controls.Add(New Design.StandardDesigner.DesignerControl With {.Dock = DockStyle.Fill, .Report = Me})
                Frm.ShowDialog()
            End Using
        End Sub

        ''' <summary>Prints the prepared pages as plain lines on the default printer.</summary>
        Public Sub Print()
            If Pages_ Is Nothing Then Prepare()
            Dim Lines As New Queue(Of String)(String.Join(vbLf & vbLf, Pages_).Split(CChar(vbLf)))
            Using Doc As New Printing.PrintDocument, F As New Font("Tahoma", 9)
                AddHandler Doc.PrintPage, Sub(s, e)
                                              Dim Y As Single = e.MarginBounds.Top
                                              While Lines.Count > 0 AndAlso Y + F.Height <= e.MarginBounds.Bottom
                                                  e.Graphics.DrawString(Lines.Dequeue, F, Brushes.Black, e.MarginBounds.Left, Y)
                                                  Y += F.Height
                                              End While
                                              e.HasMorePages = Lines.Count > 0
                                          End Sub
                Doc.Print()
            End Using
        End Sub

    End Class

End Namespace
