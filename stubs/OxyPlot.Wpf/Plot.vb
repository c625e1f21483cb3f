' Stand-in for the OxyPlot.Wpf chart control, which NuGet does not serve here: it holds what
' MainWindow sets and hands the work to OxyPlot.Core's PlotModel. It draws nothing; drawing is a
' renderer's work and is not rebuilt.

Public Class Plot
    Inherits Control

    Public ReadOnly Property Axes As New Collection(Of Axis)
    Public ReadOnly Property Series As New Collection(Of LineSeries)
    Public Property ActualModel As PlotModel

    '----- Builds a PlotModel from the axes and series and lets OxyPlot.Core update it
    Public Sub RefreshPlot(updateData As Boolean)
        Dim model As New PlotModel
        For Each anAxis In Axes
            model.Axes.Add(anAxis.ToModel())
        Next
        For Each aLine In Series
            model.Series.Add(aLine.ToModel())
        Next
        ' The stub only updates the model and shows nothing on screen. The real OxyPlot.Wpf
        ' control renders the chart after updating.
        CType(model, IPlotModel).Update(updateData)
        ActualModel = model
    End Sub

    Friend Shared Function ToOxyColor(aColor As Color) As OxyColor
        Return OxyColor.FromArgb(aColor.A, aColor.R, aColor.G, aColor.B)
    End Function
End Class

''' <summary>
''' Only these three settings reach the OxyPlot.Core axis in this stub. The real OxyPlot.Wpf axis
''' also forwards others, such as Title, Minimum and Maximum.
''' </summary>
Public MustInherit Class Axis
    Public Property Position As Global.OxyPlot.Axes.AxisPosition = Global.OxyPlot.Axes.AxisPosition.Left
    Public Property TicklineColor As Color = Colors.Black
    Public Property AbsoluteMinimum As Double = Double.MinValue

    Protected MustOverride Function CreateModel() As Global.OxyPlot.Axes.Axis

    Friend Function ToModel() As Global.OxyPlot.Axes.Axis
        Dim anAxis = CreateModel()
        anAxis.Position = Position
        anAxis.TicklineColor = Plot.ToOxyColor(TicklineColor)
        anAxis.AbsoluteMinimum = AbsoluteMinimum
        Return anAxis
    End Function
End Class

Public Class DateTimeAxis
    Inherits Axis

    Protected Overrides Function CreateModel() As Global.OxyPlot.Axes.Axis
        Return New Global.OxyPlot.Axes.DateTimeAxis
    End Function
End Class

Public Class LinearAxis
    Inherits Axis

    Protected Overrides Function CreateModel() As Global.OxyPlot.Axes.Axis
        Return New Global.OxyPlot.Axes.LinearAxis
    End Function
End Class

'----- OxyPlot.Core reads each point from the items' DataFieldX and DataFieldY properties
Public Class LineSeries
    Public Property ItemsSource As IEnumerable
    Public Property Color As Color
    Public Property MarkerFill As Color
    Public Property MarkerStroke As OxyColor
    Public Property StrokeThickness As Double
    Public Property MarkerSize As Double
    Public Property MarkerStrokeThickness As Double
    Public Property MarkerType As MarkerType
    Public Property DataFieldX As String
    Public Property DataFieldY As String

    Friend Function ToModel() As Global.OxyPlot.Series.LineSeries
        Return New Global.OxyPlot.Series.LineSeries With {.ItemsSource = ItemsSource,
                                                          .Color = Plot.ToOxyColor(Color),
                                                          .MarkerFill = Plot.ToOxyColor(MarkerFill),
                                                          .MarkerStroke = MarkerStroke,
                                                          .StrokeThickness = StrokeThickness,
                                                          .MarkerSize = MarkerSize,
                                                          .MarkerStrokeThickness = MarkerStrokeThickness,
                                                          .MarkerType = MarkerType,
                                                          .DataFieldX = DataFieldX,
                                                          .DataFieldY = DataFieldY}
    End Function
End Class
