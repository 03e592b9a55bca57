' Stand-in for System.Windows.Forms.DataVisualization.Charting, whose Mono build leaves the members
' that the trend windows call unimplemented (BeginInit, Series.Add, DataBindY, printing). Only those
' members: a line chart with its title, axes, grid, legend and printing. Cursors, zoom, scroll bars
' and scale breaks keep their settings but are not drawn.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Windows.Forms

Namespace System.Windows.Forms.DataVisualization.Charting

    Public Enum SeriesChartType
        Point = 0
        Line = 3
        Spline = 4
    End Enum

    Public Enum ChartColorPalette
        None = 0
    End Enum

    Public Enum BreakLineStyle
        None = 0
        Straight = 1
        Wave = 2
        Ragged = 3
    End Enum

    Public Enum StartFromZero
        Auto = 0
        Yes = 1
        No = 2
    End Enum

    ''' <summary>A collection whose items are also found by name.</summary>
    Public Class NamedCollection(Of T As {ChartNamedElement, New})
        Inherits Collection(Of T)

        Default Public Overloads ReadOnly Property Item(ByVal name As String) As T
            Get
                For Each element In Me
                    If element.Name = name Then Return element
                Next
                Throw New ArgumentException("No chart element named " & name)
            End Get
        End Property

        Public Overloads Function Add(ByVal name As String) As T
            Dim element As New T With {.Name = name}
            Add(element)
            Return element
        End Function
    End Class

    Public Class ChartNamedElement
        Public Property Name As String = ""
    End Class

    Public Class Title
        Inherits ChartNamedElement
        Public Property Text As String = ""
    End Class

    Public Class TitleCollection
        Inherits NamedCollection(Of Title)

        Public Overloads Function Add(ByVal text As String) As Title
            Dim t As New Title With {.Text = text, .Name = "Title" & (Count + 1)}
            Add(t)
            Return t
        End Function
    End Class

    Public Class Legend
        Inherits ChartNamedElement
    End Class

    Public Class Grid
        Public Property Enabled As Boolean = True
    End Class

    Public Class AxisScaleView
        Public Property Zoomable As Boolean = True
    End Class

    Public Class AxisScrollBar
        Public Property IsPositionedInside As Boolean = True
        Public Property Size As Double = 14
    End Class

    Public Class AxisScaleBreakStyle
        Public Property Enabled As Boolean
        Public Property BreakLineStyle As BreakLineStyle = BreakLineStyle.Ragged
        Public Property Spacing As Double = 1.5
        Public Property LineWidth As Integer = 1
        Public Property LineColor As Color = Color.Black
        Public Property CollapsibleSpaceThreshold As Integer = 25
        Public Property StartFromZero As StartFromZero = StartFromZero.Auto
    End Class

    ''' <summary>An axis; Minimum, Maximum and Interval left at NaN are taken from the data.</summary>
    Public Class Axis
        Public Property Title As String = ""
        Public Property Minimum As Double = Double.NaN
        Public Property Maximum As Double = Double.NaN
        Public Property Interval As Double = Double.NaN
        Public ReadOnly Property MajorGrid As New Grid
        Public ReadOnly Property ScaleView As New AxisScaleView
        Public ReadOnly Property ScrollBar As New AxisScrollBar
        Public ReadOnly Property ScaleBreakStyle As New AxisScaleBreakStyle
    End Class

    Public Class Cursor
        Public Property IsUserEnabled As Boolean
        Public Property IsUserSelectionEnabled As Boolean
        Public Property LineColor As Color = Color.Red
    End Class

    Public Class ChartArea
        Inherits ChartNamedElement
        Public Property BackColor As Color = Color.Empty
        Public ReadOnly Property AxisX As New Axis
        Public ReadOnly Property AxisY As New Axis
        Public ReadOnly Property CursorX As New Cursor
        Public ReadOnly Property CursorY As New Cursor
    End Class

    Public Class DataPoint
        Public Property XValue As Double
        Public Property YValues As Double()
    End Class

    Public Class DataPointCollection
        Inherits Collection(Of DataPoint)

        ''' <summary>Binds the Y values alone: the X of each point is its position, from 1.</summary>
        Public Sub DataBindY(ByVal ParamArray yValues() As Collections.IEnumerable)
            Clear()
            For Each y In yValues(0)
                Add(New DataPoint With {.XValue = Count + 1, .YValues = {CDbl(y)}})
            Next
        End Sub
    End Class

    Public Class Series
        Inherits ChartNamedElement
        Public Property ChartArea As String = ""
        Public Property Legend As String = ""
        ''' <summary>
        ''' The default type here is Point, where the library's series defaults to Column.
        ''' </summary>
        Public Property ChartType As SeriesChartType = SeriesChartType.Point
        Public Property BorderWidth As Integer = 1
        Public ReadOnly Property Points As New DataPointCollection
    End Class

    ''' <summary>
    ''' Prints the chart as it is drawn on screen, scaled to the page's margins. Mono's printer output
    ''' places DrawString text on another scale than lines, so the page gets the chart as a picture.
    ''' </summary>
    Public Class PrintingManager
        Private ReadOnly chart As Chart
        Private previewing As Boolean
        Public ReadOnly Property PrintDocument As New PrintDocument

        Friend Sub New(ByVal owner As Chart)
            chart = owner
            AddHandler PrintDocument.QueryPageSettings, AddressOf TurnPreviewPage
            AddHandler PrintDocument.PrintPage, AddressOf PrintChart
        End Sub

        Private Sub PrintChart(ByVal sender As Object, ByVal e As PrintPageEventArgs)
            Using picture As New Bitmap(e.MarginBounds.Width, e.MarginBounds.Height)
                Using g = Graphics.FromImage(picture)
                    chart.Draw(g, New Rectangle(Point.Empty, picture.Size))
                End Using
                e.Graphics.DrawImage(picture, e.MarginBounds)
            End Using
        End Sub

        ''' <summary>
        ''' Mono's preview draws each page on the paper's portrait size whatever the orientation, so
        ''' a landscape page is previewed as a portrait paper of the turned size.
        ''' </summary>
        Private Sub TurnPreviewPage(ByVal sender As Object, ByVal e As QueryPageSettingsEventArgs)
            If Not previewing OrElse Not e.PageSettings.Landscape Then Return
            Dim paper = e.PageSettings.PaperSize
            e.PageSettings.PaperSize = New PaperSize(paper.PaperName, paper.Height, paper.Width)
            e.PageSettings.Landscape = False
        End Sub

        Public Sub PageSetup()
            Using d As New PageSetupDialog With {.Document = PrintDocument}
                d.ShowDialog(chart)
            End Using
        End Sub

        Public Sub Print(ByVal showPrintDialog As Boolean)
            If showPrintDialog Then
                Using d As New PrintDialog With {.Document = PrintDocument}
                    If d.ShowDialog(chart) <> DialogResult.OK Then Return
                End Using
            End If
            ' Mono's preview leaves its own controller on the document: a plain one prints to the
            ' printer, and the next preview puts its own in its place.
            PrintDocument.PrintController = New StandardPrintController()
            PrintDocument.Print()
        End Sub

        Public Sub PrintPreview()
            previewing = True
            Using d As New PrintPreviewDialog With {.Document = PrintDocument}
                d.ShowDialog(chart)
            End Using
            previewing = False
        End Sub
    End Class

    Public Class Chart
        Inherits Control
        Implements ISupportInitialize

        Public ReadOnly Property Titles As New TitleCollection
        Public ReadOnly Property ChartAreas As New NamedCollection(Of ChartArea)
        Public ReadOnly Property Legends As New NamedCollection(Of Legend)
        Public ReadOnly Property Series As New NamedCollection(Of Series)
        Public Property Palette As ChartColorPalette
        Public Property PaletteCustomColors As Color() = {}
        Public Property DataSource As Object
        Public ReadOnly Property Printing As PrintingManager

        Public Sub New()
            Printing = New PrintingManager(Me)
            BackColor = Color.White
            DoubleBuffered = True
            SetStyle(ControlStyles.ResizeRedraw, True)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Draw(e.Graphics, ClientRectangle)
        End Sub

        Private Function SeriesColor(ByVal index As Integer) As Color
            ' Palette is never read here: colors come only from PaletteCustomColors, cycled by
            ' series index, so with three colors series 4 takes the first again. Without custom
            ' colors every series is SteelBlue, whereas the library gives each series its own
            ' palette color.
            If PaletteCustomColors IsNot Nothing AndAlso PaletteCustomColors.Length > 0 Then Return PaletteCustomColors(index Mod PaletteCustomColors.Length)
            Return Color.SteelBlue
        End Function

        ''' <summary>The axis range and step: the axis's own where set, else the data's.</summary>
        Private Shared Function Range(ByVal axis As Axis, ByVal values As IEnumerable(Of Double)) As Double()
            Dim lo = axis.Minimum, hi = axis.Maximum
            If Double.IsNaN(lo) Then lo = If(values.Any(), Math.Floor(values.Min()), 0)
            If Double.IsNaN(hi) Then hi = If(values.Any(), Math.Ceiling(values.Max()), 1)
            If hi <= lo Then hi = lo + 1
            Dim stepSize = axis.Interval
            If Double.IsNaN(stepSize) OrElse stepSize <= 0 OrElse (hi - lo) / stepSize > 100 Then stepSize = (hi - lo) / 10
            Return {lo, hi, stepSize}
        End Function

        Friend Sub Draw(ByVal g As Graphics, ByVal bounds As Rectangle)
            g.FillRectangle(New SolidBrush(BackColor), bounds)
            Dim top = bounds.Top + 8
            For Each t In Titles
                Dim size = g.MeasureString(t.Text, Font)
                g.DrawString(t.Text, Font, Brushes.Black, bounds.Left + (bounds.Width - size.Width) / 2, top)
                top += CInt(size.Height) + 4
            Next
            If ChartAreas.Count = 0 Then Return
            ' Only the first chart area is drawn, and every series goes into it whatever its
            ' ChartArea names. The library instead places each series in the area it names.
            Dim area = ChartAreas(0)
            Dim plot As New Rectangle(bounds.Left + 80, top + 24, bounds.Width - 120, bounds.Bottom - top - 90)
            If plot.Width < 10 OrElse plot.Height < 10 Then Return
            If Not area.BackColor.IsEmpty Then g.FillRectangle(New SolidBrush(area.BackColor), plot)

            Dim points = Series.SelectMany(Function(s) s.Points)
            Dim x = Range(area.AxisX, points.Select(Function(p) p.XValue))
            Dim y = Range(area.AxisY, points.Select(Function(p) p.YValues(0)))
            Dim px = Function(v As Double) CSng(plot.Left + (v - x(0)) / (x(1) - x(0)) * plot.Width)
            Dim py = Function(v As Double) CSng(plot.Bottom - (v - y(0)) / (y(1) - y(0)) * plot.Height)

            Using gridPen As New Pen(Color.LightGray)
                Dim v = x(0)
                Do While v <= x(1) + x(2) / 1000
                    If area.AxisX.MajorGrid.Enabled Then g.DrawLine(gridPen, px(v), plot.Top, px(v), plot.Bottom)
                    Dim label = v.ToString("0.###")
                    g.DrawString(label, Font, Brushes.Black, px(v) - g.MeasureString(label, Font).Width / 2, plot.Bottom + 4)
                    v += x(2)
                Loop
                v = y(0)
                Do While v <= y(1) + y(2) / 1000
                    If area.AxisY.MajorGrid.Enabled Then g.DrawLine(gridPen, plot.Left, py(v), plot.Right, py(v))
                    Dim label = v.ToString("0.###")
                    g.DrawString(label, Font, Brushes.Black, plot.Left - 4 - g.MeasureString(label, Font).Width, py(v) - Font.Height / 2)
                    v += y(2)
                Loop
            End Using
            g.DrawRectangle(Pens.Black, plot)
            Dim titleX = g.MeasureString(area.AxisX.Title, Font)
            g.DrawString(area.AxisX.Title, Font, Brushes.Black, plot.Left + (plot.Width - titleX.Width) / 2, plot.Bottom + 24)
            g.DrawString(area.AxisY.Title, Font, Brushes.Black, bounds.Left + 4, plot.Top - Font.Height - 6)

            Dim clip = g.Clip
            g.SetClip(plot)
            For i = 0 To Series.Count - 1
                Dim line = Series(i).Points.Select(Function(p) New PointF(px(p.XValue), py(p.YValues(0)))).ToArray()
                Using pen As New Pen(SeriesColor(i), Series(i).BorderWidth)
                    ' Spline is drawn here as straight segments, not as the curve the library
                    ' draws.
                    If line.Length > 1 And Series(i).ChartType <> SeriesChartType.Point Then g.DrawLines(pen, line)
                    If line.Length = 1 Or Series(i).ChartType = SeriesChartType.Point Then
                        For Each p In line
                            g.FillEllipse(pen.Brush, p.X - 2, p.Y - 2, 4, 4)
                        Next
                    End If
                End Using
            Next
            g.Clip = clip

            Dim legendTop = plot.Top
            For i = 0 To Series.Count - 1
                g.FillRectangle(New SolidBrush(SeriesColor(i)), plot.Right - 100, legendTop + 4, 12, 8)
                g.DrawString(Series(i).Name, Font, Brushes.Black, plot.Right - 84, legendTop)
                legendTop += Font.Height + 2
            Next
        End Sub
    End Class
End Namespace
