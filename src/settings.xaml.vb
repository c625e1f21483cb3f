' A settings window that loads the stored data-file path, update interval and graph-item limit
' into a text box and two sliders when it opens. Button1 writes them back and saves, Button2
' closes without saving, and Button3 fills the path from an open-file dialog. Slider movements are
' echoed to labels.
Imports Microsoft.Win32

''' <summary>
''' Interaction logic for Settings.xaml
''' </summary>
Partial Public Class Settings
    Private Sub LoadSettings()
        ' If one assignment fails, execution moves to the next line, so the remaining settings
        ' still load.
        On Error Resume Next
        TextBox1.Text = My.Settings.DataFile
        Slider1.Value = My.Settings.UpdateInterval
        Slider2.Value = My.Settings.MaxGraphItems
    End Sub
    Private Sub SaveSettings()
        On Error Resume Next
        My.Settings.DataFile = TextBox1.Text
        ' CInt rounds the slider's Double to the nearest integer, with ties going to even, so 2.5
        ' is stored as 2.
        My.Settings.UpdateInterval = CInt(Slider1.Value)
        My.Settings.MaxGraphItems = CInt(Slider2.Value)
        ' Save still runs even if an earlier assignment failed, so it persists whichever values
        ' were set.
        My.Settings.Save()
    End Sub

    Private Sub Window_Loaded(sender As Object, e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        LoadSettings()
    End Sub

    Private Sub Button1_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles Button1.Click
        SaveSettings()
        Me.Close()
    End Sub

    Private Sub Button2_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub Button3_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles Button3.Click
        Try
            Dim dlg = New OpenFileDialog
            dlg.FileName = "savedata" ' Default file name
            dlg.DefaultExt = ".txt" ' Default file extension
            dlg.Filter = "Text documents (.txt)|*.txt|All files (.*)|*.*" ' Filter files by extension

            ' Show open file dialog box
            Dim result As Boolean = CBool(dlg.ShowDialog())

            ' Process open file dialog box results 
            If result = True Then
                ' Open document 
                TextBox1.Text = dlg.FileName
            End If
        Catch ex As Exception
            MsgBox("Error setting data file: " & ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Private Sub Slider1_ValueChanged(sender As Object, e As System.Windows.RoutedPropertyChangedEventArgs(Of Double)) Handles Slider1.ValueChanged
        On Error Resume Next
        ' This also fires when LoadSettings sets the slider, so the label shows the loaded value.
        lblUpdateInterval.Content = Slider1.Value
    End Sub

    Private Sub Slider2_ValueChanged(sender As Object, e As System.Windows.RoutedPropertyChangedEventArgs(Of Double)) Handles Slider2.ValueChanged
        On Error Resume Next
        lblMaxGraphItems.Content = Slider2.Value
    End Sub
End Class
