Option Explicit On
Option Strict On
''' <summary>
''' A player on waivers, in udtLeague.udtWaiver(1 To 100): intPlayer is a skater (1 to 10000) or
''' a goalie (10001 to 11000), intToTeam the team that claims him (0 while unclaimed).
''' </summary>
<Serializable()> Public Class TypeWaiver
    Public booUse As Boolean
    Public intPlayer As Short
    Public intToTeam As Short
End Class
