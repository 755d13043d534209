Option Explicit On
Option Strict On
Public Class LinesTests
    Inherits League

    ''' <summary>
    ''' AddSquad gives team 1 skaters 1 to 32 and goalies 1 to 4, which is more than the lines use.
    ''' </summary>
    Public Sub New()
        SetRules()
        udtLeague.intPullGoalerMax = 120
        AddSquad(1, 1, 32, 1)
    End Sub

    ''' <summary>
    ''' A valid line-up: forwards 1 to 12 and defensemen 13 to 20 in the normal lines, the first
    ''' of them in the special teams, goalies 1 and 2, sound times and strategies.
    ''' </summary>
    Private Shared Sub FillLines(udt As TypeLine)
        With udt
            For intX As Short = 1 To 4
                For intY As Short = 1 To 3
                    .intNormalTrio(intX, intY) = CShort((intX - 1) * 3 + intY)
                    If intX <= 2 Then
                        .intPPTrio(intX, intY) = CShort((intX - 1) * 3 + intY) : .intPKTrio(intX, intY) = .intPPTrio(intX, intY)
                        .int44Trio(intX, intY) = .intPPTrio(intX, intY) : .intPK3Trio(intX, intY) = .intPPTrio(intX, intY)
                    End If
                Next
                For intY As Short = 1 To 2
                    .intNormalDuo(intX, intY) = CShort(12 + (intX - 1) * 2 + intY)
                    If intX <= 2 Then
                        .intPPDuo(intX, intY) = .intNormalDuo(intX, intY) : .intPKDuo(intX, intY) = .intNormalDuo(intX, intY)
                        .int44Duo(intX, intY) = .intNormalDuo(intX, intY) : .intPK3Duo(intX, intY) = .intNormalDuo(intX, intY)
                    End If
                Next
            Next
            For intX As Short = 1 To 3
                .intLastMinOffTrio(intX) = intX : .intLastMinDefTrio(intX) = intX + 3S
            Next
            For intX As Short = 1 To 2
                .intLastMinOffDuo(intX) = 12S + intX : .intLastMinDefDuo(intX) = 14S + intX
            Next
            For intX As Short = 0 To 5
                ' Extra forwards are 1 to 6 and extra defense 13 to 18, starting at slot 0.
                ' Penalty shooters are 1 to 5, starting at slot 1.
                .intExtraForward(intX) = intX + 1S : .intExtraDefense(intX) = intX + 13S
                If intX > 0 Then .intPenaltyShot(intX) = intX
            Next
            .intStartGoaler = 1 : .intBackUpGoaler = 2
            .intNormalTrioTime = {0, 40, 30, 20, 10} : .intNormalDuoTime = {0, 40, 30, 20, 10}
            ' The list holds the fields' own array instances, so writing through aTime changes the
            ' line itself.
            For Each aTime As Short() In {.intPPTrioTime, .intPPDuoTime, .intPKTrioTime, .intPKDuoTime, .int44TrioTime, .int44DuoTime, .intPK3TrioTime, .intPK3DuoTime}
                aTime(1) = 60 : aTime(2) = 40
            Next
            .intCoachGoal = {3, 2, 1, 2, 3}
            .intPullGoalerMinGoal = 3 : .intPullGoalerMinPct = 85 : .intRemoveGoaliesSecond = 60
        End With
    End Sub

    ''' <summary>Skaters 1 to 20 and goalies 1 and 2 at intStatus, in valid lines of day 1.</summary>
    Private Shared Sub DressLines(intStatus As Short, udtLines As TypeLine)
        For intPlayer As Short = 1 To 20
            PlayerStatus(intPlayer, intStatus, 100)
        Next
        ' Goalies are addressed as 10000 plus their index, so 10001 and 10002 are goalies 1 and 2.
        PlayerStatus(10001, intStatus, 100) : PlayerStatus(10002, intStatus, 100)
        FillLines(udtLines)
    End Sub

    <Fact>
    Public Sub CheckLinesPassesAValidLineUp()
        DressLines(3, udtTeam(1).udtLine(1))
        ' A clean check prints only the success line, so the whole captured output is compared.
        Assert.True(CheckLines(1, True, 1))
        Assert.Equal("Lines are perfect!" & Environment.NewLine, Output)
    End Sub

    <Fact>
    Public Sub CheckLinesReportsADuplicatePlayer()
        DressLines(3, udtTeam(1).udtLine(1))
        udtTeam(1).udtLine(1).intNormalTrio(2, 2) = 4
        ' With the last argument True, the error is found in strTransaction.
        Assert.False(CheckLines(1, False, 1, True))
        Assert.Contains(strTransaction, Function(s) s.Contains("Player4 is used twice in Normal line #2"))
    End Sub

    <Fact>
    Public Sub CheckLinesWipesAnInjuredPlayerAndClearsAGoalie()
        DressLines(3, udtTeam(1).udtLine(1))
        FillLines(udtTeam(1).udtLine(2))
        ' Skater 5 is given condition 80, and goalie 2 is moved to team 2, which takes him off
        ' this roster.
        udtPlayer(5).sngCondition = 80
        udtGoaler(2).intTeam = 2
        Assert.False(CheckLines(1, True, 1))
        Assert.Contains("Player5 is injured or suspended.", Output)
        Assert.Contains("Goalie2 is not on Pro roster for this team.", Output)
        With udtTeam(1).udtLine(1)
            Assert.Equal(0S, .intNormalTrio(2, 2))
            Assert.Equal(0S, .intPPTrio(2, 2))
            Assert.Equal(0S, .intExtraForward(4))
            Assert.Equal(0S, .intPenaltyShot(5))
            Assert.Equal(0S, .intBackUpGoaler)
            Assert.Equal(1S, .intStartGoaler)
        End With
        Assert.Equal(5S, udtTeam(1).udtLine(2).intNormalTrio(2, 2))
    End Sub

    <Fact>
    Public Sub CheckLinesRejectsABadDay()
        ' Day 11 is past udtLine's top index of 10, so the call reports General Error and returns
        ' False.
        Assert.False(CheckLines(1, False, 11))
        Assert.Contains("General Error!", Output)
    End Sub

    <Fact>
    Public Sub CheckLinesFarmPassesAValidFarmLineUp()
        ' intFarmPlayerInGame is raised to 21 while only 20 skaters are dressed, and the check
        ' still passes.
        udtLeague.intFarmPlayerInGame = 21
        DressLines(ePlayerStatus.Dress, udtTeam(1).udtFarm.udtLine(1))
        Assert.True(CheckLinesFarm(1, True, 1))
        udtPlayer(3).intTeam = 2
        Assert.False(CheckLinesFarm(1, False, 1, True))
        Assert.Contains(strTransaction, Function(s) s.Contains("Farm1 (Team1) lines errors : ") And s.Contains("Player3 is not on Farm roster for this team."))
        Assert.Equal(0S, udtTeam(1).udtFarm.udtLine(1).intNormalTrio(1, 3))
    End Sub

    <Fact>
    Public Sub CheckLinesFarmHandsAFullFarmToCheckLinesFarmFullFarm()
        DressLines(ePlayerStatus.Dress, udtTeam(1).udtFarm.udtLine(1))
        udtTeam(1).udtFarm.udtLine(1).intNormalTrio(4, 1) = 0
        ' Without a full farm an empty slot is allowed; a full farm must fill it.
        Assert.True(CheckLinesFarm(1, False, 1))
        udtTeam(1).udtFarm.booFullFarm = True
        Assert.False(CheckLinesFarm(1, True, 1))
        Assert.Contains("is empty", Output)
        Assert.False(CheckLinesFarmFullFarm(1, False, 1))
        ' Filling the empty slot with skater 10 makes the full-farm check pass.
        udtTeam(1).udtFarm.udtLine(1).intNormalTrio(4, 1) = 10
        Assert.True(CheckLinesFarmFullFarm(1, False, 1))
    End Sub

    <Fact>
    Public Sub CheckLinesFarmFullFarmNamesTheFaultySlot()
        DressLines(ePlayerStatus.Dress, udtTeam(1).udtFarm.udtLine(1))
        PlayerStatus(10003, 1, 100)
        udtGoaler(3).intTeam = 2
        ' With three goalies in game, intThirdGoaler is checked. Goalie 3 is dressed but moved to
        ' team 2, so he is reported and cleared.
        udtLeague.intFarmGoalerInGame = 3
        With udtTeam(1).udtFarm.udtLine(1)
            ' Several faults are set at once, and every one of them is reported, not only the
            ' first.
            .intNormalDuo(3, 2) = 0 : .intPK3Trio(1, 1) = 0 : .intThirdGoaler = 3
            .intCoachGoal(4) = 2
        End With
        Assert.False(CheckLinesFarmFullFarm(1, True, 1))
        Assert.Contains("Normal line # 3 Defense #2 is empty.", Output)
        Assert.Contains("PK3 line 1 C is empty.", Output)
        Assert.Contains("Goalie3 is not on Farm roster for this team.", Output)
        Assert.Contains("Team Wide Strategies Losing By #2 is incorrect.", Output)
        Assert.Equal(0S, udtTeam(1).udtFarm.udtLine(1).intThirdGoaler)
    End Sub

    <Fact>
    Public Sub WipeAllLinesEmptiesEveryDay()
        ' Day 3 of the pro lines and day 10 of the farm lines, which is the last index, are filled
        ' so that both ranges are shown wiped.
        FillLines(udtTeam(1).udtLine(3))
        FillLines(udtTeam(1).udtFarm.udtLine(10))
        WipeAllLines(1)
        Assert.Equal(0S, udtTeam(1).udtLine(3).intNormalTrio(1, 1))
        Assert.Equal(0S, udtTeam(1).udtFarm.udtLine(10).intStartGoaler)
        ' Team 2 is not in use in this class, so the call reports General Error.
        WipeAllLines(2)
        Assert.Contains("General Error!", Output)
    End Sub
End Class
