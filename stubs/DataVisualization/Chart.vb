' Stand-in for System.Windows.Forms.DataVisualization.Charting, the charting library of the .NET
' Framework. Mono ships only an empty shell of it (adding a chart area throws), so this holds the
' members HPLCPC calls and draws them with GDI+: chart areas at their Position and
' InnerPlotPosition, axes X, Y and Y2 with range, interval, labels, titles and grid, FastLine
' series on the primary or secondary Y axis, and a legend at the bottom.
Imports System.Collections.ObjectModel
Imports System.ComponentModel

Namespace System.Windows.Forms.DataVisualization.Charting

    Public Enum SeriesChartType
        FastLine
    End Enum

    Public Enum AxisType
        Primary
        Secondary
    End Enum

    Public Enum AxisEnabled
        Auto
        [True]
        [False]
    End Enum

    <Flags>
    Public Enum AreaAlignmentStyles
        AxesView = 4
    End Enum

    Public Enum ChartDashStyle
        NotSet
        Solid
    End Enum

    Public Enum Docking
        Bottom
    End Enum

    <Flags>
    Public Enum LabelAutoFitStyles
        IncreaseFont = 1
        DecreaseFont = 2
        StaggeredLabels = 8
        WordWrap = 128
    End Enum

    Public Enum TextOrientation
        Auto
        Rotated270
    End Enum

    ''' <summary>A rectangle in percent of its container.</summary>
    Public Class ElementPosition
        Public Property Auto As Boolean = True
        Public Property X As Single
        Public Property Y As Single
        Public Property Width As Single
        Public Property Height As Single

        Friend Function ToRect(r As RectangleF) As RectangleF
            Return New RectangleF(r.X + r.Width * X / 100, r.Y + r.Height * Y / 100, r.Width * Width / 100, r.Height * Height / 100)
        End Function
    End Class

    Public Class LabelStyle
        Public Property Format As String = ""
        Public Property ForeColor As Color = Color.Black
        Public Property Enabled As Boolean = True
        Public Property Font As Font = New Font("Microsoft Sans Serif", 8)
    End Class

    Public Class Grid
        Public Property LineColor As Color = Color.LightGray
        Public Property Enabled As Boolean = True
    End Class

    Public Class TickMark
        Public Property Size As Single = 1
        Public Property Enabled As Boolean = True
        Public Property LineColor As Color = Color.Black
    End Class

    Public Class Axis
        Private _minimum As Double = Double.NaN
        Private _maximum As Double = Double.NaN
        Private _interval As Double = Double.NaN
        ' The chart area that holds this axis; a change of its range repaints that area's chart.
        Friend Area As ChartArea
        Public Property Title As String = ""
        Public Property TitleFont As Font = New Font("Microsoft Sans Serif", 8)
        Public Property TitleForeColor As Color = Color.Black
        Public Property LabelStyle As LabelStyle = New LabelStyle
        Public Property MajorGrid As Grid = New Grid
        ''' <summary>
        ''' MajorTickMark, like the label auto-fit and text-orientation settings below, is only
        ''' stored and never drawn or applied here, whereas the real chart draws tick marks and fits
        ''' its labels.
        ''' </summary>
        Public Property MajorTickMark As TickMark = New TickMark
        Public Property LineWidth As Integer = 1
        ''' <summary>
        ''' Only AxisEnabled.True is ever read, to force the secondary Y axis on; AxisEnabled.False
        ''' hides nothing in this stub, unlike the real chart.
        ''' </summary>
        Public Property Enabled As AxisEnabled = AxisEnabled.Auto
        Public Property IsLabelAutoFit As Boolean = True
        Public Property LabelAutoFitStyle As LabelAutoFitStyles
        Public Property TextOrientation As TextOrientation

        Public Property Minimum As Double
            Get
                Return _minimum
            End Get
            Set(value As Double)
                _minimum = value
                Changed()
            End Set
        End Property

        Public Property Maximum As Double
            Get
                Return _maximum
            End Get
            Set(value As Double)
                _maximum = value
                Changed()
            End Set
        End Property

        Public Property Interval As Double
            Get
                Return _interval
            End Get
            Set(value As Double)
                _interval = value
                Changed()
            End Set
        End Property

        Private Sub Changed()
            If Area IsNot Nothing Then Area.Changed()
        End Sub

        ' Range and step actually drawn: the set values, or ones taken from the data.
        Friend Lo, Hi, [Step] As Double

        Friend Sub Resolve(values As IEnumerable(Of Double))
            ' Unset bounds take the exact data minimum and maximum here (0 and 1 when there is no
            ' data), whereas the real chart rounds an automatic range outward to whole intervals;
            ' an unset interval, or one giving more than 100 steps, becomes a fifth of the range.
            Lo = If(Double.IsNaN(Minimum), If(values.Any(), values.Min(), 0), Minimum)
            Hi = If(Double.IsNaN(Maximum), If(values.Any(), values.Max(), 1), Maximum)
            If Hi <= Lo Then Hi = Lo + 1
            [Step] = Interval
            If Double.IsNaN([Step]) OrElse [Step] <= 0 OrElse (Hi - Lo) / [Step] > 100 Then [Step] = (Hi - Lo) / 5
        End Sub

        ' The label values from Lo to Hi, with rounding noise near zero removed.
        Friend Iterator Function Ticks() As IEnumerable(Of Double)
            Dim k As Integer = 0
            Do While Lo + k * [Step] <= Hi + [Step] * 0.000001
                Dim v As Double = Lo + k * [Step]
                If Math.Abs(v) < [Step] * 0.000001 Then v = 0
                Yield v
                k += 1
            Loop
        End Function

        Friend Function Label(v As Double) As String
            Return v.ToString(LabelStyle.Format)
        End Function
    End Class

    Public MustInherit Class ChartNamedElement
        Public Property Name As String = ""
        Friend Chart As Chart

        Friend Sub Changed()
            If Chart IsNot Nothing Then Chart.Invalidate()
        End Sub
    End Class

    Public Class ChartArea
        Inherits ChartNamedElement
        Public Property Position As ElementPosition = New ElementPosition
        Public Property InnerPlotPosition As ElementPosition = New ElementPosition
        Public Property AxisX As Axis = New Axis
        Public Property AxisY As Axis = New Axis
        Public Property AxisX2 As Axis = New Axis
        Public Property AxisY2 As Axis = New Axis
        Public Property BackColor As Color = Color.Empty
        Public Property AlignmentStyle As AreaAlignmentStyles
        Public Property IsSameFontSizeForAllAxes As Boolean

        Public Sub New()
            For Each a As Axis In {AxisX, AxisY, AxisX2, AxisY2}
                a.Area = Me
            Next
        End Sub

        Public Sub New(name As String)
            Me.New()
            Me.Name = name
        End Sub
    End Class

    Public Class Legend
        Inherits ChartNamedElement
        Public Property Alignment As StringAlignment
        Public Property Docking As Docking
        Public Property Font As Font = New Font("Microsoft Sans Serif", 8)
        Public Property IsTextAutoFit As Boolean = True
        Public Property ItemColumnSpacing As Integer = 50
        Public Property TitleAlignment As StringAlignment
        Public Property Enabled As Boolean = True
        Public Property AutoFitMinFontSize As Integer = 7
    End Class

    Public Class DataPoint
        Public Property XValue As Double
        Public Property YValues As Double() = {0}

        Public Sub New()
        End Sub

        Public Sub New(xValue As Double, yValue As Double)
            Me.XValue = xValue
            YValues = {yValue}
        End Sub
    End Class

    Public Class DataPointCollection
        Inherits Collection(Of DataPoint)
        Private ReadOnly owner As Series

        Friend Sub New(owner As Series)
            Me.owner = owner
        End Sub

        Public Function AddXY(xValue As Double, yValue As Double) As Integer
            Add(New DataPoint(xValue, yValue))
            Return Count - 1
        End Function

        Protected Overrides Sub InsertItem(index As Integer, item As DataPoint)
            MyBase.InsertItem(index, item)
            owner.Changed()
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            owner.Changed()
        End Sub
    End Class

    Public Class Series
        Inherits ChartNamedElement
        Private _color As Color = Color.Empty
        Private _isVisibleInLegend As Boolean = True
        Public Property ChartType As SeriesChartType
        Public Property ChartArea As String = ""
        Public Property Legend As String = ""
        Public Property BorderWidth As Integer = 1
        Public Property YAxisType As AxisType
        Public Property LegendText As String = ""
        Public ReadOnly Property Points As DataPointCollection

        Public Sub New()
            Points = New DataPointCollection(Me)
        End Sub

        Public Sub New(name As String)
            Me.New()
            Me.Name = name
        End Sub

        Public Property Color As Color
            Get
                Return _color
            End Get
            Set(value As Color)
                _color = value
                Changed()
            End Set
        End Property

        Public Property IsVisibleInLegend As Boolean
            Get
                Return _isVisibleInLegend
            End Get
            Set(value As Boolean)
                _isVisibleInLegend = value
                Changed()
            End Set
        End Property

        Friend ReadOnly Property DrawColor As Color
            Get
                Return If(_color.IsEmpty, Color.Gray, _color)
            End Get
        End Property
    End Class

    Public Class ChartNamedElementCollection(Of T As ChartNamedElement)
        Inherits Collection(Of T)
        Private ReadOnly owner As Chart

        Friend Sub New(owner As Chart)
            Me.owner = owner
        End Sub

        Default Public Overloads ReadOnly Property Item(name As String) As T
            Get
                ' A name with no match throws InvalidOperationException from First here, where the
                ' real collection throws ArgumentException.
                Return Me.First(Function(e) e.Name = name)
            End Get
        End Property

        ''' <summary>
        ''' No check for a duplicate name: the real collection throws ArgumentException when an
        ''' element of the same name is already present, while this stub accepts it.
        ''' </summary>
        Protected Overrides Sub InsertItem(index As Integer, item As T)
            item.Chart = owner
            MyBase.InsertItem(index, item)
            owner.Invalidate()
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            MyBase.RemoveItem(index)
            owner.Invalidate()
        End Sub
    End Class

    Public Class SeriesCollection
        Inherits ChartNamedElementCollection(Of Series)

        Friend Sub New(owner As Chart)
            MyBase.New(owner)
        End Sub

        Public Overloads Function Add(name As String) As Series
            Dim s As New Series(name)
            Add(s)
            Return s
        End Function
    End Class

    Public Class Chart
        Inherits Control
        Implements ISupportInitialize

        Public ReadOnly Property ChartAreas As ChartNamedElementCollection(Of ChartArea)
        Public ReadOnly Property Series As SeriesCollection
        Public ReadOnly Property Legends As ChartNamedElementCollection(Of Legend)
        Public Property BorderlineColor As Color = Color.Black
        Public Property BorderlineDashStyle As ChartDashStyle
        Public Property BorderlineWidth As Integer = 1

        Public Sub New()
            ChartAreas = New ChartNamedElementCollection(Of ChartArea)(Me)
            Series = New SeriesCollection(Me)
            Legends = New ChartNamedElementCollection(Of Legend)(Me)
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
            BackColor = Color.White
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            Dim g As Graphics = e.Graphics
            g.Clear(BackColor)
            Dim whole As New RectangleF(0, 0, ClientSize.Width, ClientSize.Height)
            Dim free As RectangleF = whole
            ' Only the first enabled legend is drawn, and always along the bottom; the real chart
            ' draws every enabled legend where it is docked.
            Dim legend As Legend = Legends.FirstOrDefault(Function(l) l.Enabled)
            Dim items As List(Of Series) = Series.Where(Function(s) s.IsVisibleInLegend).ToList()
            If legend IsNot Nothing AndAlso items.Count > 0 Then
                free.Height -= legend.Font.Height + 8
                DrawLegend(g, legend, items, New RectangleF(0, free.Bottom, whole.Width, whole.Height - free.Height))
            End If
            For Each area As ChartArea In ChartAreas
                DrawArea(g, area, If(area.Position.Auto, free, area.Position.ToRect(whole)))
            Next
            If BorderlineDashStyle = ChartDashStyle.Solid AndAlso BorderlineWidth > 0 Then
                Using p As New Pen(BorderlineColor, BorderlineWidth)
                    g.DrawRectangle(p, 0, 0, ClientSize.Width - 1, ClientSize.Height - 1)
                End Using
            End If
            MyBase.OnPaint(e)
        End Sub

        Private Sub DrawLegend(g As Graphics, legend As Legend, items As List(Of Series), r As RectangleF)
            Dim x As Single = r.X + 10
            If legend.Alignment = StringAlignment.Far Then
                x = r.Right - 10 - items.Sum(Function(s) 24 + g.MeasureString(If(s.LegendText <> "", s.LegendText, s.Name), legend.Font).Width + legend.ItemColumnSpacing / 5)
            End If
            For Each s As Series In items
                Dim text As String = If(s.LegendText <> "", s.LegendText, s.Name)
                Using p As New Pen(s.DrawColor, Math.Max(2, s.BorderWidth))
                    g.DrawLine(p, x, r.Y + r.Height / 2, x + 20, r.Y + r.Height / 2)
                End Using
                g.DrawString(text, legend.Font, Brushes.Black, x + 24, r.Y + 4)
                x += 24 + g.MeasureString(text, legend.Font).Width + legend.ItemColumnSpacing / 5
            Next
        End Sub

        Private Sub DrawArea(g As Graphics, area As ChartArea, r As RectangleF)
            Dim inArea As List(Of Series) = Series.Where(Function(s) s.ChartArea = area.Name OrElse (s.ChartArea = "" AndAlso area Is ChartAreas(0))).ToList()
            ' An area that holds no series is left empty (it only serves to overlay another).
            If inArea.Count = 0 Then Exit Sub
            Dim onY2 As Boolean = area.AxisY2.Enabled = AxisEnabled.True OrElse inArea.Any(Function(s) s.YAxisType = AxisType.Secondary)
            Dim plot As RectangleF
            If area.InnerPlotPosition.Auto Then
                plot = New RectangleF(r.X + 70, r.Y + 10, r.Width - If(onY2, 140, 85), r.Height - 50)
            Else
                plot = area.InnerPlotPosition.ToRect(r)
            End If
            If plot.Width <= 0 OrElse plot.Height <= 0 Then Exit Sub
            If Not area.BackColor.IsEmpty AndAlso area.BackColor.A > 0 Then
                Using b As New SolidBrush(area.BackColor)
                    g.FillRectangle(b, r)
                End Using
            End If

            area.AxisX.Resolve(inArea.SelectMany(Function(s) s.Points.Select(Function(p) p.XValue)))
            area.AxisY.Resolve(inArea.Where(Function(s) s.YAxisType = AxisType.Primary).SelectMany(Function(s) s.Points.Select(Function(p) p.YValues(0))))
            area.AxisY2.Resolve(inArea.Where(Function(s) s.YAxisType = AxisType.Secondary).SelectMany(Function(s) s.Points.Select(Function(p) p.YValues(0))))
            Dim px As Func(Of Double, Single) = Function(v) CSng(plot.Left + (v - area.AxisX.Lo) / (area.AxisX.Hi - area.AxisX.Lo) * plot.Width)
            Dim py As Func(Of Axis, Double, Single) = Function(a, v) CSng(plot.Bottom - (v - a.Lo) / (a.Hi - a.Lo) * plot.Height)

            ' Grid
            DrawGrid(g, area.AxisX, Function(v) New PointF(px(v), plot.Top), Function(v) New PointF(px(v), plot.Bottom))
            ' Grid lines come only from the X and primary Y axes; the secondary Y axis's MajorGrid
            ' is never drawn here, unlike the real chart.
            DrawGrid(g, area.AxisY, Function(v) New PointF(plot.Left, py(area.AxisY, v)), Function(v) New PointF(plot.Right, py(area.AxisY, v)))

            ' Axis lines, labels and titles
            Dim sf As New StringFormat
            If area.AxisX.LineWidth > 0 Then g.DrawLine(Pens.Black, plot.Left, plot.Bottom, plot.Right, plot.Bottom)
            If area.AxisY.LineWidth > 0 Then g.DrawLine(Pens.Black, plot.Left, plot.Top, plot.Left, plot.Bottom)
            If onY2 AndAlso area.AxisY2.LineWidth > 0 Then g.DrawLine(Pens.Black, plot.Right, plot.Top, plot.Right, plot.Bottom)
            If LabelsShown(area.AxisX) Then
                sf.Alignment = StringAlignment.Center
                For Each v As Double In area.AxisX.Ticks()
                    DrawText(g, area.AxisX.Label(v), area.AxisX.LabelStyle.Font, area.AxisX.LabelStyle.ForeColor, px(v), plot.Bottom + 2, sf, False)
                Next
            End If
            sf.Alignment = StringAlignment.Center
            DrawText(g, area.AxisX.Title, area.AxisX.TitleFont, area.AxisX.TitleForeColor, plot.Left + plot.Width / 2, plot.Bottom + 18, sf, False)
            DrawYAxis(g, area.AxisY, plot, plot.Left - 3, StringAlignment.Far, py)
            If onY2 Then DrawYAxis(g, area.AxisY2, plot, plot.Right + 3, StringAlignment.Near, py)

            ' Series
            Dim clip As Region = g.Clip
            g.SetClip(plot)
            For Each s As Series In inArea
                If s.Points.Count < 2 OrElse s.DrawColor.A = 0 Then Continue For
                Dim a As Axis = If(s.YAxisType = AxisType.Secondary, area.AxisY2, area.AxisY)
                Dim pts As PointF() = s.Points.Select(Function(p) New PointF(px(p.XValue), Math.Max(-100000.0F, Math.Min(100000.0F, py(a, p.YValues(0)))))).ToArray()
                Using p As New Pen(s.DrawColor, s.BorderWidth)
                    g.DrawLines(p, pts)
                End Using
            Next
            g.Clip = clip
        End Sub

        Private Shared Function LabelsShown(a As Axis) As Boolean
            Return a.LabelStyle.Enabled AndAlso a.LabelStyle.ForeColor.A > 0
        End Function

        Private Shared Sub DrawGrid(g As Graphics, a As Axis, p1 As Func(Of Double, PointF), p2 As Func(Of Double, PointF))
            If Not a.MajorGrid.Enabled OrElse a.MajorGrid.LineColor.A = 0 Then Exit Sub
            Using p As New Pen(a.MajorGrid.LineColor)
                For Each v As Double In a.Ticks()
                    g.DrawLine(p, p1(v), p2(v))
                Next
            End Using
        End Sub

        Private Shared Sub DrawYAxis(g As Graphics, a As Axis, plot As RectangleF, x As Single, align As StringAlignment, py As Func(Of Axis, Double, Single))
            Dim sf As New StringFormat With {.Alignment = align, .LineAlignment = StringAlignment.Center}
            Dim widest As Single = 0
            If LabelsShown(a) Then
                For Each v As Double In a.Ticks()
                    widest = Math.Max(widest, DrawText(g, a.Label(v), a.LabelStyle.Font, a.LabelStyle.ForeColor, x, py(a, v), sf, False))
                Next
            End If
            Dim half As Single = If(String.IsNullOrEmpty(a.Title), 0, g.MeasureString(a.Title, a.TitleFont).Height / 2)
            Dim tx As Single = If(align = StringAlignment.Far, x - widest - 4 - half, x + widest + 4 + half)
            sf.Alignment = StringAlignment.Center
            DrawText(g, a.Title, a.TitleFont, a.TitleForeColor, tx, plot.Top + plot.Height / 2, sf, True)
        End Sub

        ' Draws text anchored at (x, y) by the format's alignment, or centred there and turned a
        ' quarter left when rotated, and returns the width it takes across.
        Private Shared Function DrawText(g As Graphics, text As String, font As Font, color As Color, x As Single, y As Single, sf As StringFormat, rotated As Boolean) As Single
            If String.IsNullOrEmpty(text) OrElse color.A = 0 Then Return 0
            Dim size As SizeF = g.MeasureString(text, font)
            Using b As New SolidBrush(color)
                If rotated Then
                    Dim state = g.Save()
                    g.TranslateTransform(x, y)
                    g.RotateTransform(270)
                    g.DrawString(text, font, b, 0, 0, New StringFormat With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center})
                    g.Restore(state)
                    Return size.Height
                End If
                g.DrawString(text, font, b, x, y, sf)
            End Using
            Return size.Width
        End Function
    End Class

End Namespace
