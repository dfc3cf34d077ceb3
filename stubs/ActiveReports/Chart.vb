' Stand-in for DataDynamics.ActiveReports.Chart and .Chart.Graphics (ActiveReports charts): series of
' data points with the properties the project sets. Nothing is drawn; a report run lists the points.
Imports System.Collections.ObjectModel

Namespace DataDynamics.ActiveReports.Chart

    Public Enum ChartType
        Area = 0
        Area3D = 1
        Bar2D = 2
        Bar3D = 3
        BarY = 4
        Column = 5
        Doughnut = 6
        Doughnut3D = 7
        Line = 8
        Line2D = 9
        Line3D = 10
        Pie = 11
        Pie2D = 12
        Point = 13
        StackedBar = 14
        StackedArea = 15
        Bar = 16
        AreaLine = 17
    End Enum

    Public Enum ColorPalette
        None = 0
        [Default] = 1
        Iceberg = 2
        Springtime = 3
        Cascade = 4
        Confetti = 5
        Autumn = 6
        Colors = 7
        Monochromatic = 8
    End Enum

    ''' <summary>A list of Y values that grows when an index past its end is set.</summary>
    Public Class DoubleArray
        Inherits Collection(Of Double)

        Default Public Overloads Property Item(ByVal index As Integer) As Double
            Get
                Return MyBase.Item(index)
            End Get
            Set(ByVal value As Double)
                While Count <= index
                    Add(0)
                End While
                MyBase.Item(index) = value
            End Set
        End Property

        Public Overrides Function ToString() As String
            Return String.Join(", ", Me.Select(Function(d) d.ToString()).ToArray())
        End Function
    End Class

    Public Class BackdropItem
        Public Sub New(ByVal color As Color)
            Me.Color = color
        End Sub

        Public Property Color() As Color
    End Class

    Public Class DataPoint
        Private ReadOnly _yValues As New DoubleArray

        Public Property XValue() As Object
        Public Property LegendText() As String = ""
        Public Property Backdrop() As BackdropItem
        Public Property DisplayInLegend() As Boolean = True

        Public Property YValues() As DoubleArray
            Get
                Return _yValues
            End Get
            Set(ByVal value As DoubleArray)
                _yValues.Clear()
                If value IsNot Nothing Then
                    For Each d As Double In value
                        _yValues.Add(d)
                    Next
                End If
            End Set
        End Property
    End Class

    Public Class DataPointCollection
        Inherits Collection(Of DataPoint)

        Default Public Overloads ReadOnly Property Item(ByVal index As Integer) As DataPoint
            Get
                ' A chart's layout gives it its points (one per day or hour); a chart made without them has them on use.
                While Count <= index
                    Add(New DataPoint)
                End While
                Return MyBase.Item(index)
            End Get
        End Property

        Public Function AddXY(ByVal xValue As Object, ByVal ParamArray yValues As Double()) As DataPoint
            Dim p As New DataPoint
            p.XValue = xValue
            For Each y As Double In yValues
                p.YValues.Add(y)
            Next
            Add(p)
            Return p
        End Function
    End Class

    Public Class Legend
        Public Property Visible() As Boolean = True
    End Class

    Public Class Axis
        Public Property Title() As String = ""
        Public Property Visible() As Boolean = True
        Public Property LabelsVisible() As Boolean = True
    End Class

    Public Class Projection
        Public Property ProjectionDY() As Single
    End Class

    Public Class ChartArea
        Private ReadOnly _projection As New Projection
        Public ReadOnly Property Projection() As Projection
            Get
                Return _projection
            End Get
        End Property
    End Class

    Public Class Series
        Private ReadOnly _points As New DataPointCollection
        Private ReadOnly _legend As New Legend
        Private ReadOnly _chartArea As New ChartArea
        Private ReadOnly _axisX As New Axis

        Public Property Type() As ChartType = ChartType.Bar2D
        Public Property ColorPalette() As ColorPalette
        Public Property ValueMemberX() As String = ""
        Public Property ValueMembersY() As String = ""

        Public ReadOnly Property Points() As DataPointCollection
            Get
                Return _points
            End Get
        End Property

        Public ReadOnly Property Legend() As Legend
            Get
                Return _legend
            End Get
        End Property

        Public ReadOnly Property ChartArea() As ChartArea
            Get
                Return _chartArea
            End Get
        End Property

        Public ReadOnly Property AxisX() As Axis
            Get
                Return _axisX
            End Get
        End Property
    End Class

    Public Class SeriesCollection
        Inherits Collection(Of Series)

        Default Public Overloads ReadOnly Property Item(ByVal index As Integer) As Series
            Get
                ' A chart's layout gives it its series; a chart made without one has a first series on use.
                While Count <= index
                    Add(New Series)
                End While
                Return MyBase.Item(index)
            End Get
        End Property
    End Class

End Namespace

Namespace DataDynamics.ActiveReports.Chart.Graphics

    Public Class Backdrop
        Public Sub New(ByVal color As Color)
            Me.Color = color
        End Sub

        Public Property Color() As Color

        Public Shared Widening Operator CType(ByVal backdrop As Backdrop) As BackdropItem
            If backdrop Is Nothing Then Return Nothing
            Return New BackdropItem(backdrop.Color)
        End Operator
    End Class

End Namespace
