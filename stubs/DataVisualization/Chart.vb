' STAND-IN for the chart control of System.Windows.Forms.DataVisualization, whose Mono build throws
' NotImplementedException. A plain renderer with only the types and members that src/ calls: it paints
' each chart area, its minor grid lines, the line series, the strip line texts and the legend, and
' raises GetToolTipText for the data point under the mouse. Everything else is a plain property.
Namespace System.Windows.Forms.DataVisualization.Charting

    Public Enum ChartDashStyle
        Dot
        Solid
    End Enum

    Public Enum TickMarkStyle
        None
    End Enum

    Public Enum AxisType
        Primary
        Secondary
    End Enum

    Public Enum DateTimeIntervalType
        Number
        Seconds
    End Enum

    Public Enum SeriesChartType
        Line
    End Enum

    Public Enum Docking
        Top
    End Enum

    Public Enum ChartElementType
        [Nothing]
        DataPoint
    End Enum

    Public Class Chart
        Inherits Control
        Implements System.ComponentModel.ISupportInitialize

        Private Const HIT_RADIUS As Single = 4

        Public ReadOnly Property ChartAreas As New Collection(Of ChartArea)
        Public ReadOnly Property Series As SeriesCollection
        Public ReadOnly Property Legends As New LegendCollection
        Public Property IsSoftShadows As Boolean

        Public Event GetToolTipText As EventHandler(Of ToolTipEventArgs)

        Public Sub New()
            Series = New SeriesCollection(Me)
            DoubleBuffered = True
        End Sub

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

        ''' <summary>
        ''' This ignores Auto and uses X, Y, Width and Height whenever both sizes are nonzero. In
        ''' the library, setting any of these four properties sets Auto to False, and Auto being
        ''' True lays the element out automatically.
        ''' </summary>
        Private Shared Function Place(pos As ElementPosition, outer As RectangleF) As RectangleF
            If pos.Width = 0 OrElse pos.Height = 0 Then Return outer
            Return New RectangleF(outer.X + pos.X * outer.Width / 100, outer.Y + pos.Y * outer.Height / 100,
                                  pos.Width * outer.Width / 100, pos.Height * outer.Height / 100)
        End Function

        Private Function PlotOf(area As ChartArea) As RectangleF
            Return Place(area.InnerPlotPosition, Place(area.Position, ClientRectangle))
        End Function

        Private Shared Function ToX(axis As Axis, plot As RectangleF, v As Double) As Single
            Return CSng(plot.Left + (v - axis.Minimum) / (axis.Maximum - axis.Minimum) * plot.Width)
        End Function

        Private Shared Function ToY(axis As Axis, plot As RectangleF, v As Double) As Single
            Return CSng(plot.Bottom - (v - axis.Minimum) / (axis.Maximum - axis.Minimum) * plot.Height)
        End Function

        Private Shared Function YAxisOf(area As ChartArea, s As Series) As Axis
            Return If(s.YAxisType = AxisType.Secondary, area.AxisY2, area.AxisY)
        End Function

        Private Shared Function PointAt(area As ChartArea, s As Series, plot As RectangleF, p As DataPoint) As PointF
            Return New PointF(ToX(area.AxisX, plot, p.XValue), ToY(YAxisOf(area, s), plot, p.YValues(0)))
        End Function

        ''' <summary>
        ''' This draws only back colours, minor grids, line series, strip line texts and series
        ''' names. Unlike the library, it draws no axis labels, tick marks, major grid lines,
        ''' borders or strip bands.
        ''' </summary>
        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim g As Graphics = e.Graphics
            For Each area As ChartArea In ChartAreas
                Dim plot As RectangleF = PlotOf(area)
                Using b As New SolidBrush(area.BackColor)
                    g.FillRectangle(b, Place(area.Position, ClientRectangle))
                End Using
                DrawGrid(g, area.AxisX, plot, True)
                DrawGrid(g, area.AxisY, plot, False)
                DrawGrid(g, area.AxisY2, plot, False)
                g.SetClip(plot)
                For Each s As Series In Series
                    If Not s.Enabled Then Continue For
                    Using pen As New Pen(s.Color, s.BorderWidth)
                        Dim last As PointF? = Nothing
                        For Each p As DataPoint In s.Points
                            If Double.IsNaN(p.YValues(0)) Then
                                last = Nothing
                                Continue For
                            End If
                            Dim pt As PointF = PointAt(area, s, plot, p)
                            If last.HasValue Then g.DrawLine(pen, last.Value, pt)
                            last = pt
                        Next
                    End Using
                Next
                g.ResetClip()
                For Each axis As Axis In {area.AxisY, area.AxisY2}
                    For Each strip As StripLine In axis.StripLines
                        Dim f As Font = If(strip.Font, Font)
                        Dim y As Single = ToY(axis, plot, strip.IntervalOffset)
                        Using sf As New StringFormat With {.Alignment = strip.TextAlignment, .LineAlignment = StringAlignment.Far}
                            g.DrawString(strip.Text, f, Brushes.Black, New RectangleF(plot.Left, y - f.Height, plot.Width, f.Height), sf)
                        End Using
                    Next
                Next
            Next
            If Legends.Count = 0 Then Return
            Dim right As Single = ClientSize.Width
            For i As Integer = Series.Count - 1 To 0 Step -1
                If Not Series(i).Enabled Then Continue For
                right -= g.MeasureString(Series(i).Name, Font).Width + Font.Height / 2
                Using b As New SolidBrush(Series(i).Color)
                    g.DrawString(Series(i).Name, Font, b, right, 0)
                End Using
            Next
        End Sub

        Private Shared Sub DrawGrid(g As Graphics, axis As Axis, plot As RectangleF, vertical As Boolean)
            Dim grid As Grid = axis.MinorGrid
            If Not grid.Enabled OrElse grid.Interval <= 0 Then Return
            Using pen As New Pen(grid.LineColor)
                If grid.LineDashStyle = ChartDashStyle.Dot Then pen.DashStyle = Drawing2D.DashStyle.Dot
                Dim v As Double = axis.Minimum + grid.IntervalOffset
                Do While v <= axis.Maximum
                    If vertical Then
                        Dim x As Single = ToX(axis, plot, v)
                        g.DrawLine(pen, x, plot.Top, x, plot.Bottom)
                    Else
                        Dim y As Single = ToY(axis, plot, v)
                        g.DrawLine(pen, plot.Left, y, plot.Right, y)
                    End If
                    v += grid.Interval
                Loop
            End Using
        End Sub

        ''' <summary>
        ''' Unlike the library, which raises GetToolTipText for whatever element is under the mouse
        ''' (ChartElementType Nothing over empty space), this raises it only when a point of an
        ''' enabled series lies within 4 pixels, and only for the first such series.
        ''' </summary>
        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            For Each area As ChartArea In ChartAreas
                Dim plot As RectangleF = PlotOf(area)
                For Each s As Series In Series
                    If Not s.Enabled Then Continue For
                    Dim best As Integer = -1
                    Dim bestDist As Single = HIT_RADIUS
                    For i As Integer = 0 To s.Points.Count - 1
                        Dim pt As PointF = PointAt(area, s, plot, s.Points(i))
                        Dim d As Single = CSng(Math.Sqrt((pt.X - e.X) ^ 2 + (pt.Y - e.Y) ^ 2))
                        If d <= bestDist Then
                            best = i
                            bestDist = d
                        End If
                    Next
                    If best >= 0 Then
                        RaiseEvent GetToolTipText(Me, New ToolTipEventArgs(New HitTestResult With {
                            .ChartElementType = ChartElementType.DataPoint, .Series = s, .PointIndex = best}))
                        Return
                    End If
                Next
            Next
        End Sub
    End Class

    Public Class SeriesCollection
        Inherits Collection(Of Series)

        Private ReadOnly owner As Chart

        Friend Sub New(chart As Chart)
            owner = chart
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As Series)
            item.Points.Owner = owner
            MyBase.InsertItem(index, item)
        End Sub
    End Class

    Public Class LegendCollection
        Inherits Collection(Of Legend)

        Default Public Overloads ReadOnly Property Item(name As String) As Legend
            Get
                Return Me.First(Function(l) l.Name = name)
            End Get
        End Property
    End Class

    Public Class ChartArea
        Public Property Name As String
        Public Property BackColor As Color = Color.White
        Public Property BorderDashStyle As ChartDashStyle
        Public ReadOnly Property AxisX As New Axis
        Public ReadOnly Property AxisX2 As New Axis
        Public ReadOnly Property AxisY As New Axis
        Public ReadOnly Property AxisY2 As New Axis
        Public ReadOnly Property CursorY As New Cursor
        Public ReadOnly Property Position As New ElementPosition
        Public ReadOnly Property InnerPlotPosition As New ElementPosition
    End Class

    ''' <summary>Percent of the enclosing rectangle; with no size set it fills it.</summary>
    Public Class ElementPosition
        Public Property Auto As Boolean = True
        Public Property X As Single
        Public Property Y As Single
        Public Property Width As Single
        Public Property Height As Single
    End Class

    Public Class Axis
        ''' <summary>
        ''' These are fixed defaults of 0 and 100. In the library, Minimum and Maximum default to
        ''' NaN, meaning the range is worked out from the data.
        ''' </summary>
        Public Property Minimum As Double = 0
        Public Property Maximum As Double = 100
        Public Property Interval As Double
        Public Property IsLabelAutoFit As Boolean = True
        Public Property TitleForeColor As Color
        Public ReadOnly Property LabelStyle As New LabelStyle
        Public ReadOnly Property MajorGrid As New Grid
        Public ReadOnly Property MinorGrid As New Grid
        Public ReadOnly Property MajorTickMark As New TickMark
        Public ReadOnly Property MinorTickMark As New TickMark
        Public ReadOnly Property ScrollBar As New AxisScrollBar
        Public ReadOnly Property StripLines As New Collection(Of StripLine)
    End Class

    Public Class Grid
        ''' <summary>
        ''' Both grids start disabled here, and the major grid is never drawn. In the library, the
        ''' major grid is shown by default.
        ''' </summary>
        Public Property Enabled As Boolean
        Public Property Interval As Double
        Public Property IntervalOffset As Double
        Public Property LineColor As Color = Color.Black
        Public Property LineDashStyle As ChartDashStyle = ChartDashStyle.Solid
    End Class

    Public Class TickMark
        Public Property Enabled As Boolean = True
        Public Property Size As Single
        Public Property TickMarkStyle As TickMarkStyle
    End Class

    Public Class LabelStyle
        Public Property Enabled As Boolean = True
        Public Property Interval As Double
        Public Property Font As Font
    End Class

    Public Class AxisScrollBar
        Public Property Enabled As Boolean
        Public Property IsPositionedInside As Boolean
    End Class

    Public Class Cursor
        Public Property AxisType As AxisType
    End Class

    Public Class StripLine
        Public Property Text As String = ""
        Public Property Font As Font
        Public Property TextAlignment As StringAlignment = StringAlignment.Far
        Public Property IntervalOffset As Double
        Public Property StripWidth As Double
        Public Property StripWidthType As DateTimeIntervalType
    End Class

    Public Class Series
        Public Property Name As String
        Public Property Legend As String
        Public Property Color As Color
        Public Property BorderWidth As Integer = 1
        Public Property Enabled As Boolean = True
        Public Property ChartType As SeriesChartType
        Public Property YAxisType As AxisType
        Public ReadOnly Property Points As New DataPointCollection

        Public Sub New()
        End Sub

        Public Sub New(name As String)
            Me.Name = name
        End Sub
    End Class

    Public Class DataPointCollection
        Inherits Collection(Of DataPoint)

        Friend Owner As Chart
        Private suspended As Integer

        Public Function AddXY(xValue As Double, yValue As Double) As Integer
            Add(New DataPoint With {.XValue = xValue, .YValues = {yValue}})
            Return Count - 1
        End Function

        Public Sub SuspendUpdates()
            suspended += 1
        End Sub

        ''' <summary>
        ''' Adding points never repaints in this stub; only ResumeUpdates bringing the count back to
        ''' zero invalidates the chart. In the library, any change to the points makes the chart
        ''' redraw.
        ''' </summary>
        Public Sub ResumeUpdates()
            suspended -= 1
            If suspended = 0 AndAlso Owner IsNot Nothing Then Owner.Invalidate()
        End Sub
    End Class

    Public Class DataPoint
        Public Property XValue As Double
        Public Property YValues As Double()
    End Class

    Public Class Legend
        Public Property Name As String
        Public Property DockedToChartArea As String
        Public Property IsDockedInsideChartArea As Boolean
        Public Property Alignment As StringAlignment
        Public Property Docking As Docking
        Public Property BackColor As Color
    End Class

    Public Class HitTestResult
        Public Property ChartElementType As ChartElementType
        Public Property Series As Series
        Public Property PointIndex As Integer
    End Class

    Public Class ToolTipEventArgs
        Inherits EventArgs

        ''' <summary>
        ''' This class lacks the library's Text, X and Y properties, so a handler cannot hand
        ''' tooltip text back through these arguments.
        ''' </summary>
        Public ReadOnly Property HitTestResult As HitTestResult

        Public Sub New(result As HitTestResult)
            HitTestResult = result
        End Sub
    End Class

End Namespace
