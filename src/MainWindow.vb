' Polls a game data file on a DispatcherTimer and copies its fields into labels, a fuel bar and a
' cash graph. Window_Loaded sets the graph up before the first UpdateData call and only then
' starts the timer, whose ticks repeat UpdateData. CashData is shared: it is the graph's items
' source, so each update appends a timestamped cash value and refreshes the plot. Closing the
' settings dialog restarts the timer so a changed interval is used.
Imports System.Windows.Input
Imports System.Windows.Threading

Partial Public Class MainWindow

    Dim clsEMData As New EMData        '----- Used to hold all our Elite Data
    ''' <summary>
    ''' Bound as the line series' items source in SetupGraph; its item limit is reassigned from
    ''' settings on every update.
    ''' </summary>
    Dim CashData As New HistoricDataCollection

    Public Sub SetupGraph()
        Dim aColorAxis As New Windows.Media.Color With {.R = 3, .G = 109, .B = 18, .A = 255}

        '--- Setup the axes for our content
        Dim aDateTimeX As New OxyPlot.Wpf.DateTimeAxis
        aDateTimeX.Position = OxyPlot.Axes.AxisPosition.Bottom
        aDateTimeX.TicklineColor = aColorAxis
        chtCashFlow.Axes.Add(aDateTimeX)

        ' AbsoluteMinimum of 0 stops the cash axis from being panned or zoomed below zero.
        Dim aLinearY As New OxyPlot.Wpf.LinearAxis With {.AbsoluteMinimum = 0,
                                                         .TicklineColor = aColorAxis}
        chtCashFlow.Axes.Add(aLinearY)

        '----- Setup the line used for data
        Dim aColor As New Windows.Media.Color With {.R = 3, .G = 209, .B = 18, .A = 255}

        Dim aCashLine As New OxyPlot.Wpf.LineSeries With {.StrokeThickness = 0.8,
                                                          .Color = aColor,
                                                          .MarkerFill = aColor,
                                                          .MarkerSize = 1,
                                                          .MarkerStroke = OxyPlot.OxyColors.White,
                                                          .MarkerStrokeThickness = 0,
                                                          .MarkerType = OxyPlot.MarkerType.Circle}
        ' The series reads each item's theDate and theValue properties by name, so those property
        ' names must stay in step with the strings below.
        aCashLine.ItemsSource = CashData
        aCashLine.DataFieldX = "theDate"
        aCashLine.DataFieldY = "theValue"
        chtCashFlow.Series.Add(aCashLine)
    End Sub

    Private Sub Settings_Click()
        Dim aSettingsWindow As New Settings
        aSettingsWindow.ShowDialog()
        ' ShowDialog blocks until the dialog closes, so the timer restarts only after any new
        ' interval has been saved.
        ReinitialiseTimer()
    End Sub

    Private Sub UpdateData()
        ' Any failure, such as a missing file or a fuel value without a slash, is swallowed; the
        ' assignments after the failing one are skipped and those labels keep their earlier
        ' values.
        Try
            With clsEMData
                Dim strFuels() As String                                '----- Used to hold our current fuel level and max fuel level

                '----- Set all the labels to the current values from the file
                .LoadFile(My.Settings.DataFile)
                lblName.Content = .Item(EMData.DataLine.PilotName)
                lblRank.Content = "Mil. Rank: " & .GetMilRank(.Item(EMData.DataLine.MilitaryRank)) &
                                    ", Civ. Rank: " & .GetCivRank(.Item(EMData.DataLine.CivilianSkillRating))
                lblSystem.Content = .Item(EMData.DataLine.LocalSystemName)
                lblPositionSX.Content = "SX: " & .Item(EMData.DataLine.PlayerPositionSX)
                lblPositionSY.Content = "SY: " & .Item(EMData.DataLine.PlayerPositionSY)
                lblPositionSZ.Content = "SZ: " & .Item(EMData.DataLine.PlayerPositionSZ)
                lblPositionX.Content = "X: " & .Item(EMData.DataLine.PlayerPositionX)
                lblPositionY.Content = "Y: " & .Item(EMData.DataLine.PlayerPositionY)
                lblPositionZ.Content = "Z: " & .Item(EMData.DataLine.PlayerPositionZ)

                '------ Split our fuel line into two parts - current and capacity - and setup bar values
                strFuels = Split(.Item(EMData.DataLine.Fuel), "/")
                pgrFuel.Maximum = strFuels(1)
                pgrFuel.Value = strFuels(0)
                If strFuels(0) < (strFuels(1) * 0.2) Then
                    lblFuelActual.Foreground = Windows.Media.Brushes.Red
                ElseIf strFuels(0) < (strFuels(1) * 0.4) Then
                    lblFuelActual.Foreground = Windows.Media.Brushes.Yellow
                Else
                    lblFuelActual.Foreground = Windows.Media.Brushes.White
                End If
                lblFuelActual.Content = .Item(EMData.DataLine.Fuel)


                lblCargoBay1.Content = "Bay 1: " & .Item(EMData.DataLine.CargoBay1)
                lblCargoBay2.Content = "Bay 2: " & .Item(EMData.DataLine.CargoBay2)
                lblCargoBay3.Content = "Bay 3: " & .Item(EMData.DataLine.CargoBay3)
                lblCargoBay4.Content = "Bay 4: " & .Item(EMData.DataLine.CargoBay4)
                lblCargoBay5.Content = "Bay 5: " & .Item(EMData.DataLine.CargoBay5)

                CashData.MaximumItems = My.Settings.MaxGraphItems
                lblCashActual.Content = .Item(EMData.DataLine.Cash)
                ' The cash point takes its value from the label content, the raw text from the
                ' file, stamped with the local time.
                CashData.Add(DateAndTime.Now, lblCashActual.Content)
                ' Passing True makes the plot re-read the series data, so the newly added point is
                ' drawn.
                chtCashFlow.RefreshPlot(True)
            End With
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ReinitialiseTimer()
        Try
            dispatcherTimer.Stop()
            ' UpdateInterval is read as whole seconds; a setting of 5 gives a five-second tick.
            dispatcherTimer.Interval = New TimeSpan(0, 0, My.Settings.UpdateInterval)
            dispatcherTimer.Start()
        Catch ex As Exception
            MsgBox("Error setting up timer: " & ex.Message, vbExclamation)
        End Try
    End Sub

    Private Sub SetupTimer()
        Try
            ' The Tick handler is attached only here; ReinitialiseTimer does not re-add it, so
            ' calling SetupTimer more than once would run UpdateData twice per tick.
            AddHandler dispatcherTimer.Tick, AddressOf dispatcherTimer_Tick
            dispatcherTimer.Interval = New TimeSpan(0, 0, My.Settings.UpdateInterval)
            dispatcherTimer.Start()
        Catch ex As Exception
            MsgBox("Error setting up timer: " & ex.Message, vbExclamation)
        End Try
    End Sub

    Private Sub Window_Loaded(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles MyBase.Loaded
        Me.Title = "TORDATOR v" & Common.ProgVersion & ". Right-click on an item for settings"
        Common.progSettingsUpgrade()

        ' The graph is built first so the initial cash point lands in an already bound series.
        SetupGraph()
        clsEMData.DataFile = My.Settings.DataFile
        UpdateData()
        ' Asks WPF to re-evaluate command CanExecute states now that the data has changed.
        CommandManager.InvalidateRequerySuggested()
        SetupTimer()
    End Sub

    ''' <summary>
    ''' Created on the UI thread, so its Tick runs on that thread's dispatcher and may update
    ''' controls directly.
    ''' </summary>
    Dim dispatcherTimer As New DispatcherTimer

    Public Sub dispatcherTimer_Tick(ByVal sender As Object, ByVal e As EventArgs)
        UpdateData()
        CommandManager.InvalidateRequerySuggested()
    End Sub
End Class
