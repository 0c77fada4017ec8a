' Stand-in for System.Windows.Forms.DataVisualization.Charting (Mono's copy throws NotImplemented/MissingMethod).
' Only the members ReceiptUtilities.BuildChart and ManagerForm use; the chart draws its series itself with GDI+:
' line-like types (Point, Line, Spline, StepLine, ...) as lines with markers, every other type as grouped bars.
Namespace System.Windows.Forms.DataVisualization.Charting

    ' Microsoft's 35 names in Microsoft's order: ManagerForm casts the combo index straight to it.
    Public Enum SeriesChartType
        Point
        FastPoint
        Bubble
        Line
        Spline
        StepLine
        FastLine
        Bar
        StackedBar
        StackedBar100
        Column
        StackedColumn
        StackedColumn100
        Area
        SplineArea
        StackedArea
        StackedArea100
        Pie
        Doughnut
        Stock
        Candlestick
        Range
        SplineRange
        RangeBar
        RangeColumn
        Radar
        Polar
        ErrorBar
        BoxPlot
        Renko
        ThreeLineBreak
        Kagi
        PointAndFigure
        Funnel
        Pyramid
    End Enum
    Public Enum Docking
        Top
        Right
        Bottom
        Left
    End Enum
    Public Enum IntervalAutoMode
        FixedCount
        VariableCount
    End Enum
    Public Enum ChartColorPalette
        None
        BrightPastel
    End Enum
    Public Enum MarkerStyle
        None
        Circle
    End Enum

    Public Class Legend
        Public Property Font As Font = Global.System.Drawing.SystemFonts.DefaultFont
        Public Property Title As String = ""
        Public Property Alignment As StringAlignment
        Public Property Docking As Docking
        Public Property TitleFont As Font = Global.System.Drawing.SystemFonts.DefaultFont
    End Class

    Public Class LegendCollection
        Inherits List(Of Legend)
        Public Overloads Function Add(ByVal name As String) As Legend
            Dim l As New Legend With {.Title = name}
            Add(l)
            Return l
        End Function
    End Class

    Public Class LabelStyle
        Public Property Font As Font = Global.System.Drawing.SystemFonts.DefaultFont
        Public Property Angle As Integer
    End Class

    Public Class Grid
        Public Property LineWidth As Integer = 1
    End Class

    Public Class Axis
        Public Property LabelStyle As New LabelStyle
        Public Property Title As String = ""
        Public Property TitleFont As Font = Global.System.Drawing.SystemFonts.DefaultFont
        Public Property IntervalAutoMode As IntervalAutoMode
        Public Property IsLabelAutoFit As Boolean = True
        Public Property MajorGrid As New Grid
    End Class

    Public Class ChartArea3DStyle
        Public Property Enable3D As Boolean
    End Class

    Public Class ChartArea
        Public Property Name As String = ""
        Public Property AxisX As New Axis
        Public Property AxisY As New Axis
        Public Property BackColor As Color = Color.White
        Public Property Area3DStyle As New ChartArea3DStyle
    End Class

    Public Class DataPoint
        Public Property YValue As Double
        Public Property Label As String = ""
        Public Property AxisLabel As String = ""
        Public Property Font As Font
        Public Property LabelForeColor As Color = Color.Black
        Public Property MarkerStyle As MarkerStyle
        Public Property LegendText As String = ""
    End Class

    Public Class DataPointCollection
        Inherits List(Of DataPoint)
        Public Overloads Function Add(ByVal y As Double) As DataPoint
            Dim p As New DataPoint With {.YValue = y}
            Add(p)
            Return p
        End Function
    End Class

    Public Class SmartLabelStyle
        Public Property Enabled As Boolean = True
    End Class

    Public Class Series
        Public Property Name As String
        Public Property ChartType As SeriesChartType = SeriesChartType.Column
        Public Property Font As Font = Global.System.Drawing.SystemFonts.DefaultFont
        Public Property SmartLabelStyle As New SmartLabelStyle
        Public Property Points As New DataPointCollection
    End Class

    Public Class SeriesCollection
        Inherits List(Of Series)
        Public Overloads Function Add(ByVal name As String) As Series
            Dim s As New Series With {.Name = name}
            Add(s)
            Return s
        End Function
        Public Overloads Default ReadOnly Property Item(ByVal name As String) As Series
            Get
                Return FindByName(name)
            End Get
        End Property
        Public Function FindByName(ByVal name As String) As Series
            Return Me.FirstOrDefault(Function(s) s.Name = name)
        End Function
    End Class

    Public Class Chart
        Inherits Control
        Public ReadOnly Property Legends As New LegendCollection
        Public ReadOnly Property ChartAreas As New List(Of ChartArea)
        Public ReadOnly Property Series As New SeriesCollection
        Public Property Palette As ChartColorPalette
        Private Shared ReadOnly Colors As Color() = {Color.FromArgb(65, 140, 240), Color.FromArgb(252, 180, 65), Color.FromArgb(224, 64, 10), Color.FromArgb(5, 100, 146), Color.FromArgb(191, 191, 191), Color.FromArgb(26, 59, 105)}

        Public Sub New()
            DoubleBuffered = True
            BackColor = Color.White
        End Sub

        Private Shared Function IsLine(ByVal t As SeriesChartType) As Boolean
            Return t <= SeriesChartType.FastLine
        End Function

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim g As Graphics = e.Graphics
            g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
            Dim area As ChartArea = If(ChartAreas.Count > 0, ChartAreas(0), New ChartArea)
            g.Clear(If(area.BackColor.A = 0, Color.White, area.BackColor))
            Dim top As Single = 5
            ' Legend: title line, then one swatch per series.
            If Legends.Count > 0 Then
                Dim lg As Legend = Legends(0)
                Dim sf As New StringFormat With {.Alignment = lg.Alignment}
                g.DrawString(lg.Title, lg.TitleFont, Brushes.Black, New RectangleF(0, top, Width, lg.TitleFont.Height + 2), sf)
                top += lg.TitleFont.Height + 4
                Dim x As Single = 10
                For i As Integer = 0 To Series.Count - 1
                    g.FillRectangle(New SolidBrush(Colors(i Mod Colors.Length)), x, top + 3, 12, 12)
                    g.DrawString(Series(i).Name, lg.Font, Brushes.Black, x + 16, top)
                    x += 30 + g.MeasureString(Series(i).Name, lg.Font).Width
                Next
                top += lg.Font.Height + 6
            End If
            Dim count As Integer = If(Series.Count = 0, 0, Series.Max(Function(s) s.Points.Count))
            Dim maxV As Double = 0, minV As Double = 0
            For Each s As Series In Series
                For Each p As DataPoint In s.Points
                    maxV = Math.Max(maxV, p.YValue) : minV = Math.Min(minV, p.YValue)
                Next
            Next
            If maxV = minV Then maxV = minV + 1
            ' Plot rectangle, leaving room for the value axis, the slanted point labels and the axis
            ' titles (at most a third of the height for the labels below).
            Dim plot As New RectangleF(70, top + 10, Width - 90, Height - top - 10 - Math.Min(110, Height \ 3))
            If plot.Width <= 10 OrElse plot.Height <= 10 Then Return
            Dim yOf = Function(v As Double) CSng(plot.Bottom - (v - minV) / (maxV - minV) * plot.Height)
            g.DrawLine(Pens.Black, plot.Left, plot.Top, plot.Left, plot.Bottom)
            g.DrawLine(Pens.Black, plot.Left, yOf(0), plot.Right, yOf(0))
            For k As Integer = 0 To 4
                Dim v As Double = minV + (maxV - minV) * k / 4
                g.DrawString(v.ToString("###,##0"), area.AxisY.LabelStyle.Font, Brushes.Black, New RectangleF(0, yOf(v) - 8, plot.Left - 4, 16), New StringFormat With {.Alignment = StringAlignment.Far})
                If area.AxisY.MajorGrid.LineWidth > 0 Then g.DrawLine(Pens.LightGray, plot.Left, yOf(v), plot.Right, yOf(v))
            Next
            Dim center As New StringFormat With {.Alignment = StringAlignment.Center}
            g.DrawString(area.AxisX.Title, area.AxisX.TitleFont, Brushes.Black, New RectangleF(0, Height - area.AxisX.TitleFont.Height - 4, Width, area.AxisX.TitleFont.Height + 4), center)
            g.TranslateTransform(2, plot.Top + plot.Height / 2) : g.RotateTransform(-90)
            g.DrawString(area.AxisY.Title, area.AxisY.TitleFont, Brushes.Black, 0, 0, center)
            g.ResetTransform()
            If count = 0 Then Return
            Dim slot As Single = plot.Width / count
            Dim bars As List(Of Series) = Series.Where(Function(s) Not IsLine(s.ChartType)).ToList()
            For i As Integer = 0 To count - 1
                Dim cx As Single = plot.Left + slot * (i + 0.5F)
                Dim first As DataPoint = Series.Where(Function(s) s.Points.Count > i).First().Points(i)
                g.TranslateTransform(cx, plot.Bottom + 4) : g.RotateTransform(area.AxisX.LabelStyle.Angle)
                g.DrawString(first.AxisLabel, area.AxisX.LabelStyle.Font, Brushes.Black, 0, 0, New StringFormat With {.Alignment = StringAlignment.Far})
                g.ResetTransform()
            Next
            For si As Integer = 0 To Series.Count - 1
                Dim s As Series = Series(si)
                Dim clr As Color = Colors(si Mod Colors.Length)
                Dim pts As New List(Of PointF)
                For i As Integer = 0 To s.Points.Count - 1
                    Dim p As DataPoint = s.Points(i)
                    Dim y As Single = yOf(p.YValue)
                    Dim labelX As Single
                    If IsLine(s.ChartType) Then
                        labelX = plot.Left + slot * (i + 0.5F)
                        pts.Add(New PointF(labelX, y))
                        If p.MarkerStyle = MarkerStyle.Circle OrElse s.ChartType <= SeriesChartType.FastPoint Then g.FillEllipse(New SolidBrush(clr), labelX - 4, y - 4, 8, 8)
                    Else
                        Dim w As Single = slot * 0.8F / bars.Count
                        Dim x As Single = plot.Left + slot * i + slot * 0.1F + w * bars.IndexOf(s)
                        g.FillRectangle(New SolidBrush(clr), x, Math.Min(y, yOf(0)), w, Math.Abs(yOf(0) - y))
                        labelX = x + w / 2
                    End If
                    If p.Label <> "" Then g.DrawString(p.Label, If(p.Font, s.Font), New SolidBrush(p.LabelForeColor), labelX, y - If(p.Font, s.Font).Height - 2, center)
                Next
                If pts.Count > 1 AndAlso s.ChartType > SeriesChartType.Bubble Then
                    Using pen As New Pen(clr, 2)
                        If s.ChartType = SeriesChartType.Spline Then g.DrawCurve(pen, pts.ToArray()) Else g.DrawLines(pen, pts.ToArray())
                    End Using
                End If
            Next
        End Sub
    End Class
End Namespace
