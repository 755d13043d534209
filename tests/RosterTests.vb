Option Explicit On
Option Strict On
''' <summary>
''' Every test starts from team 1 built with 32 skaters and goalies 1 to 4. Statuses are read from
''' intStatus by day index, and the tests use status values 0 to 3.
''' </summary>
Public Class RosterTests
    Inherits League

    Public Sub New()
        SetRules()
        AddSquad(1, 1, 32, 1)
    End Sub

    <Fact>
    Public Sub AutoRosterDressesTheBestOnProAndTheRestOnFarm()
        AutoRoster(1, 1, False)
        ' 20 skaters get status 3 and the other 12 get status 1. CountStatus counts skaters, or
        ' goalies when its third argument is True.
        Assert.Equal(20, CountStatus(1, 3))
        Assert.Equal(12, CountStatus(1, 1))
        ' Player 32 ends on pro, and this move is the one logged with the "sent to pro" line.
        Assert.Equal(3S, udtPlayer(32).intStatus(1))
        Assert.Equal(1S, udtPlayer(1).intStatus(1))
        ' Goalies 1 and 2 get status 1 and goalies 3 and 4 get status 3.
        Assert.Equal(New Short() {1, 1, 3, 3}, Enumerable.Range(1, 4).Select(Function(i) udtGoaler(i).intStatus(1)).ToArray())
        Assert.Contains("SendToPro : Player32 of Team1 was sent to pro.", strTransaction)
        ' The run ends with a summary line as the last transaction.
        Assert.Equal("Team : Auto Roster Function has been run for Team1.", strTransaction.Last())
    End Sub

    <Fact>
    Public Sub PartialAutoRosterKeepsThePlayersAlreadyOnPro()
        ' Player 1 is put at status 2 for day 1 onward before the partial run.
        PlayerStatus(1, 2, 100)
        AutoRoster(1, 1, False, True)
        ' The partial run keeps player 1 on pro and dresses him at status 3.
        Assert.Equal(3S, udtPlayer(1).intStatus(1))
        Assert.Equal(20, CountStatus(1, 3))
        Assert.Equal("Team : Auto Roster Partial Function has been run for Team1.", strTransaction.Last())
        ' A partial run sends no one down to the farm.
        Assert.DoesNotContain(strTransaction, Function(s) s.Contains("sent to farm"))
    End Sub

    <Fact>
    Public Sub AutoRosterStopsOnAPositionMinimumBeforeAnyMove()
        udtLeague.intProMinC = 9
        ' A pro minimum of 9 centres cannot be met. The run stops after printing the message, with
        ' every status left as it was and no transaction written.
        AutoRoster(1, 1, True)
        Assert.Contains("Not Enough C available!", Output)
        Assert.Equal(0, CountStatus(1, 3))
        Assert.Empty(strTransaction)
    End Sub

    <Fact>
    Public Sub AutoRosterKeepsAPlayerOverTheSalaryCapDown()
        udtLeague.intSalaryCap = 3
        udtLeague.lngSalaryCapValue = 25000000
        ' At 30,000,000, player 32 alone is over the 25,000,000 cap.
        udtPlayer(32).lngSalary(1) = 30000000
        ' Every goalie is over the cap too: none goes up, and the farm goalies are still set.
        For intGoaler As Integer = 1 To 4
            udtGoaler(intGoaler).lngSalary(1) = 10000000
        Next
        AutoRoster(1, 1, False)
        ' Player 32 stays at status 1 and player 31 takes the pro spot, so the pro count is still
        ' 20.
        Assert.Equal(1S, udtPlayer(32).intStatus(1))
        Assert.Equal(3S, udtPlayer(31).intStatus(1))
        Assert.Equal(20, CountStatus(1, 3))
        ' No goalie reaches pro, yet two goalies are still given farm status 1.
        Assert.Equal(0, CountStatus(1, 3, True))
        Assert.Equal(2, CountStatus(1, 1, True))
        Assert.Equal("Team : Auto Roster Function has been run for Team1.", strTransaction.Last())
    End Sub

    <Fact>
    Public Sub AutoRosterFarmOnlyDressesTheFarmAndLeavesThePro()
        For intPlayer As Short = 13 To 32
            ' Skaters 13 to 32 are set to status 3 for day 1 onward.
            PlayerStatus(intPlayer, 3, 100)
        Next
        ' 10004 addresses goalie 4.
        PlayerStatus(10004, 3, 100)
        udtLeague.intFarmPlayerInGame = 8
        AutoRosterFarmOnly(1, 1, False)
        Assert.Equal(20, CountStatus(1, 3))
        ' With intFarmPlayerInGame at 8, only 7 skaters get farm status 1.
        Assert.Equal(7, CountStatus(1, 1))
        ' Player 1 is left at status 0 while player 12 is dressed on the farm.
        Assert.Equal(0S, udtPlayer(1).intStatus(1))
        Assert.Equal(1S, udtPlayer(12).intStatus(1))
        Assert.Equal(2, CountStatus(1, 1, True))
        ' Goalie 4 was set to status 3 and the farm-only run leaves him there.
        Assert.Equal(3S, udtGoaler(4).intStatus(1))
        Assert.Equal("Team : Auto Roster Farm Only Function has been run for Team1.", strTransaction.Last())
    End Sub

    <Fact>
    Public Sub CopyRosterCopiesOneDayToAnother()
        PlayerStatus(5, 3, 1)
        PlayerStatus(10002, 1, 1)
        ' Copies team 1's statuses from day 1 to day 4.
        CopyRoster(1, 1, 4)
        Assert.Equal(3S, udtPlayer(5).intStatus(4))
        ' 10002 addresses goalie 2, and goalie statuses are copied as well.
        Assert.Equal(1S, udtGoaler(2).intStatus(4))
    End Sub

    <Fact>
    Public Sub CheckRosterFullPassesAfterAutoRosterAndTheRosterChecksFixTheirFaults()
        AutoRoster(1, 1, False)
        ' A roster produced by AutoRoster passes the full check.
        Assert.True(CheckRosterFull(1, 1))
        ' A pro player who may not play pro goes down; a farm player rated too high goes up.
        udtPlayer(32).booCanPlayPro = False
        udtLeague.lngFarmMaxSalary = 1500000
        udtPlayer(11).lngSalary(1) = 2000000
        ' The third argument True lets the check correct faults. It still returns False because
        ' faults were found.
        Assert.False(CheckRosterFull(1, 1, True))
        ' The test reads the corrected statuses at day index 5: player 32 drops to 1 and player 11
        ' rises to 2.
        Assert.Equal(1S, udtPlayer(32).intStatus(5))
        Assert.Equal(2S, udtPlayer(11).intStatus(5))
        Assert.Contains(strTransaction, Function(s) s.Contains("Player32 is not allow to play pro!"))
        Assert.Contains(strTransaction, Function(s) s.Contains("Player11's salary is too high to be in farm!"))
    End Sub

    <Fact>
    Public Sub CheckProRosterReportsTooFewDressedAndWipesAnInjuredPlayer()
        AutoRoster(1, 1, False)
        udtTeam(1).udtLine(1).intNormalTrio(1, 1) = 32
        udtTeam(1).udtFarm.udtLine(1).intNormalTrio(1, 1) = 32
        udtPlayer(32).sngCondition = 50
        udtTeam(1).udtLine(1).intStartGoaler = 4 : udtTeam(1).udtLine(1).intBackUpGoaler = 3
        udtGoaler(4).sngCondition = 50
        ' Player 32 and goalie 4 are both at condition 50.
        Assert.False(CheckProRoster(1, 1, False, False, True))
        ' The injured starting goalie is cleared to 0, while the healthy backup 3 stays.
        Assert.Equal(0S, udtTeam(1).udtLine(1).intStartGoaler)
        Assert.Equal(3S, udtTeam(1).udtLine(1).intBackUpGoaler)
        Assert.Contains("Player32 is injured or suspended or has no contract but he's on Pro Team!", Output)
        ' Losing player 32 leaves the pro team one defenseman short of the six required.
        Assert.Contains("Not enough Defenseman available in Pro Team! 5 Dressed. 6 Required.", Output)
        Assert.Equal(0S, udtTeam(1).udtLine(1).intNormalTrio(1, 1))
        ' Player 32 is cleared from both the pro line and the farm line.
        Assert.Equal(0S, udtTeam(1).udtFarm.udtLine(1).intNormalTrio(1, 1))
        ' Player 32's status at day index 7 becomes 2.
        Assert.Equal(2S, udtPlayer(32).intStatus(7))
    End Sub

    <Fact>
    Public Sub CheckTeamPlayerNumberReportsTheShortages()
        udtLeague.intMinimumPlayerPerTeam = 40
        ' Team 1 has 36 players in all, which is fewer than the 40 required. The warning also goes
        ' to strTransaction as a RosterLineError.
        CheckTeamPlayerNumber(1, 1)
        Assert.Contains("Minimum Players per Team Limit Not Reached for Team1!", Output)
        Assert.Contains(strTransaction, Function(s) s.StartsWith("RosterLineError : ") And s.Contains("Minimum Players"))
        udtGoaler(3).booUse = False : udtGoaler(4).booUse = False : udtGoaler(2).intSuspension = 2
        ' With goalies 3 and 4 out of use and goalie 2 suspended, only goalie 1 is left, which is
        ' not enough for a roster.
        CheckTeamPlayerNumber(1, 1)
        Assert.Contains("There's not enough Goalie players to make a roster for Team1.", Output)
    End Sub

    <Fact>
    Public Sub DoubleCheckJerseyWarnsOfATakenNumber()
        udtPlayer(3).intJersey = 9
        DoubleCheckJersey(1, 9)
        ' Number 0 produces no warning, so Output holds exactly one line.
        DoubleCheckJersey(1, 0)
        Assert.Equal("Player3 already has jersey # 9." & Environment.NewLine, Output)
    End Sub

    <Fact>
    Public Sub CheckCoachFiresACoachOfAnotherTeam()
        udtCoach(7).booUse = True : udtCoach(7).intTeam = 1
        udtTeam(1).intCoachID = 7
        ' The coach belongs to team 1, so the check passes.
        Assert.True(CheckCoach(True, 1, True))
        udtCoach(7).intTeam = 2
        Assert.False(CheckCoach(True, 1, True))
        ' The coach now belongs to team 2, so he is removed from team 1.
        Assert.Equal(0S, udtTeam(1).intCoachID)
        Assert.Contains("Team1 don't have a coach!", Output)
        udtTeam(1).udtFarm.intCoachID = 7
        ' The first argument False checks the farm coach, who is removed the same way.
        Assert.False(CheckCoach(False, 1, False))
        Assert.Equal(0S, udtTeam(1).udtFarm.intCoachID)
    End Sub

    <Fact>
    Public Sub CoachMoraleImpactMovesTheMorale()
        CoachMoraleImpact(1, True)
        Assert.InRange(udtTeam(1).sngMorale, 3, 18)
        ' Skips index 0 and checks skaters 1 to 32.
        Assert.All(udtPlayer.Skip(1).Take(32), Sub(p) Assert.InRange(p.sngMorale, -2.5F, 7.5F))
        Assert.NotEqual(0, udtGoaler(1).sngMorale)
        udtLeague.booFarmMoraleDisabled = True
        CoachMoraleImpact(1, False)
        ' With farm morale disabled, the farm morale stays at 0.
        Assert.Equal(0, udtTeam(1).udtFarm.sngMorale)
    End Sub

    <Fact>
    Public Sub ABadTeamNumberGivesTheFailureValueAndAGeneralError()
        ' Team numbers 0 and 101 are rejected. In this setup, team 2 in the farm-lines call and in
        ' HowManyGameTeamVsTeam gives the failure value too.
        AutoRoster(0, 1, True)
        AutoRosterFarmOnly(101, 1, True)
        CheckTeamPlayerNumber(0, 1)
        Assert.False(CheckRosterFull(101, 1))
        Assert.False(CheckCoach(True, 0, False))
        Assert.False(CheckLines(0, False, 1))
        Assert.False(CheckLinesFarm(101, False, 1))
        Assert.False(CheckLinesFarmFullFarm(2, False, 1))
        Assert.False(CheckSalaryCap(0, False, False))
        Assert.False(WaiverShowInterest(1, 101, False))
        Assert.Equal(0S, ConferenceForTeam(True, 101))
        Assert.Equal(0, ExpensePerDaysPro(0, True, 1, True))
        Assert.Equal(0, ExpensePerDaysFarm(101, True, 1, True))
        Assert.Equal(0S, HowManyGameLeft(0, True))
        Assert.Equal(0, HowManyGameTeamVsTeam(1, 2, True))
        PlayerStatus(11001, 3, 1)
        Assert.Equal(0S, Overall(0))
        ' Counts the "General Error!" messages emitted by all the calls above. None of the calls
        ' writes a transaction.
        Assert.Equal(18, Split(Output, "General Error!").Length - 1)
        Assert.Empty(strTransaction)
    End Sub
End Class
