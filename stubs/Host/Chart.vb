' Host stand-in for the WinForms Chart control (System.Windows.Forms.DataVisualization.Charting).
' Mono's System.Windows.Forms.DataVisualization throws NotImplementedException from Chart.BeginInit and
' ChartAreas.Add, so DRC_Form, MGTReconfiguration and UGTReconfiguration could not even be constructed.
' This plain control gives only the members those forms and ComPorts use, and draws every series as a
' line, scaled to the axis Minimum/Maximum when they are set, else to the range of the data.
' The project must not reference the framework's System.Windows.Forms.DataVisualization assembly.
Namespace Global.System.Windows.Forms.DataVisualization.Charting

    ''' <summary>
    ''' Only Line exists here, and every series is drawn as a line whatever this is set to. The
    ''' library's enum has many chart types, such as Point, Column and Bar.
    ''' </summary>
    Public Enum SeriesChartType
        Line
    End Enum

    Public Enum ChartValueType
        [Double]
        Int32
    End Enum

    ' Base of the chart's parts: a name to look it up by and the chart to repaint when it changes.
    Public MustInherit Class ChartElement
        Private elementName As String = ""
        Friend Owner As Chart

        Public Property Name() As String
            Get
                Return elementName
            End Get
            Set(ByVal value As String)
                elementName = value
                Changed()
            End Set
        End Property

        Friend Sub Changed()
            If Owner IsNot Nothing Then Owner.Repaint()
        End Sub
    End Class

    Public Class ChartElementCollection(Of T As ChartElement)
        Inherits Global.System.Collections.ObjectModel.Collection(Of T)

        Private ReadOnly chart As Chart

        Friend Sub New(ByVal owner As Chart)
            chart = owner
        End Sub

        Default Public Overloads ReadOnly Property Item(ByVal name As String) As T
            Get
                For Each element As T In Me
                    If element.Name = name Then Return element
                Next
                Throw New ArgumentException("No chart element named '" & name & "'.", "name")
            End Get
        End Property

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As T)
            MyBase.InsertItem(index, item)
            item.Owner = chart
            chart.Repaint()
        End Sub

        Protected Overrides Sub SetItem(ByVal index As Integer, ByVal item As T)
            MyBase.SetItem(index, item)
            item.Owner = chart
            chart.Repaint()
        End Sub

        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            MyBase.RemoveItem(index)
            chart.Repaint()
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            chart.Repaint()
        End Sub
    End Class

    Public Class LabelStyle
        Public Property Interval() As Double
    End Class

    Public Class Axis
        ' NaN means "not set": the data range is used instead.
        Public Property Minimum() As Double = Double.NaN
        Public Property Maximum() As Double = Double.NaN
        Public Property Interval() As Double
        Public ReadOnly Property LabelStyle() As New LabelStyle
    End Class

    Public Class ChartArea
        Inherits ChartElement
        Public ReadOnly Property AxisX() As New Axis
        Public ReadOnly Property AxisY() As New Axis
    End Class

    ''' <summary>
    ''' Legend has no members, and OnPaint never draws a legend, so Series.Legend and
    ''' IsVisibleInLegend have no effect. The library's chart draws a legend box for each Legend.
    ''' </summary>
    Public Class Legend
        Inherits ChartElement
    End Class

    Public Class Title
        Inherits ChartElement

        Private titleText As String = ""

        Public Property Text() As String
            Get
                Return titleText
            End Get
            Set(ByVal value As String)
                titleText = value
                Changed()
            End Set
        End Property
    End Class

    Public Class DataPoint
        Friend ReadOnly X As Double
        Friend ReadOnly Y As Double

        Public Sub New(ByVal xValue As Double, ByVal yValue As Double)
            X = xValue
            Y = yValue
        End Sub
    End Class

    Public Class DataPointCollection
        Inherits Global.System.Collections.ObjectModel.Collection(Of DataPoint)

        Private ReadOnly series As Series

        Friend Sub New(ByVal owner As Series)
            series = owner
        End Sub

        ''' <summary>
        ''' AddXY returns nothing here, while the library's AddXY returns the index of the added
        ''' point.
        ''' </summary>
        Public Sub AddXY(ByVal xValue As Double, ByVal yValue As Double)
            Add(New DataPoint(xValue, yValue))
        End Sub

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As DataPoint)
            MyBase.InsertItem(index, item)
            series.Changed()
        End Sub

        Protected Overrides Sub SetItem(ByVal index As Integer, ByVal item As DataPoint)
            MyBase.SetItem(index, item)
            series.Changed()
        End Sub

        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            MyBase.RemoveItem(index)
            series.Changed()
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            series.Changed()
        End Sub
    End Class

    Public Class Series
        Inherits ChartElement

        Private lineColor As Color = Color.Empty

        Public Sub New()
            Points = New DataPointCollection(Me)
        End Sub

        Public ReadOnly Property Points() As DataPointCollection
        ''' <summary>
        ''' ChartArea, Legend, MarkerColor, XValueType and YValueType are only stored and never
        ''' used. Every series is scaled to the axes of ChartAreas(0), whereas the library plots
        ''' each series in the area its ChartArea name gives.
        ''' </summary>
        Public Property ChartArea() As String = ""
        Public Property ChartType() As SeriesChartType = SeriesChartType.Line
        Public Property IsVisibleInLegend() As Boolean = True
        Public Property Legend() As String = ""
        Public Property MarkerColor() As Color = Color.Empty
        Public Property XValueType() As ChartValueType
        Public Property YValueType() As ChartValueType

        Public Property Color() As Color
            Get
                Return lineColor
            End Get
            Set(ByVal value As Color)
                lineColor = value
                Changed()
            End Set
        End Property
    End Class

    Public Class Chart
        Inherits Control
        Implements Global.System.ComponentModel.ISupportInitialize

        ' Line colours of series whose Color is not set.
        Private Shared ReadOnly DefaultColors() As Color = {Color.RoyalBlue, Color.DarkOrange, Color.SeaGreen, Color.Purple}

        Private initializing As Boolean

        Public Sub New()
            ChartAreas = New ChartElementCollection(Of ChartArea)(Me)
            Legends = New ChartElementCollection(Of Legend)(Me)
            Series = New ChartElementCollection(Of Series)(Me)
            Titles = New ChartElementCollection(Of Title)(Me)
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or
                     ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
            BackColor = Color.White
        End Sub

        Public ReadOnly Property ChartAreas() As ChartElementCollection(Of ChartArea)
        Public ReadOnly Property Legends() As ChartElementCollection(Of Legend)
        Public ReadOnly Property Series() As ChartElementCollection(Of Series)
        Public ReadOnly Property Titles() As ChartElementCollection(Of Title)

        Public Sub BeginInit() Implements Global.System.ComponentModel.ISupportInitialize.BeginInit
            initializing = True
        End Sub

        Public Sub EndInit() Implements Global.System.ComponentModel.ISupportInitialize.EndInit
            initializing = False
            Repaint()
        End Sub

        ' Invalidate, also when a point arrives on another thread.
        Friend Sub Repaint()
            If initializing OrElse Not IsHandleCreated Then Return
            If InvokeRequired Then
                BeginInvoke(New MethodInvoker(AddressOf Repaint))
            Else
                Invalidate()
            End If
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim g As Graphics = e.Graphics
            Dim textBrush As New SolidBrush(ForeColor)
            Dim top As Single = 4
            For Each t As Title In Titles
                If t.Text <> "" Then
                    Dim sz As SizeF = g.MeasureString(t.Text, Font)
                    g.DrawString(t.Text, Font, textBrush, (Width - sz.Width) / 2, top)
                    top += sz.Height + 2
                End If
            Next

            Dim lineHeight As Single = Font.GetHeight(g)
            Dim plot As New RectangleF(60, top + lineHeight / 2, Width - 80, Height - top - lineHeight / 2 - lineHeight - 12)
            If plot.Width < 10 OrElse plot.Height < 10 Then
                textBrush.Dispose()
                Return
            End If

            Dim xAxis As Axis = Nothing
            Dim yAxis As Axis = Nothing
            If ChartAreas.Count > 0 Then
                xAxis = ChartAreas(0).AxisX
                yAxis = ChartAreas(0).AxisY
            End If
            Dim xMin, xMax, yMin, yMax As Double
            AxisRange(xAxis, True, xMin, xMax)
            AxisRange(yAxis, False, yMin, yMax)

            ' Grid lines at the axis Interval, labels at the LabelStyle.Interval (else only at the ends).
            Using gridPen As New Pen(Color.LightGray), labelFormat As New StringFormat
                ' When Interval is 0, grid lines and labels fall only at the two ends of the
                ' range. The library's chart instead picks an automatic interval, and it also
                ' rounds an unset Minimum/Maximum rather than using the exact data range as
                ' AxisRange does.
                For Each v As Double In Ticks(xMin, xMax, If(xAxis Is Nothing, 0, xAxis.Interval))
                    Dim px As Single = ScaleX(v, xMin, xMax, plot)
                    g.DrawLine(gridPen, px, plot.Top, px, plot.Bottom)
                Next
                For Each v As Double In Ticks(yMin, yMax, If(yAxis Is Nothing, 0, yAxis.Interval))
                    Dim py As Single = ScaleY(v, yMin, yMax, plot)
                    g.DrawLine(gridPen, plot.Left, py, plot.Right, py)
                Next
                labelFormat.Alignment = StringAlignment.Center
                For Each v As Double In Ticks(xMin, xMax, If(xAxis Is Nothing, 0, xAxis.LabelStyle.Interval))
                    g.DrawString(v.ToString("G6"), Font, textBrush, ScaleX(v, xMin, xMax, plot), plot.Bottom + 3, labelFormat)
                Next
                labelFormat.Alignment = StringAlignment.Far
                labelFormat.LineAlignment = StringAlignment.Center
                For Each v As Double In Ticks(yMin, yMax, If(yAxis Is Nothing, 0, yAxis.LabelStyle.Interval))
                    g.DrawString(v.ToString("G6"), Font, textBrush, plot.Left - 3, ScaleY(v, yMin, yMax, plot), labelFormat)
                Next
            End Using
            g.DrawRectangle(Pens.Black, plot.X, plot.Y, plot.Width, plot.Height)
            textBrush.Dispose()

            Dim oldClip As Region = g.Clip
            g.SetClip(plot)
            For i As Integer = 0 To Series.Count - 1
                Dim s As Series = Series(i)
                If s.Points.Count < 2 Then Continue For
                Dim pts(s.Points.Count - 1) As PointF
                For j As Integer = 0 To s.Points.Count - 1
                    pts(j) = New PointF(ScaleX(s.Points(j).X, xMin, xMax, plot), ScaleY(s.Points(j).Y, yMin, yMax, plot))
                Next
                Dim c As Color = If(s.Color.IsEmpty, DefaultColors(i Mod DefaultColors.Length), s.Color)
                Using linePen As New Pen(c, 2)
                    g.DrawLines(linePen, pts)
                End Using
            Next
            g.Clip = oldClip
        End Sub

        ' The axis Minimum/Maximum where set, else the range of all points.
        Private Sub AxisRange(ByVal ax As Axis, ByVal isX As Boolean, ByRef min As Double, ByRef max As Double)
            min = Double.PositiveInfinity
            max = Double.NegativeInfinity
            For Each s As Series In Series
                For Each p As DataPoint In s.Points
                    Dim v As Double = If(isX, p.X, p.Y)
                    If Not Double.IsNaN(v) AndAlso Not Double.IsInfinity(v) Then
                        min = Math.Min(min, v)
                        max = Math.Max(max, v)
                    End If
                Next
            Next
            If ax IsNot Nothing AndAlso Not Double.IsNaN(ax.Minimum) Then min = ax.Minimum
            If ax IsNot Nothing AndAlso Not Double.IsNaN(ax.Maximum) Then max = ax.Maximum
            If Double.IsInfinity(min) Then min = 0
            If Double.IsInfinity(max) OrElse max <= min Then max = min + 1
        End Sub

        ' min, the multiples of interval inside (min, max), and max; only the ends if there would be too many.
        Private Shared Function Ticks(ByVal min As Double, ByVal max As Double, ByVal interval As Double) As List(Of Double)
            Dim result As New List(Of Double)
            result.Add(min)
            If interval > 0 AndAlso (max - min) / interval <= 50 Then
                Dim v As Double = Math.Floor(min / interval + 1) * interval
                While v < max - interval / 1000
                    result.Add(v)
                    v += interval
                End While
            End If
            result.Add(max)
            Return result
        End Function

        Private Shared Function ScaleX(ByVal v As Double, ByVal min As Double, ByVal max As Double, ByVal plot As RectangleF) As Single
            Return CSng(plot.Left + Clamp((v - min) / (max - min)) * plot.Width)
        End Function

        Private Shared Function ScaleY(ByVal v As Double, ByVal min As Double, ByVal max As Double, ByVal plot As RectangleF) As Single
            Return CSng(plot.Bottom - Clamp((v - min) / (max - min)) * plot.Height)
        End Function

        ' Keeps far-off points within a few plot sizes so GDI+ still draws their lines (clipped).
        Private Shared Function Clamp(ByVal f As Double) As Double
            If Double.IsNaN(f) Then Return 0
            Return Math.Max(-10, Math.Min(11, f))
        End Function
    End Class

End Namespace
