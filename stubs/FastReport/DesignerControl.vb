' Stand-in for the report engine's designer control: it holds a Report, lists its data sources with
' their columns (captions), and edits the report's definition as text.
Namespace FastReport.Design.StandardDesigner

    Public Class DesignerControl
        Inherits UserControl
        Implements System.ComponentModel.ISupportInitialize

        Private ReadOnly Tree_ As New TreeView With {.Dock = DockStyle.Left, .Width = 220}
        Private ReadOnly Text_ As New TextBox With {.Dock = DockStyle.Fill, .Multiline = True, .ScrollBars = ScrollBars.Both, .WordWrap = False, .AcceptsTab = True}
        Private Report_ As New Report

        Public Sub New()
            Controls.Add(Text_)
            Controls.Add(Tree_)
            AddHandler Text_.TextChanged, Sub(s, e) Report_.Layout = Text_.Text
        End Sub

        Public Property Report() As Report
            Get
                Return Report_
            End Get
            Set(ByVal value As Report)
                Report_ = value
                Text_.Text = value.Layout
                Tree_.Nodes.Clear()
                For Each Name As String In value.DataSourceNames
                    Dim Node As TreeNode = Tree_.Nodes.Add(Name)
                    Dim View As DataView = value.GetDataSource(Name)
                    If View IsNot Nothing Then
                        For Each C As DataColumn In View.Table.Columns
                            Node.Nodes.Add(C.Caption)
                        Next
                    End If
                Next
                Tree_.ExpandAll()
            End Set
        End Property

        ''' <summary>Accepted: there is no unsaved-changes prompt and no dock layout to restore.</summary>
        Public Property AskSave As Boolean
        Public Property LayoutState As String

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

    End Class

End Namespace
