' Stand-in for System.Windows.Forms.DataVisualization.Charting (Mono's copy throws
' NotImplementedException when a chart area or a series is added): a plain control that keeps its
' series and points and paints them as a pie with its titles and legend.

Namespace System.Windows.Forms.DataVisualization.Charting

    ''' <summary>
    ''' A chart control: titles on top, the pie of each point of the first series in the middle,
    ''' slice labels on the slices, and the legend on the right.
    ''' </summary>
    Public Class Chart
        Inherits Control
        Implements Global.System.ComponentModel.ISupportInitialize

        Private Shared ReadOnly PastelColors As Color() = {Color.FromArgb(135, 190, 235), Color.FromArgb(150, 215, 150), Color.FromArgb(240, 180, 120),
            Color.FromArgb(200, 160, 220), Color.FromArgb(240, 140, 150), Color.FromArgb(230, 220, 130), Color.FromArgb(130, 210, 200),
            Color.FromArgb(190, 190, 190), Color.FromArgb(245, 190, 215), Color.FromArgb(170, 180, 240)}
        Private Shared ReadOnly BrightColors As Color() = {Color.FromArgb(65, 140, 240), Color.FromArgb(252, 180, 65), Color.FromArgb(224, 64, 10),
            Color.FromArgb(5, 100, 146), Color.FromArgb(191, 191, 191), Color.FromArgb(26, 59, 105), Color.FromArgb(255, 227, 130),
            Color.FromArgb(18, 156, 221), Color.FromArgb(202, 107, 75), Color.FromArgb(0, 92, 219)}

        Public ReadOnly Property ChartAreas As ChartNamedElementCollection(Of ChartArea)
        Public ReadOnly Property Legends As ChartNamedElementCollection(Of Legend)
        Public ReadOnly Property Series As ChartNamedElementCollection(Of Series)
        Public ReadOnly Property Titles As ChartNamedElementCollection(Of Title)
        Public Property Palette As ChartColorPalette = ChartColorPalette.None
        Public Property BorderlineColor As Color = Color.Empty
        Public Property BorderlineWidth As Integer = 1

        ''' <summary>
        ''' An empty chart; its background may be transparent.
        ''' </summary>
        Public Sub New()
            SetStyle(ControlStyles.SupportsTransparentBackColor Or ControlStyles.ResizeRedraw Or ControlStyles.OptimizedDoubleBuffer Or
                     ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint, True)
            _ChartAreas = New ChartNamedElementCollection(Of ChartArea)(Me)
            _Legends = New ChartNamedElementCollection(Of Legend)(Me)
            _Series = New ChartNamedElementCollection(Of Series)(Me)
            _Titles = New ChartNamedElementCollection(Of Title)(Me)
        End Sub

        ''' <summary>
        ''' Gives every point that has no color yet the color of its place in the palette.
        ''' </summary>
        Public Sub ApplyPaletteColors()
            SetPaletteColors()
            Invalidate()
        End Sub

        Private Sub SetPaletteColors()
            Dim theColors As Color() = If(Palette = ChartColorPalette.Pastel, PastelColors, BrightColors)
            For Each theSeries As Series In Series
                For i As Integer = 0 To theSeries.Points.Count - 1
                    If theSeries.Points(i).Color.IsEmpty Then theSeries.Points(i).Color = theColors(i Mod theColors.Length)
                Next
            Next
        End Sub

        Public Sub BeginInit() Implements Global.System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements Global.System.ComponentModel.ISupportInitialize.EndInit
            Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            ' Unlike the real Chart, which uses palette colors only while drawing and leaves
            ' DataPoint.Color empty until ApplyPaletteColors is called, this stub writes the
            ' palette colors into the empty colors of the points on every paint.
            SetPaletteColors()
            Dim g As Graphics = e.Graphics
            g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
            Dim theArea As Rectangle = ClientRectangle
            theArea.Inflate(-4, -4)
            If BorderlineWidth > 0 AndAlso Not BorderlineColor.IsEmpty Then
                Using thePen As New Pen(BorderlineColor, BorderlineWidth)
                    g.DrawRectangle(thePen, 0, 0, Width - 1, Height - 1)
                End Using
            End If
            For Each theTitle As Title In Titles
                If Len(Trim(theTitle.Text)) <= 0 Then Continue For
                Dim theHeight As Integer = CInt(g.MeasureString(theTitle.Text, theTitle.Font, theArea.Width).Height) + 2
                Using theBrush As New SolidBrush(theTitle.ForeColor), theFormat As New StringFormat With {.Alignment = StringAlignment.Center}
                    g.DrawString(theTitle.Text, theTitle.Font, theBrush, New RectangleF(theArea.X, theArea.Y, theArea.Width, theHeight), theFormat)
                End Using
                theArea = New Rectangle(theArea.X, theArea.Y + theHeight, theArea.Width, theArea.Height - theHeight)
            Next
            ' Only the first legend is drawn here, whatever its Name. The points of every series
            ' that names it, or names no legend, are listed, and the chart areas are kept but
            ' never used for layout. The real control places series in their chart areas.
            If Legends.Count > 0 Then theArea = PaintLegend(g, Legends(0), theArea)
            ' Only the first series is painted, always as a pie whatever its ChartType. The real
            ' control draws every series in its chart area with its own chart type.
            If Series.Count > 0 Then PaintPie(g, Series(0), theArea)
        End Sub

        ''' <summary>
        ''' Draws the legend at the right of the area and returns the area left for the pie.
        ''' </summary>
        Private Function PaintLegend(g As Graphics, theLegend As Legend, theArea As Rectangle) As Rectangle
            Dim theItems As New List(Of LegendItem)(theLegend.CustomItems)
            For Each theSeries As Series In Series.Where(Function(s) s.IsVisibleInLegend AndAlso (s.Legend = "" OrElse s.Legend = theLegend.Name))
                For Each thePoint As DataPoint In theSeries.Points
                    theItems.Add(New LegendItem With {.Name = If(Len(Trim(thePoint.Label)) > 0, thePoint.Label, String.Join(" ", thePoint.YValues)), .Color = thePoint.Color})
                Next
            Next
            If theItems.Count = 0 AndAlso Len(Trim(theLegend.Title)) = 0 Then Return theArea
            Dim theLineHeight As Integer = theLegend.Font.Height + 2
            Dim theWidth As Single = g.MeasureString(theLegend.Title, theLegend.Font).Width
            For Each theItem As LegendItem In theItems
                theWidth = Math.Max(theWidth, g.MeasureString(theItem.Name, theLegend.Font).Width + theLineHeight + 4)
            Next
            Dim theLeft As Integer = theArea.Right - CInt(Math.Min(theWidth + 4, theArea.Width / 2))
            Dim theTop As Integer = theArea.Y
            Using theBrush As New SolidBrush(ForeColor)
                If Len(Trim(theLegend.Title)) > 0 Then
                    g.DrawString(theLegend.Title, theLegend.Font, theBrush, New RectangleF(theLeft, theTop, theArea.Right - theLeft, theLineHeight))
                    theTop += theLineHeight
                End If
                For Each theItem As LegendItem In theItems
                    Using theBox As New SolidBrush(If(theItem.Color.IsEmpty, Color.Gray, theItem.Color))
                        g.FillRectangle(theBox, theLeft, theTop + 2, theLineHeight - 4, theLineHeight - 4)
                    End Using
                    g.DrawString(theItem.Name, theLegend.Font, theBrush, New RectangleF(theLeft + theLineHeight, theTop, theArea.Right - theLeft - theLineHeight, theLineHeight))
                    theTop += theLineHeight
                Next
            End Using
            Return New Rectangle(theArea.X, theArea.Y, Math.Max(0, theLeft - theArea.X - 4), theArea.Height)
        End Function

        ''' <summary>
        ''' Draws each point with a positive first value as a slice of the largest circle that fits
        ''' the area, its label written on the slice.
        ''' </summary>
        Private Sub PaintPie(g As Graphics, theSeries As Series, theArea As Rectangle)
            Dim thePoints As DataPoint() = theSeries.Points.Where(Function(p) p.YValues.Length > 0 AndAlso p.YValues(0) > 0 AndAlso Not Double.IsInfinity(p.YValues(0))).ToArray
            Dim theTotal As Double = thePoints.Sum(Function(p) p.YValues(0))
            Dim theSize As Integer = Math.Min(theArea.Width, theArea.Height) - 4
            If theTotal <= 0 OrElse theSize <= 4 Then Return
            Dim thePie As New Rectangle(theArea.X + (theArea.Width - theSize) \ 2, theArea.Y + (theArea.Height - theSize) \ 2, theSize, theSize)
            Dim theStart As Single = -90
            For Each thePoint As DataPoint In thePoints
                Dim theSweep As Single = CSng(360 * thePoint.YValues(0) / theTotal)
                Using theBrush As New SolidBrush(If(thePoint.Color.IsEmpty, Color.Gray, thePoint.Color))
                    g.FillPie(theBrush, thePie, theStart, theSweep)
                End Using
                g.DrawPie(Pens.White, thePie, theStart, theSweep)
                If Len(Trim(thePoint.Label)) > 0 Then
                    Dim theAngle As Double = (theStart + theSweep / 2) * Math.PI / 180
                    Dim theSizeText As SizeF = g.MeasureString(thePoint.Label, Font)
                    Dim theX As Single = CSng(thePie.X + theSize / 2 + Math.Cos(theAngle) * theSize * 0.32 - theSizeText.Width / 2)
                    Dim theY As Single = CSng(thePie.Y + theSize / 2 + Math.Sin(theAngle) * theSize * 0.32 - theSizeText.Height / 2)
                    Using theBrush As New SolidBrush(ForeColor)
                        g.DrawString(thePoint.Label, Font, theBrush, theX, theY)
                    End Using
                End If
                theStart += theSweep
            Next
        End Sub

    End Class

End Namespace
