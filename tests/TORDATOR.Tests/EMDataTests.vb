''' <summary>
''' Checks EMData against status files written to a temporary file, showing that each load replaces
''' the lines read before and that a missing file throws. It also checks that rank numbers 0 to 7
''' become names while any other value comes back as given.
''' </summary>
Public Class EMDataTests

    Private Shared Function StatusLines(name As String, x As String, fuel As String, cash As String) As String()
        ' The entries follow the DataLine order, so x lands at index 7 (PlayerPositionX), fuel at
        ' 10 and cash at 16.
        Return {name, "2", "5", "Lave", "1", "2", "3", x, "-8.5", "9", fuel, "Food", "Gold", "", "", "", cash}
    End Function

    <Fact>
    Public Sub LoadFile_ReadsTheFileAsItIsNow()
        Dim file = IO.Path.GetTempFileName()
        Try
            Dim data As New EMData
            IO.File.WriteAllLines(file, StatusLines("Jameson", "120.5", "18/90", "1000"))
            data.LoadFile(file)
            Assert.Equal("Jameson", data.Item(EMData.DataLine.PilotName))
            Assert.Equal("120.5", data.Item(EMData.DataLine.PlayerPositionX))
            Assert.Equal("18/90", data.Item(EMData.DataLine.Fuel))
            Assert.Equal("1000", data.Item(EMData.DataLine.Cash))

            ' Reloading the same file with new values proves LoadFile replaces the earlier lines.
            IO.File.WriteAllLines(file, StatusLines("Jameson", "130", "4/90", "1250"))
            data.LoadFile(file)
            Assert.Equal("130", data.Item(EMData.DataLine.PlayerPositionX))
            Assert.Equal("4/90", data.Item(EMData.DataLine.Fuel))
            Assert.Equal("1250", data.Item(EMData.DataLine.Cash))

            ' UpdateData's catch relies on a missing file throwing.
            Assert.ThrowsAny(Of IO.IOException)(Sub() data.LoadFile(file & ".missing"))
        Finally
            IO.File.Delete(file)
        End Try
    End Sub

    <Fact>
    Public Sub Ranks_NameKnownNumbers_AndPassOthersThrough()
        Dim data As New EMData
        Assert.Equal("Recruit", data.GetMilRank("0"))
        Assert.Equal("Admiral", data.GetMilRank("7"))
        Assert.Equal("Merchant", data.GetCivRank("3"))
        ' "8" is one past the last table index, 7; "-1" fails the lower bound; "Elite" does not
        ' parse. Each comes back unchanged.
        Assert.Equal("8", data.GetMilRank("8"))
        Assert.Equal("-1", data.GetCivRank("-1"))
        Assert.Equal("Elite", data.GetCivRank("Elite"))
    End Sub
End Class
