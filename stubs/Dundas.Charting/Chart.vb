' Stand-in for the Dundas chart control: the chart, its areas, legends and series and the enums their
' designers set. DataBind reads each series' X and Y members from the DataSource rows, and the chart
' draws the points as columns on a value scale with the areas' grid lines and the axis labels.
' Colour and style properties are kept; gradients, the back colour and the palette are drawn, the
' rest (skins, shadows, the toolbar, 3D) is accepted and ignored.
Imports System.Drawing.Drawing2D

Namespace Dundas.Charting.WinControl

    Public Enum GradientType
        None
        TopBottom
        DiagonalLeft
    End Enum

    Public Enum ChartDashStyle
        NotSet
        Solid
    End Enum

    Public Enum BorderSkinStyle
        None
        Emboss
        Raised
    End Enum

    Public Enum ChartColorPalette
        Dundas
        Pastel
        BrightPastel
    End Enum

    Public Class BorderSkin
        Public Property SkinStyle As BorderSkinStyle
        Public Property PageColor As Color
        Public Property FrameBackColor As Color
        Public Property FrameBackGradientEndColor As Color
    End Class

    Public Class ChartToolbar
        Public Property Enabled As Boolean
        Public Property BackColor As Color
        Public Property BorderColor As Color
        Public ReadOnly Property BorderSkin As New BorderSkin
    End Class

    Public Class ChartUI
        Public ReadOnly Property Toolbar As New ChartToolbar
    End Class

    ''' <summary>A grid line or a tick mark.</summary>
    Public Class ChartLine
        Public Property Enabled As Boolean = True
        Public Property LineColor As Color = Color.Black
        Public Property LineWidth As Integer = 1
    End Class

    Public Class LabelStyle
        Public Property Font As New Font("Tahoma", 8)
        Public Property FontColor As Color = Color.Black
        ''' <summary>Degrees; -90 stands the labels upright.</summary>
        Public Property FontAngle As Integer
        Public Property Format As String = ""
    End Class

    Public Class Axis
        Public ReadOnly Property MajorGrid As New ChartLine
        Public ReadOnly Property MinorGrid As New ChartLine With {.Enabled = False}
        Public ReadOnly Property MajorTickMark As New ChartLine
        Public ReadOnly Property MinorTickMark As New ChartLine With {.Enabled = False}
        Public ReadOnly Property LabelStyle As New LabelStyle
        ''' <summary>On the X axis, every Interval-th point gets its label (0 counts as 1).</summary>
        Public Property Interval As Double
        Public Property Margin As Boolean = True
    End Class

    Public Class Area3DStyle
        Public Property WallWidth As Integer
        Public Property YAngle As Integer
    End Class

    Public Class ChartArea
        Public Property Name As String = ""
        Public Property BackColor As Color = Color.White
        Public Property BackGradientEndColor As Color
        Public Property BorderColor As Color = Color.Black
        Public Property BorderStyle As ChartDashStyle
        Public Property ShadowOffset As Integer
        Public ReadOnly Property Area3DStyle As New Area3DStyle
        Public ReadOnly Property AxisX As New Axis
        Public ReadOnly Property AxisY As New Axis
        Public ReadOnly Property AxisX2 As New Axis
        Public ReadOnly Property AxisY2 As New Axis
    End Class

    Public Class ChartAreaCollection
        Inherits List(Of ChartArea)

        Default Public Overloads ReadOnly Property Item(ByVal Name As String) As ChartArea
            Get
                Return Find(Function(A) A.Name = Name)
            End Get
        End Property
    End Class

    Public Class Legend
        Public Property Name As String = ""
        Public Property Enabled As Boolean = True
        Public Property BackColor As Color
        Public Property BackGradientEndColor As Color
        Public Property BorderColor As Color
        Public Property ShadowOffset As Integer
    End Class

    Public Class SmartLabels
        Public Property Enabled As Boolean
    End Class

    Public Class Series
        Public Property Name As String = ""
        Public Property ValueMemberX As String = ""
        ''' <summary>The Y column; of a comma-separated list the first is drawn.</summary>
        Public Property ValueMembersY As String = ""
        Public Property ShowLabelAsValue As Boolean
        Public Property Font As New Font("Tahoma", 8)
        Public Property LabelFormat As String = ""
        Public ReadOnly Property SmartLabels As New SmartLabels
        Public Property BorderColor As Color = Color.Black
        Public Property BackGradientEndColor As Color
        Public Property ShadowColor As Color
        Public Property ShadowOffset As Integer
        Public Property CustomAttributes As String = ""
        Public Property PaletteCustomColors As Color() = {}
        ''' <summary>The bound points: X label and Y value.</summary>
        Public ReadOnly Property Points As New List(Of KeyValuePair(Of String, Double))
    End Class

    Public Class Chart
        Inherits Control
        Implements System.ComponentModel.ISupportInitialize

        Public ReadOnly Property ChartAreas As New ChartAreaCollection
        ''' <summary>
        ''' Legends in this list are never drawn by this stub, and series carry no legend entries;
        ''' the Dundas chart draws each enabled legend beside the chart areas with one entry per
        ''' series.
        ''' </summary>
        Public ReadOnly Property Legends As New List(Of Legend)
        Public ReadOnly Property Series As New List(Of Series)
        Public ReadOnly Property BorderSkin As New BorderSkin
        Public ReadOnly Property UI As New ChartUI
        Public Property AlwaysRecreateHotregions As Boolean
        Public Property BackGradientEndColor As Color
        Public Property BackGradientType As GradientType
        Public Property BorderLineColor As Color
        Public Property BorderLineStyle As ChartDashStyle
        Public Property Palette As ChartColorPalette
        ''' <summary>A DataTable or DataView whose rows DataBind turns into points.</summary>
        Public Property DataSource As Object

        Public Sub New()
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
        End Sub

        Public Sub DataBind()
            ' Only a DataTable or a DataView is read here; any other object makes the cast throw,
            ' while the Dundas chart can also bind to other sources such as data readers and
            ' lists. A DataSource of Nothing leaves View as Nothing, so each series is just
            ' cleared.
            Dim View As DataView = If(TypeOf DataSource Is DataTable, CType(DataSource, DataTable).DefaultView, CType(DataSource, DataView))
            For Each S As Series In Series
                S.Points.Clear()
                If S.ValueMembersY = "" OrElse View Is Nothing Then Continue For
                Dim YMember As String = S.ValueMembersY.Split(","c)(0).Trim
                For Each Row As DataRowView In View
                    Dim X As String = If(S.ValueMemberX = "", (S.Points.Count + 1).ToString, Convert.ToString(Row(S.ValueMemberX)))
                    S.Points.Add(New KeyValuePair(Of String, Double)(X, If(IsDBNull(Row(YMember)), 0, CDbl(Row(YMember)))))
                Next
            Next
            Invalidate()
        End Sub

        Private Function PaletteColors() As Color()
            Select Case Palette
                Case ChartColorPalette.Pastel
                    Return {Color.SkyBlue, Color.LimeGreen, Color.MediumOrchid, Color.LightCoral, Color.SteelBlue}
                Case ChartColorPalette.BrightPastel
                    Return {Color.FromArgb(65, 140, 240), Color.FromArgb(252, 180, 65), Color.FromArgb(224, 64, 10), Color.FromArgb(5, 100, 146)}
                Case Else
                    Return {Color.FromArgb(65, 105, 225), Color.FromArgb(220, 20, 60), Color.FromArgb(50, 205, 50), Color.Orange}
            End Select
        End Function

        ''' <summary>1, 2 or 5 times a power of ten, at least Raw.</summary>
        Private Shared Function NiceStep(ByVal Raw As Double) As Double
            Dim P As Double = Math.Pow(10, Math.Floor(Math.Log10(Raw)))
            For Each M As Double In {1, 2, 5}
                If M * P >= Raw Then Return M * P
            Next
            Return 10 * P
        End Function

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim G As Graphics = e.Graphics
            Dim R As Rectangle = ClientRectangle
            If R.Width < 40 OrElse R.Height < 40 Then Return
            Using B As Brush = If(BackGradientType = GradientType.None, New SolidBrush(BackColor), New LinearGradientBrush(R, BackColor, BackGradientEndColor, If(BackGradientType = GradientType.TopBottom, LinearGradientMode.Vertical, LinearGradientMode.BackwardDiagonal)))
                G.FillRectangle(B, R)
            End Using
            If BorderLineStyle <> ChartDashStyle.NotSet Then
                Using P As New Pen(BorderLineColor)
                    G.DrawRectangle(P, 0, 0, R.Width - 1, R.Height - 1)
                End Using
            End If
            If ChartAreas.Count = 0 Then Return
            ' Only the first chart area is painted, with its primary X and Y axes; AxisX2, AxisY2
            ' and any further areas are kept but never drawn, whereas Dundas lays out every area
            ' in ChartAreas and can draw the secondary axes too.
            Dim Area As ChartArea = ChartAreas(0), AX As Axis = Area.AxisX, AY As Axis = Area.AxisY
            Dim Shown As List(Of Series) = Series.Where(Function(S) S.Points.Count > 0).ToList

            ' The value scale: from the lowest to the highest value, zero included, in nice steps.
            Dim Values = Shown.SelectMany(Function(S) S.Points.Select(Function(P) P.Value)).ToList
            Dim Min As Double = Math.Min(0, If(Values.Count > 0, Values.Min, 0)), Max As Double = Math.Max(0, If(Values.Count > 0, Values.Max, 0))
            If Max = Min Then Max = Min + 1
            Dim Stp As Double = NiceStep((Max - Min) / 5)
            Min = Math.Floor(Min / Stp) * Stp : Max = Math.Ceiling(Max / Stp) * Stp
            Dim YLabels As New List(Of Double)
            For I As Integer = 0 To CInt(Math.Round((Max - Min) / Stp))
                YLabels.Add(Min + I * Stp)
            Next

            ' Room for the labels: the widest value label on the left, the X labels below.
            Dim XLabels As List(Of String) = If(Shown.Count > 0, Shown(0).Points.Select(Function(P) P.Key).ToList, New List(Of String))
            Dim YW As Single = YLabels.Select(Function(V) G.MeasureString(V.ToString(AY.LabelStyle.Format), AY.LabelStyle.Font).Width).DefaultIfEmpty(0).Max
            Dim XW As Single = XLabels.Select(Function(T) G.MeasureString(T, AX.LabelStyle.Font).Width).DefaultIfEmpty(0).Max
            Dim XH As Single = If(AX.LabelStyle.FontAngle = 0, AX.LabelStyle.Font.Height, Math.Min(XW, R.Height / 3.0F))
            Dim Plot As New RectangleF(R.Left + 12 + YW, R.Top + 16, R.Width - 28 - YW, R.Height - 28 - XH)
            If Plot.Width < 10 OrElse Plot.Height < 10 Then Return
            Dim ToY = Function(V As Double) CSng(Plot.Bottom - (V - Min) / (Max - Min) * Plot.Height)

            Using B As New SolidBrush(Area.BackColor)
                G.FillRectangle(B, Plot)
            End Using
            Using P As New Pen(AY.MajorGrid.LineColor), LB As New SolidBrush(AY.LabelStyle.FontColor), SF As New StringFormat With {.Alignment = StringAlignment.Far, .LineAlignment = StringAlignment.Center}
                For Each V As Double In YLabels
                    If AY.MajorGrid.Enabled Then G.DrawLine(P, Plot.Left, ToY(V), Plot.Right, ToY(V))
                    G.DrawString(V.ToString(AY.LabelStyle.Format), AY.LabelStyle.Font, LB, Plot.Left - 3, ToY(V), SF)
                Next
            End Using

            ' The columns: one slot a point, the series side by side in it.
            Dim N As Integer = Shown.Select(Function(S) S.Points.Count).DefaultIfEmpty(0).Max
            Dim Slot As Single = Plot.Width / Math.Max(N, 1)
            Dim Colors As Color() = PaletteColors()
            For K As Integer = 0 To Shown.Count - 1
                Dim S As Series = Shown(K), W As Single = Slot * 0.8F / Shown.Count
                Using B As New SolidBrush(Colors(K Mod Colors.Length)), P As New Pen(S.BorderColor), GP As New Pen(AX.MajorGrid.LineColor), LB As New SolidBrush(ForeColor)
                    For I As Integer = 0 To S.Points.Count - 1
                        Dim V As Double = S.Points(I).Value, X As Single = Plot.Left + I * Slot + Slot * 0.1F + K * W
                        Dim Top As Single = Math.Min(ToY(V), ToY(0)), H As Single = Math.Abs(ToY(V) - ToY(0))
                        If AX.MajorGrid.Enabled Then G.DrawLine(GP, X + W / 2, Plot.Top, X + W / 2, Plot.Bottom)
                        G.FillRectangle(B, X, Top, W, H)
                        G.DrawRectangle(P, X, Top, W, H)
                        If S.ShowLabelAsValue Then
                            Dim T As String = V.ToString(S.LabelFormat), TS As SizeF = G.MeasureString(T, S.Font)
                            G.DrawString(T, S.Font, LB, X + (W - TS.Width) / 2, If(V >= 0, Top - TS.Height, Top + H))
                        End If
                    Next
                End Using
            Next

            ' The X labels under their slots, every Interval-th one, turned by FontAngle.
            Dim Every As Integer = Math.Max(1, CInt(AX.Interval))
            Using LB As New SolidBrush(AX.LabelStyle.FontColor)
                For I As Integer = 0 To XLabels.Count - 1 Step Every
                    Dim State As GraphicsState = G.Save
                    G.TranslateTransform(Plot.Left + (I + 0.5F) * Slot, Plot.Bottom + 3)
                    G.RotateTransform(AX.LabelStyle.FontAngle)
                    Dim TS As SizeF = G.MeasureString(XLabels(I), AX.LabelStyle.Font)
                    If AX.LabelStyle.FontAngle = 0 Then G.DrawString(XLabels(I), AX.LabelStyle.Font, LB, -TS.Width / 2, 0) Else G.DrawString(XLabels(I), AX.LabelStyle.Font, LB, -TS.Width, -TS.Height / 2)
                    G.Restore(State)
                Next
            End Using
            Using P As New Pen(Area.BorderColor)
                G.DrawRectangle(P, Plot.X, Plot.Y, Plot.Width, Plot.Height)
            End Using
        End Sub

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

    End Class

End Namespace
