' Stand-in for System.Windows.Forms.DataVisualization (the .NET Framework charting library): Mono's
' copy throws on DataPointCollection.AddXY and Chart.SaveImage and paints nothing. Not a renderer:
' line series as plain polylines with their markers and labels, pie series as plain slices with
' the legend texts. Only the members the program calls.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Windows.Forms

Namespace System.Windows.Forms.DataVisualization.Charting

    Public Enum SeriesChartType
        Line = 3
        Pie = 17
    End Enum

    Public Enum MarkerStyle
        None = 0
        Circle = 2
    End Enum

    Public Enum ChartColorPalette
        None = 0
        Pastel = 7
    End Enum

    Public Enum IntervalAutoMode
        FixedCount = 0
        VariableCount = 1
    End Enum

    Public Class Chart
        Inherits Control
        Implements ISupportInitialize

        Public ReadOnly Property ChartAreas As New ChartNamedElementCollection(Of ChartArea)
        ''' <summary>
        ''' Series.ChartArea is stored but never read: every series is drawn in the first chart
        ''' area, whereas the real Chart places each series in the area its ChartArea property
        ''' names.
        ''' </summary>
        Public ReadOnly Property Series As New SeriesCollection
        Public ReadOnly Property Legends As New LegendCollection
        ''' <summary>
        ''' Palette is stored but never read: pie slices take their colors from SliceColors and
        ''' lines from Series.Color, whereas the real Chart colors series and points from the chosen
        ''' palette.
        ''' </summary>
        Public Property Palette As ChartColorPalette

        Public Sub New()
            ' Not double-buffered: Mono's buffer went on showing the drawing before the last change.
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint, True)
            BackColor = Color.White
            ChartAreas.Owner = Me : Series.Owner = Me : Legends.Owner = Me
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Public Sub SaveImage(ByVal FileName As String, ByVal Format As ImageFormat)
            Using Picture As New Bitmap(Math.Max(Width, 1), Math.Max(Height, 1))
                Using G As Graphics = Graphics.FromImage(Picture)
                    Draw(G)
                End Using
                Picture.Save(FileName, Format)
            End Using
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Draw(e.Graphics)
            MyBase.OnPaint(e)
        End Sub

        Private Shared ReadOnly SliceColors() As Color = {Color.SteelBlue, Color.IndianRed, Color.SeaGreen, Color.Goldenrod, Color.MediumPurple, Color.Chocolate, Color.Teal, Color.HotPink, Color.OliveDrab, Color.SlateGray, Color.Orange, Color.CadetBlue, Color.Firebrick, Color.DarkKhaki}

        Private Sub Draw(ByVal G As Graphics)
            G.Clear(BackColor)
            If ChartAreas.Count = 0 Then Return
            Dim Area As ChartArea = ChartAreas(0)
            Dim Pie As Series = Nothing
            ' Once any series is a pie, only the last pie series is drawn and every line series is
            ' left out, where the real Chart draws all series; a legend is drawn only for a pie
            ' here.
            For Each S As Series In Series
                If S.ChartType = SeriesChartType.Pie Then Pie = S
            Next
            If Pie IsNot Nothing Then
                DrawPie(G, Pie)
            Else
                DrawLines(G, Area)
            End If
        End Sub

        Private Sub DrawPie(ByVal G As Graphics, ByVal Pie As Series)
            Dim Total As Double = 0
            For Each P As DataPoint In Pie.Points
                Total += Math.Abs(P.YValues(0))
            Next
            If Total <= 0 Then Return
            Dim Side As Integer = Math.Max(Math.Min(Height - 20, If(Legends.Count > 0, Width \ 2, Width) - 20), 10)
            Dim Box As New Rectangle(10, 10, Side, Side)
            Dim Start As Single = -90
            Dim LegendY As Integer = 10
            For i As Integer = 0 To Pie.Points.Count - 1
                Dim Sweep As Single = CSng(360 * Math.Abs(Pie.Points(i).YValues(0)) / Total)
                Using Fill As New SolidBrush(SliceColors(i Mod SliceColors.Length))
                    G.FillPie(Fill, Box, Start, Sweep)
                    If Legends.Count > 0 Then
                        Dim Text As String = If(Pie.Points(i).LegendText, "")
                        Using LegendBack As New SolidBrush(Legends(0).BackColor)
                            G.FillRectangle(LegendBack, Box.Right + 10, LegendY, Width - Box.Right - 20, Font.Height)
                        End Using
                        G.FillRectangle(Fill, Box.Right + 14, LegendY + 2, Font.Height - 4, Font.Height - 4)
                        G.DrawString(Text, Font, Brushes.Black, Box.Right + 14 + Font.Height, LegendY)
                        LegendY += Font.Height + 2
                    End If
                End Using
                Start += Sweep
            Next
        End Sub

        Private Sub DrawLines(ByVal G As Graphics, ByVal Area As ChartArea)
            Dim Plot As New Rectangle(If(Area.AxisY.LabelStyle.Enabled, 50, 8), 8, 0, 0)
            Plot.Width = Math.Max(Width - Plot.Left - 8, 1)
            Plot.Height = Math.Max(Height - Plot.Top - If(Area.AxisX.LabelStyle.Enabled, 24, 8) - If(String.IsNullOrEmpty(Area.AxisX.Title), 0, 16), 1)
            Using Back As New SolidBrush(Area.BackColor)
                G.FillRectangle(Back, Plot)
            End Using
            ' The axes' limits, or the data's where none is set.
            Dim MinX As Double = Area.AxisX.Minimum, MaxX As Double = Area.AxisX.Maximum
            Dim MinY As Double = Area.AxisY.Minimum, MaxY As Double = Area.AxisY.Maximum
            Dim DataMinX As Double = Double.MaxValue, DataMaxX As Double = Double.MinValue
            Dim DataMinY As Double = Double.MaxValue, DataMaxY As Double = Double.MinValue
            For Each S As Series In Series
                For Each P As DataPoint In S.Points
                    DataMinX = Math.Min(DataMinX, P.XValue) : DataMaxX = Math.Max(DataMaxX, P.XValue)
                    DataMinY = Math.Min(DataMinY, P.YValues(0)) : DataMaxY = Math.Max(DataMaxY, P.YValues(0))
                Next
            Next
            If Double.IsNaN(MinX) Then MinX = DataMinX
            If Double.IsNaN(MaxX) Then MaxX = DataMaxX
            If Double.IsNaN(MinY) Then MinY = DataMinY
            If Double.IsNaN(MaxY) Then MaxY = DataMaxY
            If MaxX <= MinX Then MaxX = MinX + 1
            If MaxY <= MinY Then MaxY = MinY + 1
            Dim ToX = Function(X As Double) CSng(Plot.Left + (X - MinX) / (MaxX - MinX) * Plot.Width)
            Dim ToY = Function(Y As Double) CSng(Plot.Bottom - (Y - MinY) / (MaxY - MinY) * Plot.Height)
            Using GridPen As New Pen(Area.AxisY.MajorGrid.LineColor), LabelBrush As New SolidBrush(Area.AxisY.LabelStyle.ForeColor)
                ' Axis.Interval and IntervalAutoMode are ignored: there are always five grid
                ' lines, at the quarters between MinY and MaxY, where the real Chart places them
                ' by the interval.
                For i As Integer = 0 To 4
                    ' With no points there is no scale.
                    If DataMinY > DataMaxY Then Exit For
                    Dim Y As Double = MinY + (MaxY - MinY) * i / 4
                    G.DrawLine(GridPen, Plot.Left, ToY(Y), Plot.Right, ToY(Y))
                    If Area.AxisY.LabelStyle.Enabled Then G.DrawString(CStr(Math.Round(Y, 2)), Area.AxisY.LabelStyle.Font, LabelBrush, 2, ToY(Y) - 6)
                Next
            End Using
            Using AxisPen As New Pen(Area.AxisX.LineColor)
                G.DrawLine(AxisPen, Plot.Left, Plot.Bottom, Plot.Right, Plot.Bottom)
                G.DrawLine(AxisPen, Plot.Left, Plot.Top, Plot.Left, Plot.Bottom)
            End Using
            Dim Clip As Region = G.Clip
            For Each S As Series In Series
                If S.Points.Count = 0 Then Continue For
                Dim Line(S.Points.Count - 1) As PointF
                For i As Integer = 0 To S.Points.Count - 1
                    Line(i) = New PointF(ToX(S.Points(i).XValue), ToY(S.Points(i).YValues(0)))
                Next
                G.SetClip(Plot)
                ' Lines are drawn 2 pixels wide, where the real Series.BorderWidth defaults to 1.
                Using LinePen As New Pen(S.Color, 2)
                    If Line.Length > 1 Then G.DrawLines(LinePen, Line)
                End Using
                G.Clip = Clip
                For i As Integer = 0 To S.Points.Count - 1
                    Dim P As DataPoint = S.Points(i)
                    If P.MarkerStyle = MarkerStyle.Circle Then
                        Using MarkerBrush As New SolidBrush(P.MarkerColor)
                            G.FillEllipse(MarkerBrush, Line(i).X - P.MarkerSize / 2.0F, Line(i).Y - P.MarkerSize / 2.0F, P.MarkerSize, P.MarkerSize)
                        End Using
                    End If
                    If Not String.IsNullOrEmpty(P.Label) Then
                        Using LabelBrush As New SolidBrush(P.LabelForeColor)
                            G.DrawString(P.Label, Font, LabelBrush, Line(i).X + 3, Line(i).Y - Font.Height)
                        End Using
                    End If
                    If Area.AxisX.LabelStyle.Enabled AndAlso Not String.IsNullOrEmpty(P.AxisLabel) Then
                        Using LabelBrush As New SolidBrush(Area.AxisX.LabelStyle.ForeColor)
                            G.DrawString(P.AxisLabel, Area.AxisX.LabelStyle.Font, LabelBrush, Line(i).X, Plot.Bottom + 2)
                        End Using
                    End If
                Next
            Next
            If Not String.IsNullOrEmpty(Area.AxisX.Title) Then
                Using TitleBrush As New SolidBrush(Area.AxisX.TitleForeColor), Format As New StringFormat With {.Alignment = Area.AxisX.TitleAlignment}
                    G.DrawString(Area.AxisX.Title, Font, TitleBrush, New RectangleF(Plot.Left, Height - 16, Plot.Width, 16), Format)
                End Using
            End If
        End Sub
    End Class

    Public Class ChartArea
        Public Property Name As String = ""
        Public Property BackColor As Color = Color.White
        Public ReadOnly Property AxisX As New Axis
        Public ReadOnly Property AxisY As New Axis
    End Class

    Public Class Axis
        Public Property Minimum As Double = Double.NaN
        Public Property Maximum As Double = Double.NaN
        Public Property Interval As Double
        Public Property IntervalAutoMode As IntervalAutoMode
        Public ReadOnly Property LabelStyle As New LabelStyle
        Public ReadOnly Property MajorGrid As New Grid
        Public ReadOnly Property MajorTickMark As New Grid
        Public Property LineColor As Color = Color.Black
        Public Property Title As String = ""
        Public Property TitleForeColor As Color = Color.Black
        Public Property TitleAlignment As StringAlignment = StringAlignment.Center
    End Class

    Public Class LabelStyle
        Public Property Enabled As Boolean = True
        Public Property Font As Font = New Font(FontFamily.GenericSansSerif, 8)
        Public Property ForeColor As Color = Color.Black
        ''' <summary>
        ''' Angle is stored, but labels are always drawn level, unlike the real Chart, which rotates
        ''' them.
        ''' </summary>
        Public Property Angle As Integer
    End Class

    Public Class Grid
        Public Property LineColor As Color = Color.Gray
    End Class

    Public Class Series
        Public Property Name As String = ""
        ''' <summary>
        ''' The default chart type is Line in this stub; in the real Series it is Column.
        ''' </summary>
        Public Property ChartType As SeriesChartType = SeriesChartType.Line
        Public Property ChartArea As String = ""
        Public Property Color As Color = Color.SteelBlue
        Public ReadOnly Property Points As New DataPointCollection
    End Class

    Public Class DataPoint
        Public Property XValue As Double
        Public Property YValues As Double()
        Public Property MarkerStyle As MarkerStyle
        Public Property MarkerSize As Integer = 5
        Public Property MarkerColor As Color
        Public Property Label As String = ""
        Public Property LabelForeColor As Color = Color.Black
        ''' <summary>
        ''' ToolTip is never shown here, unlike the real Chart, which shows it when the pointer
        ''' rests on the point.
        ''' </summary>
        Public Property ToolTip As String = ""
        Public Property AxisLabel As String = ""
        Public Property LegendText As String = ""
    End Class

    Public Class Legend
        Public Property Name As String = ""
        Public Property Alignment As StringAlignment
        Public Property BackColor As Color = Color.White
    End Class

    ''' <summary>Elements of a chart, which repaints when they are added, removed or cleared.</summary>
    Public Class ChartElementCollection(Of T)
        Inherits ObjectModel.Collection(Of T)

        Friend Owner As Control

        Protected Overrides Sub InsertItem(ByVal Index As Integer, ByVal Item As T)
            MyBase.InsertItem(Index, Item)
            ' A series' points repaint the chart that holds it.
            If TypeOf Item Is Series Then CType(CObj(Item), Series).Points.Owner = Owner
            Changed()
        End Sub

        Protected Overrides Sub RemoveItem(ByVal Index As Integer)
            MyBase.RemoveItem(Index)
            Changed()
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            Changed()
        End Sub

        Private Sub Changed()
            If Owner IsNot Nothing Then Owner.Invalidate()
        End Sub
    End Class

    Public Class ChartNamedElementCollection(Of T)
        Inherits ChartElementCollection(Of T)

        Default Public Overloads ReadOnly Property Item(ByVal Name As String) As T
            Get
                For Each Element As T In Me
                    If CStr(CallByName(Element, "Name", CallType.Get)) = Name Then Return Element
                Next
                Throw New ArgumentException("No element named '" & Name & "'.")
            End Get
        End Property
    End Class

    Public Class SeriesCollection
        Inherits ChartNamedElementCollection(Of Series)

        Public Overloads Function Add(ByVal Name As String) As Series
            Dim S As New Series With {.Name = Name}
            Add(S)
            Return S
        End Function
    End Class

    Public Class LegendCollection
        Inherits ChartNamedElementCollection(Of Legend)

        Public Overloads Function Add(ByVal Name As String) As Legend
            Dim L As New Legend With {.Name = Name}
            Add(L)
            Return L
        End Function
    End Class

    Public Class DataPointCollection
        Inherits ChartElementCollection(Of DataPoint)

        Public Function AddXY(ByVal XValue As Object, ByVal ParamArray YValue As Object()) As Integer
            Dim Y(YValue.Length - 1) As Double
            For i As Integer = 0 To YValue.Length - 1
                Y(i) = Convert.ToDouble(YValue(i))
            Next
            ' A value that is no number, as a text X, numbers the point from one.
            Dim X As Double
            ' A Date X becomes its text, which TryParse rejects, so it is numbered like a text X.
            ' The real Chart stores a date X as its OLE Automation number.
            If Not Double.TryParse(Convert.ToString(XValue), X) Then X = Count + 1
            Add(New DataPoint With {.XValue = X, .YValues = Y})
            Return Count - 1
        End Function
    End Class

End Namespace
