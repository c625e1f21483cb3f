''' <summary>
''' Holds the pilot's status as read from the text file that the game writes, one value a line.
''' </summary>
Public Class EMData

    '----- Each value is the zero-based line number in the data file
    Public Enum DataLine
        PilotName
        MilitaryRank
        CivilianSkillRating
        LocalSystemName
        PlayerPositionSX
        PlayerPositionSY
        PlayerPositionSZ
        PlayerPositionX
        PlayerPositionY
        PlayerPositionZ
        Fuel
        CargoBay1
        CargoBay2
        CargoBay3
        CargoBay4
        CargoBay5
        Cash
    End Enum

    Private Shared ReadOnly MilRanks() As String = {"Recruit", "Ensign", "Lieutenant", "Lieutenant Commander",
                                                    "Commander", "Captain", "Commodore", "Admiral"}
    Private Shared ReadOnly CivRanks() As String = {"Novice", "Apprentice", "Trader", "Merchant",
                                                    "Broker", "Entrepreneur", "Magnate", "Tycoon"}

    Private strLines() As String                '----- The lines of the file as last read

    Public Property DataFile As String

    '----- Reads the file anew; a missing or unreadable file throws and keeps what was read before
    Public Sub LoadFile(ByVal file As String)
        strLines = IO.File.ReadAllLines(file)
    End Sub

    Public ReadOnly Property Item(ByVal line As DataLine) As String
        Get
            Return strLines(line)
        End Get
    End Property

    Public Function GetMilRank(ByVal value As String) As String
        Return GetRank(MilRanks, value)
    End Function

    Public Function GetCivRank(ByVal value As String) As String
        Return GetRank(CivRanks, value)
    End Function

    '----- The rank's name for a number in the table, else the value as it was given
    Private Shared Function GetRank(ByVal names() As String, ByVal value As String) As String
        Dim index As Integer
        If Integer.TryParse(value, index) AndAlso index >= 0 AndAlso index < names.Length Then
            Return names(index)
        End If
        Return value
    End Function
End Class
