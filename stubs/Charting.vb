' Stand-in for System.Windows.Forms.DataVisualization.Charting, whose Mono build throws
' NotImplementedException. A plain renderer: each series' points as a line or as columns, scaled
' to the chart, with the titles and the series names.

Namespace System.Windows.Forms.DataVisualization.Charting

    Public Enum SeriesChartType
        Column = 10
        Line = 3
    End Enum

    Public Enum MarkerStyle
        None
        Square
        Circle
        Diamond
    End Enum

    Public Enum GradientStyle
        None
        TopBottom
    End Enum

    Public Enum Docking
        Top
        Left
    End Enum

    Public Enum TextOrientation
        Auto
        Rotated90
    End Enum

    Public MustInherit Class ChartNamedElement
        Public Property Name As String = ""
    End Class

    Public Class ChartNamedElementCollection(Of T As ChartNamedElement)
        Implements IEnumerable

        Private ReadOnly items As New List(Of T)
        Private ReadOnly changed As Action

        Friend Sub New(ByVal onChange As Action)
            changed = onChange
        End Sub

        ''' <summary>
        ''' Names are not checked, so two elements with the same name can be added and the name
        ''' indexer then returns the first of them; the library's collection throws
        ''' ArgumentException for a duplicate name.
        ''' </summary>
        Public Sub Add(ByVal item As T)
            items.Add(item)
            changed()
        End Sub

        Public Sub Clear()
            items.Clear()
            changed()
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return items.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal name As String) As T
            Get
                For Each element As T In items
                    If element.Name = name Then Return element
                Next
                Throw New ArgumentException("No chart element named " & name)
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return items.GetEnumerator()
        End Function

        Friend Function ToList() As List(Of T)
            Return New List(Of T)(items)
        End Function
    End Class

    Public Class Axis
        Public Property Title As String = ""
        Public Property TitleFont As Font = SystemFonts.DefaultFont
    End Class

    Public Class ChartArea
        Inherits ChartNamedElement
        Public Property BackColor As Color = Color.White
        Public ReadOnly Property AxisX As New Axis
    End Class

    Public Class Title
        Inherits ChartNamedElement
        Public Property Text As String = ""
        ''' <summary>
        ''' Alignment, ShadowColor, ShadowOffset and TextOrientation are kept but never read by
        ''' Render, which centres a top title and turns a left one by 90 degrees; the library draws
        ''' these settings as given.
        ''' </summary>
        Public Property Alignment As ContentAlignment = ContentAlignment.TopCenter
        Public Property Font As Font = SystemFonts.DefaultFont
        Public Property ForeColor As Color = Color.Black
        Public Property ShadowColor As Color = Color.Empty
        Public Property ShadowOffset As Integer
        Public Property Docking As Docking = Docking.Top
        Public Property TextOrientation As TextOrientation = TextOrientation.Auto
    End Class

    Public Class Legend
        Inherits ChartNamedElement
        ''' <summary>
        ''' Alignment, Docking and BackColor are never read: Render draws any legend as one row of
        ''' swatches above the plot, unlike the library.
        ''' </summary>
        Public Property Alignment As StringAlignment = StringAlignment.Near
        Public Property Docking As Docking = Docking.Top
        Public Property BackColor As Color = Color.Transparent
    End Class

    ''' <summary>
    ''' Annotations are held in the collection but never drawn here, unlike the library.
    ''' </summary>
    Public Class Annotation
        Inherits ChartNamedElement
    End Class

    Public Class DataPoint
        Public Property AxisLabel As String
        Public Property YValue As Double
    End Class

    Public Class DataPointCollection
        Inherits List(Of DataPoint)

        ''' <summary>One point per x value; y from the first of yValues.</summary>
        Public Sub DataBindXY(ByVal xValue As IEnumerable, ByVal ParamArray yValues() As IEnumerable)
            ' Only the first of yValues is read, where the library takes further sequences as
            ' extra Y values of each point; here missing y values become 0 and surplus ones are
            ' dropped.
            Clear()
            Dim ys As New List(Of Double)
            For Each y As Object In yValues(0)
                ys.Add(CDbl(y))
            Next
            Dim i As Integer = 0
            For Each x As Object In xValue
                Add(New DataPoint With {.AxisLabel = CStr(x), .YValue = If(i < ys.Count, ys(i), 0)})
                i += 1
            Next
        End Sub
    End Class

    Public Class Series
        Inherits ChartNamedElement
        Private ReadOnly custom As New Dictionary(Of String, String)

        Public Property ChartType As SeriesChartType = SeriesChartType.Column
        Public Property Color As Color = Color.Empty
        Public Property MarkerColor As Color = Color.Empty
        Public Property MarkerStyle As MarkerStyle = MarkerStyle.None
        Public Property MarkerSize As Integer = 5
        Public ReadOnly Property Points As New DataPointCollection

        ''' <summary>Custom properties such as "PointWidth".</summary>
        Default Public Property Item(ByVal name As String) As String
            Get
                Return If(custom.ContainsKey(name), custom(name), "")
            End Get
            Set(ByVal value As String)
                custom(name) = value
            End Set
        End Property
    End Class

    Public Class Chart
        Inherits Control
        Implements ISupportInitialize

        Private Shared ReadOnly palette() As Color = {Color.SteelBlue, Color.Orange, Color.ForestGreen, Color.Crimson, Color.MediumPurple, Color.SaddleBrown, Color.HotPink, Color.Gray}

        Public ReadOnly Property ChartAreas As ChartNamedElementCollection(Of ChartArea)
        Public ReadOnly Property Series As ChartNamedElementCollection(Of Series)
        Public ReadOnly Property Legends As ChartNamedElementCollection(Of Legend)
        Public ReadOnly Property Titles As ChartNamedElementCollection(Of Title)
        Public ReadOnly Property Annotations As ChartNamedElementCollection(Of Annotation)
        Public Property BackSecondaryColor As Color = Color.Empty
        Public Property BackGradientStyle As GradientStyle = GradientStyle.None

        Public Sub New()
            ChartAreas = New ChartNamedElementCollection(Of ChartArea)(AddressOf Invalidate)
            Series = New ChartNamedElementCollection(Of Series)(AddressOf Invalidate)
            Legends = New ChartNamedElementCollection(Of Legend)(AddressOf Invalidate)
            Titles = New ChartNamedElementCollection(Of Title)(AddressOf Invalidate)
            Annotations = New ChartNamedElementCollection(Of Annotation)(AddressOf Invalidate)
            BackColor = Color.White
            DoubleBuffered = True
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Public Sub SaveImage(ByVal imageStream As Stream, ByVal format As ImageFormat)
            Using picture As New Bitmap(Math.Max(Width, 1), Math.Max(Height, 1))
                Using g As Graphics = Graphics.FromImage(picture)
                    Render(g, New Rectangle(0, 0, picture.Width, picture.Height))
                End Using
                picture.Save(imageStream, format)
            End Using
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Render(e.Graphics, ClientRectangle)
        End Sub

        Private Sub Render(ByVal g As Graphics, ByVal bounds As Rectangle)
            If BackGradientStyle <> GradientStyle.None AndAlso Not BackSecondaryColor.IsEmpty AndAlso bounds.Width > 0 AndAlso bounds.Height > 0 Then
                Using brush As New Drawing2D.LinearGradientBrush(bounds, BackColor, BackSecondaryColor, 90.0F)
                    g.FillRectangle(brush, bounds)
                End Using
            Else
                g.Clear(BackColor)
            End If
            If ChartAreas.Count = 0 Then Return
            ' Only the first chart area is drawn and every series goes into it; the library draws
            ' each area and places each series in the area it names.
            Dim area As ChartArea = ChartAreas.ToList()(0)
            Dim plot As Rectangle = Rectangle.FromLTRB(bounds.Left + 60, bounds.Top + 10, bounds.Right - 15, bounds.Bottom - 40)

            For Each t As Title In Titles
                Using brush As New SolidBrush(t.ForeColor)
                    If t.Docking = Docking.Left Then
                        Dim state = g.Save()
                        g.TranslateTransform(bounds.Left + 2, bounds.Top + bounds.Height \ 2)
                        g.RotateTransform(-90)
                        g.DrawString(t.Text, t.Font, brush, -g.MeasureString(t.Text, t.Font).Width / 2, 0)
                        g.Restore(state)
                    Else
                        Dim size As SizeF = g.MeasureString(t.Text, t.Font)
                        g.DrawString(t.Text, t.Font, brush, plot.Left + (plot.Width - size.Width) / 2, plot.Top - 8)
                        plot = Rectangle.FromLTRB(plot.Left, plot.Top + CInt(size.Height), plot.Right, plot.Bottom)
                    End If
                End Using
            Next

            Dim allSeries As List(Of Series) = Series.ToList()
            If Legends.Count > 0 Then
                Dim x As Single = plot.Left
                For i As Integer = 0 To allSeries.Count - 1
                    Using brush As New SolidBrush(ColorOf(allSeries(i), i))
                        g.FillRectangle(brush, x, plot.Top + 3, 10, 10)
                    End Using
                    g.DrawString(allSeries(i).Name, Font, Brushes.Black, x + 12, plot.Top + 1)
                    x += 20 + g.MeasureString(allSeries(i).Name, Font).Width
                Next
                plot = Rectangle.FromLTRB(plot.Left, plot.Top + 18, plot.Right, plot.Bottom)
            End If
            If Not String.IsNullOrEmpty(area.AxisX.Title) Then
                g.DrawString(area.AxisX.Title, area.AxisX.TitleFont, Brushes.Black, plot.Left + plot.Width / 2.0F, plot.Bottom + 20)
            End If
            If plot.Width <= 0 OrElse plot.Height <= 0 Then Return
            Using brush As New SolidBrush(area.BackColor)
                g.FillRectangle(brush, plot)
            End Using
            g.DrawRectangle(Pens.Black, plot)

            Dim count As Integer = 0
            Dim low As Double = 0, high As Double = 0
            For Each s As Series In allSeries
                count = Math.Max(count, s.Points.Count)
                For Each p As DataPoint In s.Points
                    low = Math.Min(low, p.YValue)
                    high = Math.Max(high, p.YValue)
                Next
            Next
            If count = 0 Then Return
            If high = low Then high = low + 1
            Dim yOf = Function(v As Double) CSng(plot.Bottom - (v - low) / (high - low) * plot.Height)
            For k As Integer = 0 To 4
                Dim v As Double = low + (high - low) * k / 4
                g.DrawLine(Pens.LightGray, plot.Left, yOf(v), plot.Right, yOf(v))
                g.DrawString(v.ToString("G4"), Font, Brushes.Black, bounds.Left + 18, yOf(v) - 6)
            Next
            Dim slot As Single = CSng(plot.Width / count)
            Dim labels As Series = allSeries.Find(Function(s) s.Points.Count = count)
            ' Every step-th label, so that they do not overlap.
            Dim widest As Single = labels.Points.Max(Function(p) g.MeasureString(p.AxisLabel, Font).Width)
            Dim [step] As Integer = Math.Max(1, CInt(Math.Ceiling((widest + 4) / slot)))
            For i As Integer = 0 To count - 1 Step [step]
                g.DrawString(labels.Points(i).AxisLabel, Font, Brushes.Black, plot.Left + slot * i + 2, plot.Bottom + 3)
            Next

            Dim columns As List(Of Series) = allSeries.FindAll(Function(s) s.ChartType = SeriesChartType.Column)
            For n As Integer = 0 To allSeries.Count - 1
                Dim s As Series = allSeries(n)
                Dim color As Color = ColorOf(s, n)
                If s.ChartType = SeriesChartType.Column Then
                    ' The "PointWidth" custom property is not read: the columns always take 0.8 of
                    ' the slot, the library's default, shared side by side among the column
                    ' series.
                    Dim width As Single = slot * 0.8F / Math.Max(columns.Count, 1)
                    Dim place As Integer = columns.IndexOf(s)
                    Using brush As New SolidBrush(color)
                        For i As Integer = 0 To s.Points.Count - 1
                            Dim top As Single = Math.Min(yOf(s.Points(i).YValue), yOf(0))
                            g.FillRectangle(brush, plot.Left + slot * i + slot * 0.1F + width * place, top, width, Math.Abs(yOf(0) - yOf(s.Points(i).YValue)))
                        Next
                    End Using
                Else
                    Using pen As New Pen(color, 2)
                        For i As Integer = 0 To s.Points.Count - 1
                            Dim here As New PointF(plot.Left + slot * (i + 0.5F), yOf(s.Points(i).YValue))
                            If i > 0 Then g.DrawLine(pen, plot.Left + slot * (i - 0.5F), yOf(s.Points(i - 1).YValue), here.X, here.Y)
                            If s.MarkerStyle <> MarkerStyle.None Then
                                Using marker As New SolidBrush(If(s.MarkerColor.IsEmpty, color, s.MarkerColor))
                                    g.FillRectangle(marker, here.X - s.MarkerSize / 2.0F, here.Y - s.MarkerSize / 2.0F, s.MarkerSize, s.MarkerSize)
                                End Using
                            End If
                        Next
                    End Using
                End If
            Next
        End Sub

        Private Shared Function ColorOf(ByVal s As Series, ByVal index As Integer) As Color
            Return If(s.Color.IsEmpty, palette(index Mod palette.Length), s.Color)
        End Function
    End Class

End Namespace
