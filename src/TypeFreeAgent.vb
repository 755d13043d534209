Option Explicit On
Option Strict On
''' <summary>A team's contract offer to a free agent, in TypeTeam.udtFreeAgents(0 To 100).</summary>
<Serializable()> Public Class TypeFreeAgent
    Public booUse As Boolean
    Public intPlayerNumber As Short
    Public intTeam As Short
    Public intDuration As Short
    Public lngOffer As Integer
    Public lngBonus As Integer
    Public strComment As String = ""
End Class
