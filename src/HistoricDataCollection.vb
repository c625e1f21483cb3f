''' <summary>
''' One point of the cash graph. The chart reads these properties by name (DataFieldX and DataFieldY).
''' </summary>
Public Class HistoricData
    Public Property theDate As Date
    Public Property theValue As Double
End Class

''' <summary>
''' The cash history that the chart draws, holding at most MaximumItems points, oldest first.
''' </summary>
Public Class HistoricDataCollection
    Inherits Collections.ObjectModel.ObservableCollection(Of HistoricData)

    Public Property MaximumItems As Integer

    Public Overloads Sub Add(ByVal theDate As Date, ByVal theValue As Double)
        Add(New HistoricData With {.theDate = theDate, .theValue = theValue})
        While Count > MaximumItems
            RemoveAt(0)
        End While
    End Sub
End Class
