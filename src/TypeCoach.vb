Option Explicit On
Option Strict On
''' <summary>A coach, in udtCoach. intTeam is the intNumber of the team that hired him.</summary>
<Serializable()> Public Class TypeCoach
    Public booUse As Boolean
    Public strName As String = ""
    Public intTeam As Short
    Public lngSalary As UInteger
End Class
