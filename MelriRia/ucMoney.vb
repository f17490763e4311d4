''' <summary>
''' An amount box: Value is the amount, shown with its thousands grouped (1,250,000) as the user
''' types; a minus makes it negative. TextChenged is raised whenever the amount changes.
''' </summary>
<System.Drawing.ToolboxBitmap(GetType(ucMoney), "ucMoney.bmp")> _
Public Class ucMoney
    Inherits UserControl

    Friend WithEvents txtMoney As New TextBox With {.Dock = DockStyle.Fill, .RightToLeft = Windows.Forms.RightToLeft.No, .TextAlign = HorizontalAlignment.Right, .Text = "0"}

    Public Event TextChenged()
    Private SelectOnMouseUp_ As Boolean
    Public Property LostFocusAfterSelect As Boolean

    Public Sub New()
        Controls.Add(txtMoney)
        Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(178, Byte))
        RightToLeft = Windows.Forms.RightToLeft.Yes
        Size = New Size(236, 21)
    End Sub

    Public Property Value As Decimal
        Get
            Return AmirLibrary.AmirValidation.GetNumericValue(txtMoney.Text.Replace(",", ""))
        End Get
        Set(ByVal value As Decimal)
            txtMoney.Text = value.ToString("#,0.##", Globalization.CultureInfo.InvariantCulture)
        End Set
    End Property

    Public Property txtMoneyBackColor As Color
        Get
            Return txtMoney.BackColor
        End Get
        Set(ByVal value As Color)
            txtMoney.BackColor = value
        End Set
    End Property

    Public Property txtMoneyReadOnly As Boolean
        Get
            Return txtMoney.ReadOnly
        End Get
        Set(ByVal value As Boolean)
            txtMoney.ReadOnly = value
        End Set
    End Property

    Public Property txtMoneyTabStop As Boolean
        Get
            Return txtMoney.TabStop
        End Get
        Set(ByVal value As Boolean)
            txtMoney.TabStop = value
        End Set
    End Property

    ''' <summary>Keeps the digits (and one decimal point; a minus typed anywhere makes the amount negative), regroups them and keeps the caret after the same digit.</summary>
    Private Sub txtMoney_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtMoney.TextChanged
        Dim T As String = txtMoney.Text
        Dim Raw As String = New String(T.Where(Function(c) Char.IsDigit(c) OrElse c = "."c).ToArray)
        Dim Neg As Boolean = T.Contains("-")
        Dim Parts() As String = Raw.Split("."c)
        Dim Int_ As String = Parts(0).TrimStart("0"c)
        Dim S As String = If(Neg, "-", "") & If(Int_ = "", "0", Decimal.Parse(Int_).ToString("#,0", Globalization.CultureInfo.InvariantCulture)) & If(Parts.Length > 1, "." & Parts(1), "")
        If Neg AndAlso Raw = "" Then S = "-"
        If S <> T Then
            Dim After As Integer = T.Length - txtMoney.SelectionStart
            txtMoney.Text = S
            txtMoney.SelectionStart = Math.Max(0, S.Length - After)
            Exit Sub
        End If
        RaiseEvent TextChenged()
    End Sub

    ''' <summary>The amount is selected when the box is entered (by the key or the mouse), so what is typed replaces it and a 0 does not stay in front.</summary>
    Private Sub txtMoney_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles txtMoney.Enter
        txtMoney.SelectAll()
        SelectOnMouseUp_ = True
    End Sub

    Private Sub txtMoney_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles txtMoney.MouseUp
        If SelectOnMouseUp_ AndAlso txtMoney.SelectionLength = 0 Then txtMoney.SelectAll()
        SelectOnMouseUp_ = False
    End Sub

    Private Sub txtMoney_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtMoney.KeyDown
        If e.KeyCode = Keys.Enter AndAlso LostFocusAfterSelect Then
            e.SuppressKeyPress = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

End Class
