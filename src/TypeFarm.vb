Option Explicit On
Option Strict On
''' <summary>The farm team of a pro team (TypeTeam.udtFarm).</summary>
<Serializable()> Public Class TypeFarm
    Public strName As String = ""
    Public intDivision As Short
    Public intCoachID As Short
    Public lngPayroll As Integer
    Public booFullFarm As Boolean
    Public sngMorale As Single
    ''' <summary>
    ''' The constructor fills every slot, 0 to 10, with a new TypeLine, so a freshly built farm team
    ''' never holds a Nothing line.
    ''' </summary>
    Public udtLine(10) As TypeLine
    Sub New()
        For intCount As Integer = 0 To 10
            udtLine(intCount) = New TypeLine
        Next
    End Sub
End Class
