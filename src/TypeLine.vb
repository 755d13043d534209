Option Explicit On
Option Strict On
''' <summary>
''' One game day's lines, in udtLine(1 To 10) of a team and of its farm. Skater slots hold a
''' player index, goalie slots a goalie index, and 0 is an empty slot.
''' </summary>
<Serializable()> Public Class TypeLine
    ''' <summary>
    ''' Even-strength forward units, indexed by line (1 to 4) and slot (1 to 3). The tests' line-ups
    ''' leave row and column 0 empty.
    ''' </summary>
    Public intNormalTrio(4, 3) As Short
    ''' <summary>
    ''' Defense pairs, indexed by line (1 to 4) and slot (1 to 2).
    ''' </summary>
    Public intNormalDuo(4, 2) As Short
    Public intNormalTrioTime(4) As Short
    Public intNormalDuoTime(4) As Short
    ''' <summary>
    ''' The Plan arrays have three slot columns even for pairs, while the Duo arrays have two.
    ''' </summary>
    Public intNormalTrioPlan(4, 3) As Short
    Public intNormalDuoPlan(4, 3) As Short
    Public intPPTrio(2, 3) As Short
    Public intPPDuo(2, 2) As Short
    Public intPPTrioTime(2) As Short
    Public intPPDuoTime(2) As Short
    Public intPPTrioPlan(2, 3) As Short
    Public intPPDuoPlan(2, 3) As Short
    Public intPKTrio(2, 3) As Short
    Public intPKDuo(2, 2) As Short
    Public intPKTrioTime(2) As Short
    Public intPKDuoTime(2) As Short
    Public intPKTrioPlan(2, 3) As Short
    Public intPKDuoPlan(2, 3) As Short
    Public int44Trio(2, 3) As Short
    Public int44Duo(2, 2) As Short
    Public int44TrioTime(2) As Short
    Public int44DuoTime(2) As Short
    Public int44TrioPlan(2, 3) As Short
    Public int44DuoPlan(2, 3) As Short
    Public intPK3Trio(2, 3) As Short
    Public intPK3Duo(2, 2) As Short
    Public intPK3TrioTime(2) As Short
    Public intPK3DuoTime(2) As Short
    Public intPK3TrioPlan(2, 3) As Short
    Public intPK3DuoPlan(2, 3) As Short
    ''' <summary>
    ''' Each last-minute unit is a single line: trio slots 1 to 3 and pair slots 1 to 2.
    ''' </summary>
    Public intLastMinOffTrio(3) As Short
    Public intLastMinOffDuo(2) As Short
    Public intLastMinDefTrio(3) As Short
    Public intLastMinDefDuo(2) As Short
    ''' <summary>
    ''' The tests fill slots 0 to 5 of both extra arrays, so index 0 is used here.
    ''' </summary>
    Public intExtraForward(5) As Short
    Public intExtraDefense(5) As Short
    Public intPenaltyShot(5) As Short
    Public intOTForward(10) As Short
    Public intOTDefense(5) As Short
    Public intStartGoaler As Short
    Public intBackUpGoaler As Short
    Public intThirdGoaler As Short
    Public intCoach(4, 2) As Short
    Public intCoachGoal(4) As Short
    Public intPullGoalerMinGoal As Short
    Public intPullGoalerMinPct As Short
    Public intRemoveGoaliesSecond As Short
    ''' <summary>The normal lines' forward slots, by line and position.</summary>
    Default Public ReadOnly Property Item(ByVal intLine As Integer, ByVal intPosition As Integer) As Short
        Get
            ' There is no bounds check here, so an index past (4, 3) raises
            ' IndexOutOfRangeException.
            Return intNormalTrio(intLine, intPosition)
        End Get
    End Property
End Class
