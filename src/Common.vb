Module Common

    '----- The program's assembly version, shown in the main window's title
    Public ReadOnly Property ProgVersion As String
        Get
            Return Reflection.Assembly.GetExecutingAssembly.GetName.Version.ToString
        End Get
    End Property

    '----- On the first start of a new version, carry the settings over from the previous one
    Public Sub progSettingsUpgrade()
        If My.Settings.UpgradeRequired Then
            My.Settings.Upgrade()
            My.Settings.UpgradeRequired = False
            My.Settings.Save()
        End If
    End Sub
End Module
