Option Explicit On
Option Strict On
''' <summary>A game of the pro or farm schedule, in udtProSchedule and udtFarmSchedule (1 To 5000).</summary>
<Serializable()> Public Class TypeSchedule
    Public booUse As Boolean
    Public intHomeTeam As Short
    Public intVisitorTeam As Short
End Class
