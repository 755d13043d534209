Option Explicit On
Option Strict On
''' <summary>A pro team, in udtTeam(1 To 100), with its farm team in udtFarm.</summary>
<Serializable()> Public Class TypeTeam
    Public booUse As Boolean
    Public intNumber As Short
    Public strName As String = ""
    Public strPassword As String = ""
    Public intDivision As Short
    Public intCoachID As Short
    Public lngFinance As Integer
    Public lngPayroll As Integer
    Public lngSpecialSalaryCap(1) As Integer
    Public sngMorale As Single
    Public intDraftOrder(250) As Short
    Public intWaiverPick(10) As Short
    ''' <summary>
    ''' The field initialiser only makes the array, and its elements stay Nothing until New runs.
    ''' </summary>
    Public udtLine(10) As TypeLine
    Public udtMessage(20) As TypeMessage
    Public udtFreeAgents(100) As TypeFreeAgent
    Public udtFarm As New TypeFarm
    ''' <summary>The GM's own list of this team's transactions.</summary>
    Public strGMTransaction As New List(Of String)
    ''' <summary>
    ''' One loop to 100 fills all three arrays. The If guards stop lines at 10 and messages at 20,
    ''' while free agents take every index from 0 to 100, so index 0 of each array is filled too.
    ''' </summary>
    Sub New()
        For intCount As Integer = 0 To 100
            If intCount <= 10 Then udtLine(intCount) = New TypeLine
            If intCount <= 20 Then udtMessage(intCount) = New TypeMessage
            udtFreeAgents(intCount) = New TypeFreeAgent
        Next
    End Sub
End Class
