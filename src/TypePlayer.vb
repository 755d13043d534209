Option Explicit On
Option Strict On
''' <summary>
''' A skater, in udtPlayer(1 To 10000): a goalie's members and the positions C, LW, RW and D
''' (1 to 4), which are the default property.
''' </summary>
<Serializable()> Public Class TypePlayer
    Inherits TypeGoaler
    Private Position(4) As Boolean
    Default Public Shadows Property booPosition(ByVal intPosition As Integer) As Boolean
        Get
            Return Position(intPosition)
        End Get
        Set(ByVal Value As Boolean)
            Position(intPosition) = Value
        End Set
    End Property
End Class
