' Stand-in for System.Windows.Forms.DataVisualization.Charting (Mono's copy throws
' NotImplementedException when a chart area or a series is added): the parts of a chart that the
' program's forms and designers set, kept as plain data that the Chart control paints.

Namespace System.Windows.Forms.DataVisualization.Charting

    ''' <summary>
    ''' How a series is drawn; the stand-in draws pies.
    ''' </summary>
    Public Enum SeriesChartType
        Pie = 17
    End Enum

    ''' <summary>
    ''' The set of colors ApplyPaletteColors gives to the points.
    ''' </summary>
    Public Enum ChartColorPalette
        None = 0
        Pastel = 5
    End Enum

    ''' <summary>
    ''' A named part of a chart; changing it repaints the chart that holds it.
    ''' </summary>
    Public MustInherit Class ChartNamedElement
        Friend Owner As Chart
        Public Property Name As String = ""

        Friend Overridable Sub SetOwner(chart As Chart)
            Owner = chart
        End Sub

        Friend Sub Changed()
            If Owner IsNot Nothing Then Owner.Invalidate()
        End Sub
    End Class

    ''' <summary>
    ''' The chart areas, legends, series or titles of a chart, found by index.
    ''' </summary>
    Public Class ChartNamedElementCollection(Of T As ChartNamedElement)
        Inherits ObjectModel.Collection(Of T)
        Private ReadOnly theChart As Chart

        Friend Sub New(chart As Chart)
            theChart = chart
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As T)
            MyBase.InsertItem(index, item)
            item.SetOwner(theChart)
            theChart.Invalidate()
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            theChart.Invalidate()
        End Sub
    End Class

    ''' <summary>
    ''' 3D settings of a chart area; the stand-in draws flat.
    ''' </summary>
    Public Class ChartArea3DStyle
        Public Property Enable3D As Boolean
    End Class

    ''' <summary>
    ''' The place where series are drawn.
    ''' </summary>
    Public Class ChartArea
        Inherits ChartNamedElement
        Public Property BackColor As Color = Color.Empty
        Public Property BorderWidth As Integer = 1
        Public ReadOnly Property Area3DStyle As New ChartArea3DStyle
    End Class

    ''' <summary>
    ''' A title drawn above the chart.
    ''' </summary>
    Public Class Title
        Inherits ChartNamedElement
        Private theText As String = ""
        Public Property BackColor As Color = Color.Empty
        Public Property ForeColor As Color = Color.Black
        Public Property Font As New Font("Microsoft Sans Serif", 8.0!, FontStyle.Bold)

        Public Property Text As String
            Get
                Return theText
            End Get
            Set(value As String)
                theText = value
                Changed()
            End Set
        End Property
    End Class

    ''' <summary>
    ''' An entry of a legend: a color box and its text (Name).
    ''' </summary>
    Public Class LegendItem
        Public Property Name As String = ""
        Public Property Color As Color = Color.Empty
    End Class

    ''' <summary>
    ''' The entries of a legend; changing them repaints the chart.
    ''' </summary>
    Public Class LegendItemsCollection
        Inherits ObjectModel.Collection(Of LegendItem)
        Friend Owner As Legend

        Protected Overrides Sub InsertItem(index As Integer, item As LegendItem)
            MyBase.InsertItem(index, item)
            Owner.Changed()
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            Owner.Changed()
        End Sub
    End Class

    ''' <summary>
    ''' The legend drawn beside the chart: a title and the custom items, then the points of the
    ''' series shown in the legend.
    ''' </summary>
    Public Class Legend
        Inherits ChartNamedElement
        Private theTitle As String = ""
        Public Property BackColor As Color = Color.Empty
        Public Property BorderWidth As Integer = 1
        Public Property ItemColumnSpacing As Integer = 50
        Public Property TextWrapThreshold As Integer = 25
        Public Property Font As New Font("Microsoft Sans Serif", 8.0!)
        Public ReadOnly Property CustomItems As New LegendItemsCollection With {.Owner = Me}

        Public Property Title As String
            Get
                Return theTitle
            End Get
            Set(value As String)
                theTitle = value
                Changed()
            End Set
        End Property
    End Class

    ''' <summary>
    ''' One value of a series, with its label and its color.
    ''' </summary>
    Public Class DataPoint
        Public Property YValues As Double()
        Public Property Label As String = ""
        Public Property AxisLabel As String = ""
        Public Property Color As Color = Color.Empty

        ''' <summary>
        ''' A point with the values.
        ''' </summary>
        Public Sub New(ParamArray yValues As Double())
            Me.YValues = yValues
        End Sub
    End Class

    ''' <summary>
    ''' The points of a series.
    ''' </summary>
    Public Class DataPointCollection
        Inherits ObjectModel.Collection(Of DataPoint)
        Friend Owner As Series

        ''' <summary>
        ''' Adds a point with the Y values and returns it.
        ''' </summary>
        Public Overloads Function Add(ParamArray y As Double()) As DataPoint
            Dim thePoint As New DataPoint(y)
            Add(thePoint)
            Return thePoint
        End Function

        Protected Overrides Sub InsertItem(index As Integer, item As DataPoint)
            MyBase.InsertItem(index, item)
            Owner.Changed()
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            Owner.Changed()
        End Sub
    End Class

    ''' <summary>
    ''' A series of points drawn in a chart area.
    ''' </summary>
    Public Class Series
        Inherits ChartNamedElement
        Public Property ChartArea As String = ""
        Public Property ChartType As SeriesChartType = SeriesChartType.Pie
        Public Property IsVisibleInLegend As Boolean = True
        Public Property Legend As String = ""
        Public ReadOnly Property Points As New DataPointCollection With {.Owner = Me}
    End Class

End Namespace
