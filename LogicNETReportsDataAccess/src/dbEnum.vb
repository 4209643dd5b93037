''' <summary>
''' Holds dbIndicator, an enumeration of sixteen values: None, Up, Down, Equality, Alert, Critical
''' and Smiley1 through Smiley10.
''' </summary>
Public Class dbEnum
    Public Enum dbIndicator
        None
        Up
        Down
        Equality
        Alert
        Critical
        Smiley1
        Smiley2
        Smiley3
        Smiley4
        Smiley5
        Smiley6
        Smiley7
        Smiley8
        Smiley9
        Smiley10

    End Enum
End Class
