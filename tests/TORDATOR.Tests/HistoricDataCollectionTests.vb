Public Class HistoricDataCollectionTests

    <Fact>
    Public Sub Add_KeepsTheNewestPoints_ReadableByTheChartsFieldNames()
        Dim cash As New HistoricDataCollection With {.MaximumItems = 3}
        Dim start As New Date(2026, 1, 1)
        For i = 0 To 4
            cash.Add(start.AddSeconds(i), i * 100)
        Next
        cash.Add(start.AddSeconds(5), CObj("750"))     ' label text, as MainWindow passes it

        ' The chart reads the points by these names, so a rename must fail here.
        Dim read = Function(item As Object, field As String) item.GetType().GetProperty(field).GetValue(item)
        Assert.Equal({start.AddSeconds(3), start.AddSeconds(4), start.AddSeconds(5)},
                     cash.Select(Function(p) CDate(read(p, "theDate"))))
        Assert.Equal({300.0, 400.0, 750.0}, cash.Select(Function(p) CDbl(read(p, "theValue"))))
    End Sub
End Class
