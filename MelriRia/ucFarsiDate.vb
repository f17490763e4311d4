''' <summary>
''' A Persian date box: Value is the text as stored, "yyyy/mm/dd" ("    /  /" when empty). The
''' calendar button picks a day; a date that is typed but not right is refused on leaving the box
''' with AmirLibrary.FarsiDate.Test_Date's message, and an empty box is let through for the form
''' to judge.
''' </summary>
<System.Drawing.ToolboxBitmap(GetType(ucFarsiDate), "ucFarsiDate.bmp")> _
Public Class ucFarsiDate
    Inherits UserControl

    Friend WithEvents txtDate As New MaskedTextBox With {.Dock = DockStyle.Fill, .Mask = "0000\/00\/00", .PromptChar = " "c,
        .TextMaskFormat = MaskFormat.IncludePromptAndLiterals, .RightToLeft = Windows.Forms.RightToLeft.No, .TextAlign = HorizontalAlignment.Center}
    Friend WithEvents btnCalendar As New DevComponents.DotNetBar.ButtonX With {.Dock = DockStyle.Right, .Width = 21, .Image = My.Resources.calendar1, .TabStop = False}
    Private ReadOnly Tip_ As New ToolTip

    Public Property LostFocusAfterSelect As Boolean

    Public Sub New()
        Controls.AddRange(New Control() {txtDate, btnCalendar})
        Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(178, Byte))
        RightToLeft = Windows.Forms.RightToLeft.Yes
        Size = New Size(92, 21)
    End Sub

    Public Property Value As String
        Get
            Return txtDate.Text
        End Get
        Set(ByVal value As String)
            txtDate.Text = value
        End Set
    End Property

    Public Property ButtonEnabled As Boolean
        Get
            Return btnCalendar.Enabled
        End Get
        Set(ByVal value As Boolean)
            btnCalendar.Enabled = value
        End Set
    End Property

    Private Sub txtDate_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtDate.Validating
        Tip_.Hide(txtDate)
        If Value.Trim("/"c, " "c) = "" Then Exit Sub
        Dim Err_ As String = AmirLibrary.FarsiDate.Test_Date(Value)
        If Err_ = "" Then Exit Sub
        e.Cancel = True
        Tip_.Show(Err_, txtDate, 0, txtDate.Height, 3000)
    End Sub

    Private Sub txtDate_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtDate.KeyDown
        If e.KeyCode = Keys.Enter AndAlso LostFocusAfterSelect Then
            e.SuppressKeyPress = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    ''' <summary>A month calendar under the box; the day clicked is written as its Persian date.</summary>
    Private Sub btnCalendar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCalendar.Click
        Dim Cal As New MonthCalendar With {.MaxSelectionCount = 1}
        If AmirLibrary.FarsiDate.Test_Date(Value) = "" Then Cal.SetDate(AmirLibrary.FarsiDate.En_Date(Value))
        Dim Drop As New ToolStripDropDown With {.Padding = Padding.Empty}
        Drop.Items.Add(New ToolStripControlHost(Cal))
        AddHandler Cal.DateSelected, Sub(s, a)
                                         Drop.Close()
                                         Value = AmirLibrary.FarsiDate.strFarsiDate(a.Start)
                                         txtDate.Focus()
                                         If LostFocusAfterSelect Then SendKeys.Send("{TAB}")
                                     End Sub
        Drop.Show(Me, 0, Height)
    End Sub

End Class
