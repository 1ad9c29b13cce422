' Stand-in for the chart control of System.Windows.Forms.DataVisualization.Charting (Chart,
' ChartArea with its axes and grids, Series with its data points, Legend, their collections and the
' two enums), whose Mono build throws as soon as a ChartArea or Series is added. Only the members
' Reports/ReportForm uses. Each area draws its series as plain lines over a value grid, with the
' values as labels where a series asks for them, the points' axis labels under the X axis and the
' legend on the right. The framework assembly is not referenced: this code takes its place.
Imports System.Collections.ObjectModel
Imports System.ComponentModel

Namespace System.Windows.Forms.DataVisualization.Charting

    ''' <summary>
    ''' Only Line is defined here, whereas the library's enum offers many chart types such as
    ''' column, bar and pie. Every series in this stub is drawn as a line.
    ''' </summary>
    Public Enum SeriesChartType
        Line
    End Enum

    ''' <summary>FixedCount labels every point; VariableCount leaves out labels that would overlap.</summary>
    Public Enum IntervalAutoMode
        FixedCount
        VariableCount
    End Enum

    ''' <summary>A named part of a chart; a change repaints the chart that holds it.</summary>
    Public MustInherit Class ChartNamedElement
        Private _name As String = ""
        Friend Owner As Chart

        Public Property Name As String
            Get
                Return _name
            End Get
            Set(ByVal value As String)
                _name = value
                Repaint()
            End Set
        End Property

        Friend Sub Repaint()
            If Owner IsNot Nothing Then Owner.Invalidate()
        End Sub
    End Class

    ''' <summary>Elements of one kind, reached by position or by name (the first of that name).</summary>
    Public Class ChartNamedElementCollection(Of T As ChartNamedElement)
        Inherits Collection(Of T)

        Private ReadOnly _owner As Chart

        Friend Sub New(ByVal owner As Chart)
            _owner = owner
        End Sub

        Default Public Overloads ReadOnly Property Item(ByVal name As String) As T
            Get
                For Each element As T In Me
                    If element.Name = name Then Return element
                Next
                Throw New ArgumentException("No chart element named '" & name & "'.", NameOf(name))
            End Get
        End Property

        ''' <summary>
        ''' This stub does not check names, so a duplicate name is accepted and the name indexer
        ''' then finds only the first one. The library throws ArgumentException when an element is
        ''' added under a name already in the collection.
        ''' </summary>
        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As T)
            item.Owner = _owner
            MyBase.InsertItem(index, item)
            _owner.Invalidate()
        End Sub
    End Class

    Public Class Grid
        Public Property LineColor As Color = Color.Black
    End Class

    Public Class Axis
        Public Property IntervalAutoMode As IntervalAutoMode = IntervalAutoMode.FixedCount
        ''' <summary>When True the label font shrinks to LabelAutoFitMaxFontSize at most.</summary>
        Public Property IsLabelAutoFit As Boolean = True
        Public Property LabelAutoFitMaxFontSize As Integer = 10
        Public Property MajorGrid As New Grid()
        ''' <summary>Font of the axis title (no caller gives the axis a title).</summary>
        Public Property TitleFont As Font

        ''' <summary>
        ''' This stub only caps the chart's own font at LabelAutoFitMaxFontSize. The library's
        ''' auto-fit can also shrink labels below that size, wrap them or angle them to make them
        ''' fit, and it starts from the axis label style's font rather than the chart's.
        ''' </summary>
        Friend Function LabelFont(ByVal chartFont As Font) As Font
            If IsLabelAutoFit AndAlso chartFont.Size > LabelAutoFitMaxFontSize Then
                Return New Font(chartFont.FontFamily, LabelAutoFitMaxFontSize)
            End If
            Return chartFont
        End Function
    End Class

    Public Class ChartArea
        Inherits ChartNamedElement

        Public Property AxisX As New Axis()
        Public Property AxisY As New Axis()
    End Class

    Public Class Legend
        Inherits ChartNamedElement
    End Class

    Public Class DataPoint
        Private _axisLabel As String = ""
        Friend Series As Series

        Public Sub New(ByVal yValues() As Double)
            Me.YValues = yValues
        End Sub

        Public Property YValues As Double()

        Public Property AxisLabel As String
            Get
                Return _axisLabel
            End Get
            Set(ByVal value As String)
                _axisLabel = value
                If Series IsNot Nothing Then Series.Repaint()
            End Set
        End Property
    End Class

    Public Class DataPointCollection
        Inherits Collection(Of DataPoint)

        Private ReadOnly _series As Series

        Friend Sub New(ByVal series As Series)
            _series = series
        End Sub

        ''' <summary>Adds a point with the given Y values (the first is the one drawn).</summary>
        Public Overloads Function Add(ByVal ParamArray y() As Double) As DataPoint
            Dim point As New DataPoint(y)
            MyBase.Add(point)
            Return point
        End Function

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As DataPoint)
            item.Series = _series
            MyBase.InsertItem(index, item)
            _series.Repaint()
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            _series.Repaint()
        End Sub
    End Class

    Public Class Series
        Inherits ChartNamedElement

        Public Sub New()
            Points = New DataPointCollection(Me)
        End Sub

        Public Property BorderWidth As Integer = 1
        ''' <summary>Name of the ChartArea the series is drawn in.</summary>
        Public Property ChartArea As String = ""
        ''' <summary>
        ''' A new Series defaults to Line here, while in the library it defaults to Column.
        ''' </summary>
        Public Property ChartType As SeriesChartType = SeriesChartType.Line
        Public Property IsValueShownAsLabel As Boolean
        ''' <summary>Name of the Legend that lists the series.</summary>
        Public Property Legend As String = ""
        Public ReadOnly Property Points As DataPointCollection
    End Class

    Public Class Chart
        Inherits Control
        Implements ISupportInitialize

        ''' <summary>
        ''' Each series gets its colour from its position in Series, cycling through these five, and
        ''' the colour cannot be set. The library takes series colours from the chart's selectable
        ''' palette (BrightPastel by default) and lets each series set its own Color.
        ''' </summary>
        Private Shared ReadOnly Palette() As Color = {Color.SteelBlue, Color.DarkOrange, Color.SeaGreen, Color.Firebrick, Color.MediumPurple}
        Private _initializing As Boolean

        Public Sub New()
            ChartAreas = New ChartNamedElementCollection(Of ChartArea)(Me)
            Legends = New ChartNamedElementCollection(Of Legend)(Me)
            Series = New ChartNamedElementCollection(Of Series)(Me)
            BackColor = Color.White
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint, True)
        End Sub

        Public ReadOnly Property ChartAreas As ChartNamedElementCollection(Of ChartArea)
        Public ReadOnly Property Legends As ChartNamedElementCollection(Of Legend)
        Public ReadOnly Property Series As ChartNamedElementCollection(Of Series)

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            _initializing = True
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            _initializing = False
            Invalidate()
        End Sub

        Private Function SeriesColor(ByVal s As Series) As Color
            Return Palette(Series.IndexOf(s) Mod Palette.Length)
        End Function

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            If _initializing Then Return
            Dim g As Graphics = e.Graphics
            g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
            Dim bounds As Rectangle = ClientRectangle
            bounds.Inflate(-4, -4)
            bounds.Width -= DrawLegends(g, bounds)
            If ChartAreas.Count = 0 Then Return
            Dim areaHeight As Integer = bounds.Height \ ChartAreas.Count
            For i As Integer = 0 To ChartAreas.Count - 1
                DrawArea(g, ChartAreas(i), New Rectangle(bounds.Left, bounds.Top + i * areaHeight, bounds.Width, areaHeight))
            Next
        End Sub

        ''' <summary>Draws each legend's entries (colour swatch and series name) at the right; returns the width used.</summary>
        Private Function DrawLegends(ByVal g As Graphics, ByVal bounds As Rectangle) As Integer
            Dim entries As New List(Of Series)
            For Each s As Series In Series
                For Each l As Legend In Legends
                    If l.Name = s.Legend Then entries.Add(s) : Exit For
                Next
            Next
            If entries.Count = 0 Then Return 0
            Dim width As Integer = 0
            For Each s As Series In entries
                width = Math.Max(width, CInt(Math.Ceiling(g.MeasureString(s.Name, Font).Width)))
            Next
            width += 28
            Dim y As Integer = bounds.Top + 4
            For Each s As Series In entries
                Using pen As New Pen(SeriesColor(s), Math.Max(1, s.BorderWidth))
                    g.DrawLine(pen, bounds.Right - width + 4, y + Font.Height \ 2, bounds.Right - width + 20, y + Font.Height \ 2)
                End Using
                g.DrawString(s.Name, Font, Brushes.Black, bounds.Right - width + 24, y)
                y += Font.Height + 4
            Next
            Return width
        End Function

        Private Sub DrawArea(ByVal g As Graphics, ByVal area As ChartArea, ByVal bounds As Rectangle)
            Dim shown As New List(Of Series)
            For Each s As Series In Series
                If s.ChartArea = area.Name OrElse (ChartAreas.Count = 1 AndAlso s.ChartArea = "") Then shown.Add(s)
            Next
            Dim count As Integer = 0
            Dim minY As Double = 0, maxY As Double = 0
            For Each s As Series In shown
                count = Math.Max(count, s.Points.Count)
                For Each p As DataPoint In s.Points
                    minY = Math.Min(minY, p.YValues(0))
                    maxY = Math.Max(maxY, p.YValues(0))
                Next
            Next
            If maxY = minY Then maxY = minY + 1
            ' About four grid steps of 1, 2 or 5 times a power of ten, with room above the highest
            ' point for its value label.
            Dim rawStep As Double = (maxY - minY) * 1.15 / 4
            Dim magnitude As Double = Math.Pow(10, Math.Floor(Math.Log10(rawStep)))
            Dim stepSize As Double = magnitude * If(rawStep <= magnitude, 1, If(rawStep <= 2 * magnitude, 2, If(rawStep <= 5 * magnitude, 5, 10)))
            minY = Math.Floor(minY / stepSize) * stepSize
            Dim steps As Integer = CInt(Math.Ceiling((maxY - minY) * 1.15 / stepSize))
            maxY = minY + steps * stepSize

            Dim xFont As Font = area.AxisX.LabelFont(Font)
            Dim yFont As Font = area.AxisY.LabelFont(Font)
            Dim yLabelWidth As Integer = 0
            For i As Integer = 0 To steps
                yLabelWidth = Math.Max(yLabelWidth, CInt(Math.Ceiling(g.MeasureString(FormatValue(minY + (maxY - minY) * i / steps), yFont).Width)))
            Next
            Dim plot As New Rectangle(bounds.Left + yLabelWidth + 4, bounds.Top + 4, bounds.Width - yLabelWidth - 8, bounds.Height - xFont.Height - 10)
            If plot.Width <= 0 OrElse plot.Height <= 0 Then Return

            Dim toY = Function(v As Double) CSng(plot.Bottom - (v - minY) / (maxY - minY) * plot.Height)
            Dim toX = Function(i As Integer) CSng(plot.Left + (i + 0.5) * plot.Width / Math.Max(count, 1))

            ' Value grid and its labels on the left.
            Using gridPen As New Pen(area.AxisY.MajorGrid.LineColor)
                For i As Integer = 0 To steps
                    Dim v As Double = minY + (maxY - minY) * i / steps
                    Dim y As Single = toY(v)
                    g.DrawLine(gridPen, plot.Left, y, plot.Right, y)
                    Dim text As String = FormatValue(v)
                    g.DrawString(text, yFont, Brushes.Black, plot.Left - 2 - g.MeasureString(text, yFont).Width, y - yFont.Height / 2.0F)
                Next
            End Using
            ' One vertical grid line per point and the axis labels under it.
            Dim lastLabelRight As Single = Single.MinValue
            Using gridPen As New Pen(area.AxisX.MajorGrid.LineColor)
                For i As Integer = 0 To count - 1
                    Dim x As Single = toX(i)
                    g.DrawLine(gridPen, x, plot.Top, x, plot.Bottom)
                    Dim label As String = (i + 1).ToString()
                    For Each s As Series In shown
                        If i < s.Points.Count AndAlso s.Points(i).AxisLabel <> "" Then label = s.Points(i).AxisLabel : Exit For
                    Next
                    Dim labelWidth As Single = g.MeasureString(label, xFont).Width
                    If area.AxisX.IntervalAutoMode = IntervalAutoMode.FixedCount OrElse x - labelWidth / 2 > lastLabelRight Then
                        g.DrawString(label, xFont, Brushes.Black, x - labelWidth / 2, plot.Bottom + 4)
                        lastLabelRight = x + labelWidth / 2
                    End If
                Next
            End Using
            g.DrawLine(Pens.Black, plot.Left, plot.Top, plot.Left, plot.Bottom)
            g.DrawLine(Pens.Black, plot.Left, plot.Bottom, plot.Right, plot.Bottom)

            ' The series as lines, with their values above the points where asked.
            For Each s As Series In shown
                If s.Points.Count = 0 Then Continue For
                Dim pts(s.Points.Count - 1) As PointF
                For i As Integer = 0 To s.Points.Count - 1
                    pts(i) = New PointF(toX(i), toY(s.Points(i).YValues(0)))
                Next
                Using pen As New Pen(SeriesColor(s), Math.Max(1, s.BorderWidth))
                    If pts.Length > 1 Then
                        g.DrawLines(pen, pts)
                    Else
                        g.DrawEllipse(pen, pts(0).X - 2, pts(0).Y - 2, 4, 4)
                    End If
                End Using
                If s.IsValueShownAsLabel Then
                    For i As Integer = 0 To s.Points.Count - 1
                        Dim text As String = FormatValue(s.Points(i).YValues(0))
                        g.DrawString(text, Font, Brushes.Black, pts(i).X - g.MeasureString(text, Font).Width / 2, pts(i).Y - Font.Height - 2)
                    Next
                End If
            Next
        End Sub

        Private Shared Function FormatValue(ByVal v As Double) As String
            Return Math.Round(v, 2).ToString()
        End Function
    End Class
End Namespace
