' Stand-in for the framework chart control (System.Windows.Forms.DataVisualization.Charting), written
' from the program's callers in Form_Analyzer and Form_Analyzer_Graph: Mono's own one throws
' NotImplementedException on ChartAreas.Add. It holds only the members they use and draws the enabled
' series as lines with GDI+ on linear or logarithmic axes; SaveImage writes the same picture.
Namespace System.Windows.Forms.DataVisualization.Charting
    Public Enum AxisEnabled
        Auto
        [True]
    End Enum
    Public Enum AxisType
        Primary
        Secondary
    End Enum
    ''' <summary>
    ''' These numbers differ from the framework's ChartDashStyle, which starts at NotSet = 0 and
    ''' puts Solid last; here they match the pen dash styles, so GridLine casts them directly.
    ''' </summary>
    Public Enum ChartDashStyle      ' values of Drawing2D.DashStyle
        Solid = 0
        Dot = 2
        DashDot = 3
    End Enum
    Public Enum ChartColorPalette
        None
    End Enum
    Public Enum SeriesChartType
        Line
    End Enum
    Public Enum ChartImageFormat
        Bmp
        Jpeg
        Gif
        Png
    End Enum

    Public MustInherit Class ChartNamedElement
        Public Property Name As String = ""
        Friend Owner As Chart
    End Class

    Public Class ChartNamedElementCollection(Of T As ChartNamedElement)
        Inherits ObjectModel.Collection(Of T)
        Private ReadOnly owner As Chart
        Friend Sub New(owner As Chart)
            Me.owner = owner
        End Sub
        Default Public Overloads ReadOnly Property Item(name As String) As T
            Get
                Return Me.First(Function(e) e.Name = name)
            End Get
        End Property
        Protected Overrides Sub InsertItem(index As Integer, item As T)
            item.Owner = owner
            MyBase.InsertItem(index, item)
        End Sub
    End Class

    Public Class Grid
        Public Property Enabled As Boolean = True
        Public Property LineDashStyle As ChartDashStyle = ChartDashStyle.Solid
    End Class

    ''' <summary>
    ''' Both flags are only stored, and the stub does no cursor or range selection with the mouse,
    ''' unlike the framework chart when they are set.
    ''' </summary>
    Public Class Cursor
        Public Property IsUserEnabled As Boolean
        Public Property IsUserSelectionEnabled As Boolean
    End Class

    Public Class ElementPosition
        Public Property Auto As Boolean = True
        Public Property X As Single
        Public Property Y As Single
        Public Property Width As Single
        Public Property Height As Single
    End Class

    Public Class DataPoint
        Public Property XValue As Double
        Public Property YValues As Double()
        Public Sub New(xValue As Double, yValue As Double)
            Me.XValue = xValue
            YValues = {yValue}
        End Sub
    End Class

    Public Class Axis
        Public Property Enabled As AxisEnabled
        Public Property IsLogarithmic As Boolean
        Public Property Minimum As Double = Double.NaN   ' NaN: from the data
        Public Property Maximum As Double = Double.NaN
        Public ReadOnly Property MajorGrid As New Grid
        Friend Lo, Hi, [Step] As Double                  ' scale in axis units (log10 when logarithmic)

        Friend Function T(v As Double) As Double
            Return If(IsLogarithmic, If(v > 0, Math.Log10(v), Double.NaN), v)
        End Function

        Private Shared Function Finite(v As Double) As Boolean
            Return Not Double.IsNaN(v) AndAlso Not Double.IsInfinity(v)
        End Function

        Private Function StepFor(range As Double) As Double
            If IsLogarithmic Then Return Math.Max(1, Math.Ceiling(range / 8))
            Dim e As Double = 10 ^ Math.Floor(Math.Log10(range / 5)), m As Double = range / 5 / e
            Return e * If(m <= 1, 1, If(m <= 2, 2, If(m <= 5, 5, 10)))
        End Function

        ' Sets Lo/Hi/Step: Minimum and Maximum when given, otherwise the data range rounded out to
        ' whole steps (a linear axis starts from zero, as the framework chart does by default).
        Friend Sub Fit(values As IEnumerable(Of Double))
            Dim v As List(Of Double) = values.Select(Function(x) T(x)).Where(Function(x) Finite(x)).ToList()
            Dim dlo As Double = If(v.Count > 0, v.Min(), 0), dhi As Double = If(v.Count > 0, v.Max(), 1)
            If Not IsLogarithmic Then dlo = Math.Min(dlo, 0) : dhi = Math.Max(dhi, 0)
            If dhi = dlo Then dlo -= 1 : dhi += 1
            Dim s As Double = StepFor(dhi - dlo)
            Lo = If(Finite(T(Minimum)), T(Minimum), Math.Floor(dlo / s) * s)
            Hi = If(Finite(T(Maximum)), T(Maximum), Math.Ceiling(dhi / s) * s)
            If Hi <= Lo Then Hi = Lo + 1
            [Step] = StepFor(Hi - Lo)
        End Sub

        ' Fraction 0..1 of the way along the axis; NaN when the value cannot be shown.
        Friend Function Frac(v As Double) As Double
            Return (T(v) - Lo) / (Hi - Lo)
        End Function

        Friend Function Ticks() As List(Of Double)
            Ticks = New List(Of Double)
            For k As Double = Math.Ceiling(Lo / [Step] - 0.000001) To Math.Floor(Hi / [Step] + 0.000001)
                Ticks.Add(If(IsLogarithmic, 10 ^ (k * [Step]), k * [Step]))
            Next
        End Function
    End Class

    Public Class ChartArea
        Inherits ChartNamedElement
        Public ReadOnly Property AxisX As New Axis
        Public ReadOnly Property AxisY As New Axis
        Public ReadOnly Property AxisY2 As New Axis
        Public ReadOnly Property CursorX As New Cursor

        ' The scale is worked out at each drawing, so this only asks for a new one.
        Public Sub RecalculateAxesScale()
            If Owner IsNot Nothing Then Owner.Invalidate()
        End Sub
    End Class

    Public Class Legend
        Inherits ChartNamedElement
        ''' <summary>
        ''' AutoFitMinFontSize and IsTextAutoFit are never read by Render here, so legend text keeps
        ''' its font size. The framework chart shrinks legend text to fit when IsTextAutoFit is on.
        ''' </summary>
        Public Property AutoFitMinFontSize As Integer
        Public Property Font As Font
        Public Property IsTextAutoFit As Boolean
        Public ReadOnly Property Position As New ElementPosition
    End Class

    Public Class Series
        Inherits ChartNamedElement
        Public Property ChartArea As String
        Public Property ChartType As SeriesChartType
        Public Property Legend As String
        Public Property LegendText As String = ""
        Public Property YAxisType As AxisType
        Public Property Enabled As Boolean = True
        Public ReadOnly Property Points As New List(Of DataPoint)
        ''' <summary>
        ''' Each series is blue unless it is given a colour, and Palette and PaletteCustomColors are
        ''' never read. The framework chart instead colours series that have no colour from its
        ''' palette.
        ''' </summary>
        Private _color As Color = Color.Blue
        Public Property Color As Color
            Get
                Return _color
            End Get
            Set(value As Color)
                _color = value
                If Owner IsNot Nothing Then Owner.Invalidate()
            End Set
        End Property
    End Class

    Public Class Chart
        Inherits Control
        Implements Global.System.ComponentModel.ISupportInitialize

        Public ReadOnly Property ChartAreas As New ChartNamedElementCollection(Of ChartArea)(Me)
        Public ReadOnly Property Legends As New ChartNamedElementCollection(Of Legend)(Me)
        Public ReadOnly Property Series As New ChartNamedElementCollection(Of Series)(Me)
        Public Property Palette As ChartColorPalette
        Public Property PaletteCustomColors As Color()

        Public Sub New()
            DoubleBuffered = True
            ResizeRedraw = True
            BackColor = Color.White
        End Sub

        Public Sub BeginInit() Implements Global.System.ComponentModel.ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements Global.System.ComponentModel.ISupportInitialize.EndInit
        End Sub

        Public Sub SaveImage(imageFileName As String, format As ChartImageFormat)
            Using bmp As New Bitmap(Width, Height), g As Graphics = Graphics.FromImage(bmp)
                Render(g, bmp.Width, bmp.Height)
                bmp.Save(imageFileName, {Imaging.ImageFormat.Bmp, Imaging.ImageFormat.Jpeg, Imaging.ImageFormat.Gif, Imaging.ImageFormat.Png}(format))
            End Using
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Render(e.Graphics, ClientSize.Width, ClientSize.Height)
        End Sub

        Private Sub Render(g As Graphics, w As Integer, h As Integer)
            g.Clear(BackColor)
            If ChartAreas.Count = 0 Then Return
            ' Only the first area and, further down, the first legend are drawn; the
            ' Series.ChartArea and Series.Legend names are ignored. The framework chart can show
            ' several areas and legends.
            Dim area As ChartArea = ChartAreas(0)
            Dim shown As List(Of Series) = Series.Where(Function(s) s.Enabled).ToList()
            Dim useY2 As Boolean = shown.Any(Function(s) s.YAxisType = AxisType.Secondary)
            Dim useY As Boolean = Not useY2 OrElse shown.Any(Function(s) s.YAxisType = AxisType.Primary)
            Dim r As New Rectangle(70, 12, w - 140, h - 40)
            If r.Width < 20 OrElse r.Height < 20 Then Return
            area.AxisX.Fit(shown.SelectMany(Function(s) s.Points).Select(Function(p) p.XValue))
            area.AxisY.Fit(shown.Where(Function(s) s.YAxisType = AxisType.Primary).SelectMany(Function(s) s.Points).Select(Function(p) p.YValues(0)))
            area.AxisY2.Fit(shown.Where(Function(s) s.YAxisType = AxisType.Secondary).SelectMany(Function(s) s.Points).Select(Function(p) p.YValues(0)))

            ' Grids and value labels: X below, Y on the left, Y2 on the right.
            Dim ax As Axis = area.AxisX
            For Each v As Double In ax.Ticks()
                Dim x As Single = CSng(r.Left + r.Width * ax.Frac(v))
                If ax.MajorGrid.Enabled Then GridLine(g, ax.MajorGrid, x, r.Top, x, r.Bottom)
                Dim t As String = v.ToString("G6"), sz As SizeF = g.MeasureString(t, Font)
                g.DrawString(t, Font, Brushes.Black, x - sz.Width / 2, r.Bottom + 4)
            Next
            For Each ay As Axis In {area.AxisY, area.AxisY2}
                Dim right As Boolean = ay Is area.AxisY2
                ' Axis.Enabled is never read here. Y2 is shown only when a shown series uses it,
                ' and Y when a series uses it or when none uses Y2, so Enabled = True does not
                ' force an axis on as it does in the framework chart.
                If Not If(right, useY2, useY) Then Continue For
                For Each v As Double In ay.Ticks()
                    Dim y As Single = CSng(r.Bottom - r.Height * ay.Frac(v))
                    If ay.MajorGrid.Enabled Then GridLine(g, ay.MajorGrid, r.Left, y, r.Right, y)
                    Dim t As String = v.ToString("G6"), sz As SizeF = g.MeasureString(t, Font)
                    g.DrawString(t, Font, Brushes.Black, If(right, r.Right + 4, r.Left - 4 - sz.Width), y - sz.Height / 2)
                Next
            Next
            g.DrawRectangle(Pens.Black, r)

            ' The series, broken where a point cannot be shown (e.g. zero on a logarithmic axis).
            g.SetClip(r)
            For Each s As Series In shown
                Dim ay As Axis = If(s.YAxisType = AxisType.Secondary, area.AxisY2, area.AxisY)
                Dim run As New List(Of PointF)
                Using pen As New Pen(s.Color, 2)
                    For Each p As DataPoint In s.Points.Concat({New DataPoint(Double.NaN, Double.NaN)})
                        Dim fx As Double = ax.Frac(p.XValue), fy As Double = ay.Frac(p.YValues(0))
                        ' A zero or negative value on a logarithmic axis makes Frac NaN and leaves
                        ' a gap in the line. The framework chart reports an error for such values
                        ' instead.
                        If Double.IsNaN(fx) OrElse Double.IsNaN(fy) OrElse Math.Abs(fx) > 100 OrElse Math.Abs(fy) > 100 Then
                            If run.Count > 1 Then g.DrawLines(pen, run.ToArray())
                            run.Clear()
                        Else
                            run.Add(New PointF(CSng(r.Left + r.Width * fx), CSng(r.Bottom - r.Height * fy)))
                        End If
                    Next
                End Using
            Next
            g.ResetClip()

            ' Legend: one line sample and text (LegendText, else the name) per shown series.
            If Legends.Count = 0 OrElse shown.Count = 0 Then Return
            Dim lg As Legend = Legends(0), f As Font = If(lg.Font, Font), rowH As Single = f.Height + 2
            Dim texts As List(Of String) = shown.Select(Function(s) If(s.LegendText = "", s.Name, s.LegendText)).ToList()
            Dim box As RectangleF
            If lg.Position.Auto Then
                Dim lw As Single = texts.Max(Function(t) g.MeasureString(t, f).Width) + 36
                box = New RectangleF(r.Right - lw - 4, r.Top + 4, lw, rowH * texts.Count + 6)
            Else
                box = New RectangleF(w * lg.Position.X / 100, h * lg.Position.Y / 100, w * lg.Position.Width / 100, h * lg.Position.Height / 100)
            End If
            g.FillRectangle(Brushes.White, box)
            g.DrawRectangle(Pens.Gray, box.X, box.Y, box.Width, box.Height)
            For i As Integer = 0 To texts.Count - 1
                Dim y As Single = box.Top + 3 + rowH * i
                Using pen As New Pen(shown(i).Color, 3)
                    g.DrawLine(pen, box.Left + 6, y + rowH / 2, box.Left + 28, y + rowH / 2)
                End Using
                g.DrawString(texts(i), f, Brushes.Black, box.Left + 32, y)
            Next
        End Sub

        Private Shared Sub GridLine(g As Graphics, grid As Grid, x1 As Single, y1 As Single, x2 As Single, y2 As Single)
            Using pen As New Pen(Color.Gray) With {.DashStyle = CType(grid.LineDashStyle, Drawing2D.DashStyle)}
                g.DrawLine(pen, x1, y1, x2, y2)
            End Using
        End Sub
    End Class
End Namespace
