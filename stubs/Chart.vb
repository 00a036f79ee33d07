' Stand-in for the chart control of System.Windows.Forms.DataVisualization, compiled into the
' program where the framework's assembly is not used (Mono's is not implemented: Chart.BeginInit
' throws). It holds only the members that the main window calls and draws what it is given: the
' chart area's back colour, grid lines at the axis intervals, the Y labels and each enabled series
' as a line. SaveImage writes that picture; libgdiplus has no EMF encoder, so for Emf it writes
' the picture as PNG.
Namespace Global.System.Windows.Forms.DataVisualization.Charting

    Public Enum SeriesChartType
        Line
    End Enum

    Public Enum ChartValueType
        Int32
    End Enum

    Public Enum ChartDashStyle
        NotSet
        Dash
    End Enum

    Public Enum ChartImageFormat
        Jpeg
        Png
        Bmp
        Tiff
        Gif
        Emf
    End Enum

    Public Class Chart
        Inherits Control
        Implements Global.System.ComponentModel.ISupportInitialize

        Private Shared ReadOnly ImageFormats() As Drawing.Imaging.ImageFormat = {Drawing.Imaging.ImageFormat.Jpeg, Drawing.Imaging.ImageFormat.Png, Drawing.Imaging.ImageFormat.Bmp, Drawing.Imaging.ImageFormat.Tiff, Drawing.Imaging.ImageFormat.Gif, Drawing.Imaging.ImageFormat.Png}

        Public ReadOnly Property ChartAreas As New ChartNamedElementCollection(Of ChartArea)(Me)
        Public ReadOnly Property Series As New ChartNamedElementCollection(Of Series)(Me)
        Public Property BackImageTransparentColor As Drawing.Color

        Public Sub New()
            DoubleBuffered = True
        End Sub

        Public Sub BeginInit() Implements Global.System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements Global.System.ComponentModel.ISupportInitialize.EndInit
        End Sub

        Public Sub SaveImage(imageFileName As String, format As ChartImageFormat)
            Using image As New Drawing.Bitmap(Width, Height)
                Using g As Drawing.Graphics = Drawing.Graphics.FromImage(image)
                    Draw(g)
                End Using
                image.Save(imageFileName, ImageFormats(format))
            End Using
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            Draw(e.Graphics)
        End Sub

        Private Sub Draw(g As Drawing.Graphics)
            g.Clear(BackColor)
            For Each area As ChartArea In ChartAreas
                Dim plot As New Drawing.Rectangle(70, 10, Math.Max(1, Width - 80), Math.Max(1, Height - 20))
                Dim areaSeries = Series.Where(Function(s) s.Enabled And s.ChartArea = area.Name).ToList
                Dim values = areaSeries.SelectMany(Function(s) s.Points).Where(Function(p) Not p.IsEmpty).Select(Function(p) p.YValue).DefaultIfEmpty(0).ToList
                Dim xMin As Double = area.AxisX.Minimum, xMax As Double = area.AxisX.Maximum
                Dim yMin As Double = If(Double.IsNaN(area.AxisY.Minimum), values.Min, area.AxisY.Minimum)
                Dim yMax As Double = If(Double.IsNaN(area.AxisY.Maximum), values.Max, area.AxisY.Maximum)
                If Not yMax > yMin Then yMax = yMin + 1
                Dim toX = Function(x As Double) CSng(plot.Left + (x - xMin) / (xMax - xMin) * plot.Width)
                Dim toY = Function(y As Double) CSng(plot.Bottom - (y - yMin) / (yMax - yMin) * plot.Height)

                Using back As New Drawing.SolidBrush(area.BackColor), gridX As New Drawing.Pen(area.AxisX.MajorGrid.LineColor), gridY As New Drawing.Pen(area.AxisY.MajorGrid.LineColor), label As New Drawing.SolidBrush(ForeColor)
                    g.FillRectangle(back, plot)
                    If area.AxisX.Interval > 0 Then
                        For x As Double = xMin + area.AxisX.IntervalOffset To xMax + area.AxisX.Interval / 1000 Step area.AxisX.Interval
                            g.DrawLine(gridX, toX(x), plot.Top, toX(x), plot.Bottom)
                        Next
                    End If
                    If area.AxisY.Interval > 0 Then
                        For y As Double = yMin + area.AxisY.IntervalOffset To yMax + area.AxisY.Interval / 1000 Step area.AxisY.Interval
                            g.DrawLine(gridY, plot.Left, toY(y), plot.Right, toY(y))
                            If area.AxisY.LabelStyle.Enabled Then g.DrawString(y.ToString(area.AxisY.LabelStyle.Format), Font, label, 0, toY(y) - Font.Height / 2.0F)
                        Next
                    End If
                End Using
                Using axisX As New Drawing.Pen(area.AxisX.LineColor), axisY As New Drawing.Pen(area.AxisY.LineColor)
                    g.DrawLine(axisX, plot.Left, plot.Bottom, plot.Right, plot.Bottom)
                    g.DrawLine(axisY, plot.Left, plot.Top, plot.Left, plot.Bottom)
                End Using

                g.SetClip(plot)
                For Each current As Series In areaSeries
                    Using pen As New Drawing.Pen(current.Color, 2)
                        If current.BorderDashStyle = ChartDashStyle.Dash Then pen.DashStyle = Drawing.Drawing2D.DashStyle.Dash
                        Dim emptyIsZero As Boolean = current.CustomProperties.Contains("EmptyPointValue=Zero")
                        Dim last As Drawing.PointF? = Nothing
                        For i As Integer = 0 To current.Points.Count - 1
                            Dim point As DataPoint = current.Points(i)
                            If point.IsEmpty And Not emptyIsZero Then
                                last = Nothing
                                Continue For
                            End If
                            Dim here As New Drawing.PointF(toX(i + 1), toY(If(point.IsEmpty, 0, point.YValue)))
                            If last.HasValue Then g.DrawLine(pen, last.Value, here)
                            last = here
                        Next
                    End Using
                Next
                g.ResetClip()
            Next
        End Sub
    End Class

    Public MustInherit Class ChartNamedElement
        Public Property Name As String = String.Empty
    End Class

    Public Class ChartNamedElementCollection(Of T As ChartNamedElement)
        Inherits Collections.ObjectModel.Collection(Of T)

        Friend ReadOnly Chart As Chart

        Friend Sub New(chart As Chart)
            Me.Chart = chart
        End Sub

        Default Public Overloads ReadOnly Property Item(name As String) As T
            Get
                ' A name that matches no element makes First throw InvalidOperationException here,
                ' whereas the library's collection throws ArgumentException for a name it cannot
                ' find.
                Return Me.First(Function(element) element.Name = name)
            End Get
        End Property

        Protected Overrides Sub InsertItem(index As Integer, item As T)
            MyBase.InsertItem(index, item)
            If TypeOf item Is Series Then DirectCast(CObj(item), Series).Chart = Chart
            Chart.Invalidate()
        End Sub
    End Class

    Public Class ChartArea
        Inherits ChartNamedElement

        Public Property BackColor As Drawing.Color = Drawing.Color.White
        Public ReadOnly Property AxisX As New Axis
        Public ReadOnly Property AxisY As New Axis
    End Class

    Public Class Axis
        Public Property Minimum As Double = Double.NaN
        Public Property Maximum As Double = Double.NaN
        Public Property Interval As Double
        Public Property IntervalOffset As Double
        ''' <summary>
        ''' Stored but never read by Draw, so no margin is left around the points here, whereas the
        ''' library adds a margin at the axis ends while this is true.
        ''' </summary>
        Public Property IsMarginVisible As Boolean = True
        Public Property LineColor As Drawing.Color = Drawing.Color.Black
        Public ReadOnly Property MajorGrid As New Grid
        ''' <summary>
        ''' Stored but never drawn: this stub draws no tick marks at all, whereas the library draws
        ''' major tick marks while they are enabled.
        ''' </summary>
        Public ReadOnly Property MajorTickMark As New TickMark
        Public ReadOnly Property LabelStyle As New LabelStyle
    End Class

    Public Class Grid
        Public Property LineColor As Drawing.Color = Drawing.Color.Black
    End Class

    Public Class TickMark
        Public Property Enabled As Boolean = True
    End Class

    Public Class LabelStyle
        Public Property Enabled As Boolean = True
        Public Property Format As String = String.Empty
    End Class

    Public Class Series
        Inherits ChartNamedElement

        Friend Chart As Chart
        Private _Enabled As Boolean = True

        Public Property ChartArea As String = String.Empty
        Public Property ChartType As SeriesChartType
        Public Property Color As Drawing.Color = Drawing.Color.Blue
        Public Property BorderDashStyle As ChartDashStyle = ChartDashStyle.NotSet
        Public Property CustomProperties As String = String.Empty
        Public Property XValueType As ChartValueType
        Public ReadOnly Property Points As New DataPointCollection(Me)

        Public Property Enabled As Boolean
            Get
                Return _Enabled
            End Get
            Set(value As Boolean)
                _Enabled = value
                Changed()
            End Set
        End Property

        Friend Sub Changed()
            If Chart IsNot Nothing Then Chart.Invalidate()
        End Sub
    End Class

    Public Class DataPoint
        Public Property IsEmpty As Boolean
        Friend YValue As Double
    End Class

    Public Class DataPointCollection
        Inherits Collections.ObjectModel.Collection(Of DataPoint)

        Private ReadOnly Series As Series

        Friend Sub New(series As Series)
            Me.Series = series
        End Sub

        Public Sub AddY(yValue As Double)
            Add(New DataPoint With {.YValue = yValue})
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As DataPoint)
            MyBase.InsertItem(index, item)
            Series.Changed()
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            MyBase.RemoveItem(index)
            Series.Changed()
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            Series.Changed()
        End Sub
    End Class

End Namespace
