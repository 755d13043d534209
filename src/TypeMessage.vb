Option Explicit On
Option Strict On
''' <summary>A message on the league's board (0 To 100) or on a team's (0 To 20).</summary>
<Serializable()> Public Class TypeMessage
    Public booUse As Boolean
    Public dbTime As Date
    Public strTitle As String = ""
    Public strMessage As String = ""
    Public intAnswerNumber As Short
    Public intNumber As Short
    Public intTeam As Short
    Public strOwner As String = ""
End Class
