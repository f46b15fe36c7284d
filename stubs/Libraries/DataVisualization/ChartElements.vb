' Stand-in for the chart elements of System.Windows.Forms.DataVisualization.Charting (Mono's copy
' of that assembly throws on use): named areas, series and titles, the X axis and the data points,
' with only the members the program sets. Each change redraws the chart it belongs to.
Namespace System.Windows.Forms.DataVisualization.Charting

    ''' <summary>
    ''' An element a chart holds by name.
    ''' </summary>
    Public MustInherit Class ChartNamedElement
        Public Property Name As String
        Friend Chart As Chart

        Friend Sub Redraw()
            If Chart IsNot Nothing Then Chart.Invalidate()
        End Sub
    End Class

    ''' <summary>
    ''' A chart's areas, series or titles, by index or by name.
    ''' </summary>
    Public Class ChartNamedElementCollection(Of T As ChartNamedElement)
        Inherits Global.System.Collections.ObjectModel.Collection(Of T)

        Private ReadOnly Owner As Chart

        Friend Sub New(ByVal owner As Chart)
            Me.Owner = owner
        End Sub

        Default Public Overloads ReadOnly Property Item(ByVal name As String) As T
            Get
                Dim found As T = Me.FirstOrDefault(Function(e) e.Name = name)
                If found Is Nothing Then Throw New ArgumentException("No chart element is named " & name & ".")
                Return found
            End Get
        End Property

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As T)
            MyBase.InsertItem(index, item)
            item.Chart = Owner
            Owner.Invalidate()
        End Sub
    End Class

    Public Class ChartArea
        Inherits ChartNamedElement

        Public Sub New()
            AxisX = New Axis With {.Area = Me}
        End Sub

        Public ReadOnly Property AxisX As Axis
    End Class

    ''' <summary>
    ''' Minimum and Maximum are NaN until set (then the data's range is used); an Interval of 0
    ''' spaces the labels by itself.
    ''' </summary>
    Public Class Axis
        Friend Area As ChartArea
        Private _minimum As Double = Double.NaN
        Private _maximum As Double = Double.NaN
        Private _interval As Double

        Public Property Minimum As Double
            Get
                Return _minimum
            End Get
            Set(value As Double)
                _minimum = value
                Area.Redraw()
            End Set
        End Property

        Public Property Maximum As Double
            Get
                Return _maximum
            End Get
            Set(value As Double)
                _maximum = value
                Area.Redraw()
            End Set
        End Property

        Public Property Interval As Double
            Get
                Return _interval
            End Get
            Set(value As Double)
                _interval = value
                Area.Redraw()
            End Set
        End Property
    End Class

    ''' <summary>
    ''' A column series, drawn in the area named by ChartArea.
    ''' </summary>
    Public Class Series
        Inherits ChartNamedElement

        Public Sub New()
            Points = New DataPointCollection(Me)
        End Sub

        Public Property ChartArea As String
        Public ReadOnly Property Points As DataPointCollection
    End Class

    Public Class DataPoint
        Public Property XValue As Double
        Public Property YValues As Double()
    End Class

    Public Class DataPointCollection
        Inherits Global.System.Collections.ObjectModel.Collection(Of DataPoint)

        Private ReadOnly Owner As Series

        Friend Sub New(ByVal owner As Series)
            Me.Owner = owner
        End Sub

        ''' <summary>
        ''' Adds a point; returns its index.
        ''' </summary>
        Public Function AddXY(ByVal xValue As Double, ByVal yValue As Double) As Integer
            Add(New DataPoint With {.XValue = xValue, .YValues = {yValue}})
            Owner.Redraw()
            Return Count - 1
        End Function
    End Class

    Public Class Title
        Inherits ChartNamedElement

        Public Property Text As String
    End Class

End Namespace
