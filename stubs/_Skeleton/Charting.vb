' Stands in for System.Windows.Forms.DataVisualization.Charting (pie charts of the metric windows).
' Scaffold: placeholder declarations only, replaced as a whole by the real stand-in.

Namespace System.Windows.Forms.DataVisualization.Charting

    ''' <summary>Colour palettes.</summary>
    Public Enum ChartColorPalette
        None = 0
        Bright = 1
        Pastel = 7
    End Enum

    ''' <summary>Kinds of series.</summary>
    Public Enum SeriesChartType
        Column = 10
        Pie = 17
    End Enum

    ''' <summary>Items kept by name.</summary>
    Public Class NamedCollection(Of T)
        Inherits ObjectModel.Collection(Of T)
        ''' <summary>Item of a name.</summary>
        Default Public Overloads ReadOnly Property Item(theName As String) As T
            Get
                Throw New NotImplementedException()
            End Get
        End Property
    End Class

    ''' <summary>A chart control.</summary>
    Public Class Chart
        Inherits Control
        Implements Global.System.ComponentModel.ISupportInitialize
        ''' <summary>Border colour.</summary>
        Public Property BorderlineColor As Color
        ''' <summary>Border width.</summary>
        Public Property BorderlineWidth As Integer
        ''' <summary>Palette.</summary>
        Public Property Palette As ChartColorPalette
        ''' <summary>Areas.</summary>
        Public ReadOnly Property ChartAreas As New NamedCollection(Of ChartArea)
        ''' <summary>Legends.</summary>
        Public ReadOnly Property Legends As New NamedCollection(Of Legend)
        ''' <summary>Series.</summary>
        Public ReadOnly Property Series As New NamedCollection(Of Series)
        ''' <summary>Titles.</summary>
        Public ReadOnly Property Titles As New NamedCollection(Of Title)
        ''' <summary>Gives the points the palette colours.</summary>
        Public Sub ApplyPaletteColors()
            Throw New NotImplementedException()
        End Sub
        ''' <summary>Starts the designer initialisation.</summary>
        Public Sub BeginInit() Implements Global.System.ComponentModel.ISupportInitialize.BeginInit
        End Sub
        ''' <summary>Ends the designer initialisation.</summary>
        Public Sub EndInit() Implements Global.System.ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>3D style of an area.</summary>
    Public Class ChartArea3DStyle
        ''' <summary>3D drawing.</summary>
        Public Property Enable3D As Boolean
    End Class

    ''' <summary>An area of a chart.</summary>
    Public Class ChartArea
        ''' <summary>Name.</summary>
        Public Property Name As String
        ''' <summary>Back colour.</summary>
        Public Property BackColor As Color
        ''' <summary>Border width.</summary>
        Public Property BorderWidth As Integer
        ''' <summary>3D style.</summary>
        Public ReadOnly Property Area3DStyle As New ChartArea3DStyle
    End Class

    ''' <summary>A legend.</summary>
    Public Class Legend
        ''' <summary>Name.</summary>
        Public Property Name As String
        ''' <summary>Title.</summary>
        Public Property Title As String
        ''' <summary>Back colour.</summary>
        Public Property BackColor As Color
        ''' <summary>Border width.</summary>
        Public Property BorderWidth As Integer
        ''' <summary>Column spacing.</summary>
        Public Property ItemColumnSpacing As Integer
        ''' <summary>Wrap threshold.</summary>
        Public Property TextWrapThreshold As Integer
        ''' <summary>Own items.</summary>
        Public ReadOnly Property CustomItems As New ObjectModel.Collection(Of LegendItem)
    End Class

    ''' <summary>An item of a legend.</summary>
    Public Class LegendItem
        ''' <summary>Name.</summary>
        Public Property Name As String
        ''' <summary>Colour.</summary>
        Public Property Color As Color
    End Class

    ''' <summary>A title.</summary>
    Public Class Title
        ''' <summary>Name.</summary>
        Public Property Name As String
        ''' <summary>Text.</summary>
        Public Property Text As String
        ''' <summary>Back colour.</summary>
        Public Property BackColor As Color
    End Class

    ''' <summary>A series.</summary>
    Public Class Series
        ''' <summary>Name.</summary>
        Public Property Name As String
        ''' <summary>Area name.</summary>
        Public Property ChartArea As String
        ''' <summary>Legend name.</summary>
        Public Property Legend As String
        ''' <summary>Kind.</summary>
        Public Property ChartType As SeriesChartType
        ''' <summary>Shown in the legend.</summary>
        Public Property IsVisibleInLegend As Boolean
        ''' <summary>Points.</summary>
        Public ReadOnly Property Points As New DataPointCollection
    End Class

    ''' <summary>Points of a series.</summary>
    Public Class DataPointCollection
        Inherits ObjectModel.Collection(Of DataPoint)
        ''' <summary>Adds a point of a value.</summary>
        Public Overloads Function Add(ParamArray theValues As Double()) As DataPoint
            Throw New NotImplementedException()
        End Function
    End Class

    ''' <summary>A point.</summary>
    Public Class DataPoint
        ''' <summary>Colour.</summary>
        Public Property Color As Color
        ''' <summary>Label.</summary>
        Public Property Label As String
        ''' <summary>Axis label.</summary>
        Public Property AxisLabel As String
    End Class

End Namespace
