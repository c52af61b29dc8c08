' Plain stand-in for System.Windows.Forms.DataVisualization.Charting (the chart renderer; Mono's
' build of that assembly throws NotImplementedException). Only the members the screens use: a
' Chart control holding its chart areas, legends and series, the series' points and the settings
' the screens give them. It keeps what it is given and draws nothing.

Imports System.Drawing

Namespace System.Windows.Forms.DataVisualization.Charting

    ''' <summary>The chart control: areas, legends and series by name or position.</summary>
    Public Class Chart
        Inherits System.Windows.Forms.Control
        Implements System.ComponentModel.ISupportInitialize

        Public ReadOnly Property ChartAreas As New NamedList(Of ChartArea)
        Public ReadOnly Property Legends As New NamedList(Of Legend)
        Public ReadOnly Property Series As New SeriesCollection
        Public ReadOnly Property Printing As New PrintingManager(Me)

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>Anything in a chart that has a name.</summary>
    Public MustInherit Class ChartNamedElement
        Public Property Name As String = ""
    End Class

    ''' <summary>A list of chart elements, indexed by position or by name.</summary>
    Public Class NamedList(Of T As ChartNamedElement)
        Inherits System.Collections.ObjectModel.Collection(Of T)

        Default Public Overloads ReadOnly Property Item(ByVal name As String) As T
            Get
                For Each e As T In Me
                    If String.Equals(e.Name, name, StringComparison.OrdinalIgnoreCase) Then Return e
                Next
                Throw New ArgumentException("No chart element named " & name)
            End Get
        End Property
    End Class

    ''' <summary>The chart's series; Add(name) makes a new series of that name.</summary>
    Public Class SeriesCollection
        Inherits NamedList(Of Series)

        Public Overloads Function Add(ByVal name As String) As Series
            Dim s As New Series With {.Name = name}
            Add(s)
            Return s
        End Function
    End Class

    Public Class ChartArea
        Inherits ChartNamedElement
        Public ReadOnly Property AxisX As New Axis
        Public ReadOnly Property AxisX2 As New Axis
        Public ReadOnly Property AxisY As New Axis
        Public ReadOnly Property AxisY2 As New Axis
        Public ReadOnly Property InnerPlotPosition As New ElementPosition
        Public ReadOnly Property Position As New ElementPosition
    End Class

    Public Class Axis
        Public Property Interval As Double
        Public Property IsLabelAutoFit As Boolean = True
        Public Property Maximum As Double = Double.NaN
        Public Property Minimum As Double = Double.NaN
        Public ReadOnly Property LabelStyle As New LabelStyle
        Public ReadOnly Property MajorGrid As New Grid
    End Class

    Public Class LabelStyle
        Public Property Angle As Integer
    End Class

    Public Class Grid
        Public Property Enabled As Boolean = True
    End Class

    ''' <summary>Position and size in percent of the chart.</summary>
    Public Class ElementPosition
        Public Property Auto As Boolean = True
        Public Property X As Single
        Public Property Y As Single
        Public Property Width As Single
        Public Property Height As Single
    End Class

    Public Class Legend
        Inherits ChartNamedElement
    End Class

    Public Class Series
        Inherits ChartNamedElement
        Private ReadOnly Attributes As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

        Public Property ChartArea As String = ""
        Public Property Legend As String = ""
        Public Property IsValueShownAsLabel As Boolean
        Public Property LabelAngle As Integer
        Public Property LabelForeColor As Color = Color.Black
        Public ReadOnly Property SmartLabelStyle As New SmartLabelStyle
        Public ReadOnly Property Points As New DataPointCollection

        ''' <summary>A custom attribute of the series, e.g. ("BarLabelStyle") = "Center".</summary>
        Default Public Property Item(ByVal name As String) As String
            Get
                Dim v As String = Nothing
                Return If(Attributes.TryGetValue(name, v), v, "")
            End Get
            Set(ByVal value As String)
                Attributes(name) = value
            End Set
        End Property
    End Class

    Public Class SmartLabelStyle
        Public Property Enabled As Boolean = True
    End Class

    Public Class DataPoint
        Public Property AxisLabel As String = ""
        Public Property YValues As Double()
    End Class

    Public Class DataPointCollection
        Inherits System.Collections.ObjectModel.Collection(Of DataPoint)

        ''' <summary>Adds a point with its X value as the label and its Y value as a number.</summary>
        Public Function AddXY(ByVal xValue As Object, ByVal yValue As Object) As Integer
            Add(New DataPoint With {.AxisLabel = CStr(If(xValue, "")), .YValues = New Double() {Convert.ToDouble(If(yValue, 0))}})
            Return Count - 1
        End Function
    End Class

    ''' <summary>Printing of the chart: its own PrintDocument; the chart paints nothing.</summary>
    Public Class PrintingManager
        Private ReadOnly Owner As Chart
        Public ReadOnly Property PrintDocument As New System.Drawing.Printing.PrintDocument

        Public Sub New(ByVal chart As Chart)
            Owner = chart
        End Sub

        Public Sub PrintPaint(ByVal graphics As Graphics, ByVal position As Rectangle)
        End Sub
    End Class
End Namespace
