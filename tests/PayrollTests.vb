Option Explicit On
Option Strict On
''' <summary>
''' xUnit builds a new instance for each test, so every test starts from the roster set up in the
''' constructor below. The expected amounts come from dividing each salary by the 82 days: a 820,000
''' salary costs 10,000 a day and a 1,640,000 salary costs 20,000 a day.
''' </summary>
Public Class PayrollTests
    Inherits League

    Public Sub New()
        SetRules()
        ' With a 10 percent farm share, the 1,640,000 farm player adds 2,000 a day to the farm
        ' expense, which is 10 percent of 20,000.
        udtLeague.intFarmSalaryPct = 10
        AddTeam(1)
        ' Two pro players of 820,000 and one farm player of 1,640,000; 82-day schedules.
        AddPlayer(1, 1, 1, 70, 3, 820000)
        AddPlayer(2, 1, 4, 70, 2, 820000)
        AddPlayer(3, 1, 2, 60, 1, 1640000)
    End Sub

    <Fact>
    Public Sub ExpensePerDaysProCountsTheProRosterAndTheCoach()
        udtCoach(3).booUse = True : udtCoach(3).lngSalary = 410000
        udtTeam(1).intCoachID = 3
        ' The two pro players give 2 × 10,000. With the second argument False the coach is left
        ' out.
        Assert.Equal(20000, ExpensePerDaysPro(1, False, 1, True))
        ' With the second argument True the coach is added: 410,000 / 82 = 5,000, so 20,000 +
        ' 5,000 = 25,000.
        Assert.Equal(25000, ExpensePerDaysPro(1, True, 1, True))
        udtLeague.booPlayOffStarted = True
        ' Once the playoffs have started, no daily pro expense is charged, even with the coach
        ' included.
        Assert.Equal(0, ExpensePerDaysPro(1, True, 1, True))
    End Sub

    <Fact>
    Public Sub ExpensePerDaysProPayrollRules()
        ' Injured: not paid; suspended with suspension payroll: nets to nothing.
        udtLeague.intInjuryPayroll = 90
        udtPlayer(1).sngCondition = 80
        ' With injury payroll set to 90, player 1 at condition 80 drops out, leaving only player
        ' 2's 10,000.
        Assert.Equal(10000, ExpensePerDaysPro(1, False, 1, True))
        udtPlayer(1).sngCondition = 100
        udtLeague.booSuspensionPayroll = True : udtPlayer(2).intSuspension = 3
        ' Player 1 is healthy again and player 2 nets to nothing, so player 1's 10,000 is all that
        ' remains.
        Assert.Equal(10000, ExpensePerDaysPro(1, False, 1, True))
        ' Excluded: only on the salary-cap path.
        udtPlayer(1).booExcludeFromPayroll = True
        ' The fourth argument picks the path. True is the salary-cap path, where the excluded
        ' player 1 is dropped and the suspended player 2 also costs nothing.
        Assert.Equal(0, ExpensePerDaysPro(1, False, 1, True))
        Assert.Equal(10000, ExpensePerDaysPro(1, False, 1, False))
        udtPlayer(1).booExcludeFromPayroll = False : udtPlayer(2).intSuspension = 0
        ' One-way contract on the farm: a share of the salary on the cap, or what passes the
        ' buried amount at the league minimum.
        udtPlayer(3).booProSalaryinFarm = True : udtLeague.int1WayContractSalaryCapPct = 50
        ' 20,000 for the pro players plus half of the farm player's 20,000.
        Assert.Equal(30000, ExpensePerDaysPro(1, False, 1, True))
        ' The non-cap path counts the whole farm salary: 20,000 + 20,000.
        Assert.Equal(40000, ExpensePerDaysPro(1, False, 1, False))
        udtLeague.boo1WayContractSalaryCapLeagueMinimumSalary = True : udtLeague.lngBuriedContract = 1230000
        ' 20,000 + 5,000. The 5,000 is 410,000 / 82, the gap between the 1,640,000 salary and the
        ' 1,230,000 buried amount.
        Assert.Equal(25000, ExpensePerDaysPro(1, False, 1, True))
        ' An injured player who is also suspended takes the total below zero: the whole team costs 0.
        udtPlayer(1).sngCondition = 80 : udtPlayer(1).intSuspension = 3
        udtCoach(3).booUse = True : udtCoach(3).lngSalary = 410000 : udtTeam(1).intCoachID = 3
        Assert.Equal(0, ExpensePerDaysPro(1, True, 1, True))
        Assert.Contains("Error : ", Output)
    End Sub

    <Fact>
    Public Sub ExpensePerDaysFarmCountsTheFarmShare()
        udtCoach(4).booUse = True : udtCoach(4).lngSalary = 82000
        udtTeam(1).udtFarm.intCoachID = 4
        ' Farm share 2,000 (10 percent of 20,000) with the farm coach left out.
        Assert.Equal(2000, ExpensePerDaysFarm(1, False, 1, True))
        ' Adds the farm coach's 82,000 / 82 = 1,000.
        Assert.Equal(3000, ExpensePerDaysFarm(1, True, 1, True))
        ' After enough pro games a farm player is paid his whole salary.
        udtLeague.intFarmPlayerPayAsProAfterXGame = 5 : udtPlayer(3).intProGP(GP.Total) = 5
        ' With 5 pro games played against a threshold of 5, the farm player is charged his full
        ' 20,000 a day instead of 10 percent.
        Assert.Equal(20000, ExpensePerDaysFarm(1, False, 1, True))
        udtLeague.booFarm = False
        ' Turning the farm off drops the farm expense to 0.
        Assert.Equal(0, ExpensePerDaysFarm(1, False, 1, True))
        udtLeague.booPaidFarmEvenIfDesactivate = True : udtLeague.intFarmScheduleTotalDay = 0
        ' The farm is paid again because of the flag. The amount is still 20,000, so the divisor
        ' stays at 82 days even with the farm schedule at 0.
        Assert.Equal(20000, ExpensePerDaysFarm(1, False, 1, True))
    End Sub

    <Fact>
    Public Sub CheckSalaryCapOnProjectedAndTotalPayroll()
        udtLeague.lngSalaryCapValue = 1700000
        udtLeague.intSalaryCap = 3
        ' Mode 3 with a 1,700,000 cap: the pro salaries of 1,640,000 stay under it.
        Assert.True(CheckSalaryCap(1, False, False))
        udtLeague.booFarmPayRoll = True
        ' Adding the farm payroll pushes the team over the cap. The warning goes both to Output
        ' and to strTransaction as a RosterLineError line.
        Assert.False(CheckSalaryCap(1, True, True))
        Assert.Contains("Team1 are expected to be over the salary cap by ", Output)
        Assert.Contains(strTransaction, Function(s) s.StartsWith("RosterLineError : Team1 are expected to be over the salary cap by "))
        ' Mode 1 projects: the payroll paid plus the daily expense over the days left.
        udtLeague.booFarmPayRoll = False
        udtLeague.intSalaryCap = 1 : udtLeague.intNextDay = 42
        udtTeam(1).lngPayroll = 800000
        ' With about 40 days left at 20,000 a day, a paid payroll of 800,000 stays under
        ' 1,700,000.
        Assert.True(CheckSalaryCap(1, False, False))
        udtTeam(1).lngPayroll = 1000000
        ' Starting from 1,000,000, the same projection passes 1,700,000.
        Assert.False(CheckSalaryCap(1, False, False))
        ' Modes 2 and 5 allow the team's funds above the cap.
        udtLeague.intSalaryCap = 2 : udtTeam(1).lngFinance = 200000
        ' The 200,000 in team funds raises the limit to 1,900,000, which covers the projection
        ' that failed in mode 2's absence.
        Assert.True(CheckSalaryCap(1, False, False))
        ' Mode 6 counts the contract averages.
        udtLeague.intSalaryCap = 6 : udtLeague.lngSalaryCapValue = 1000000
        ' Before the averages are computed, the average slots hold nothing, so the 1,000,000 cap
        ' is not reached.
        Assert.True(CheckSalaryCap(1, False, False))
        CalculateAllPlayersAverageSalary()
        ' After the averages are computed, the two pro averages of 820,000 come to 1,640,000,
        ' which is over the 1,000,000 cap.
        Assert.False(CheckSalaryCap(1, False, False))
    End Sub

    <Fact>
    Public Sub CheckSalaryCapFarmAndMinimumCaps()
        udtLeague.intSalaryCap = 0
        udtLeague.lngFarmSalaryCap = 100000
        ' Mode 0 does not check caps, so even a 100,000 farm cap passes.
        Assert.True(CheckSalaryCap(1, False, False))
        udtLeague.intSalaryCap = 3 : udtLeague.lngSalaryCapValue = 50000000
        udtLeague.lngFarmSalaryCap = 100000
        ' The second argument True adds the farm checks. The 1,640,000 farm player is over the
        ' 100,000 farm cap.
        Assert.False(CheckSalaryCap(1, True, False))
        Assert.Contains("Farm1 are expected to be over the farm salary cap by ", Output)
        udtLeague.lngFarmSalaryCap = 0 : udtLeague.lngMinimumSalaryCap = 2000000
        ' The pro payroll of 1,640,000 is 360,000 short of the 2,000,000 minimum.
        Assert.False(CheckSalaryCap(1, True, False))
        Assert.Contains("Team1 are expected to be under the minimum salary cap by ", Output)
        udtLeague.booOffSeason = True
        ' In the off-season the cap check passes without regard to the minimum.
        Assert.True(CheckSalaryCap(1, False, False))
    End Sub

    <Fact>
    Public Sub CalculateAllPlayersAverageSalaryAveragesTheContract()
        udtPlayer(1).intContract = 3
        udtPlayer(1).lngSalary(2) = 1000000 : udtPlayer(1).lngSalary(3) = 1180000
        AddGoaler(5, 1, 60)
        udtGoaler(5).intContract = 0
        udtGoaler(5).lngSalary(0) = 7
        CalculateAllPlayersAverageSalary()
        ' The contract years are averaged: (820,000 + 1,000,000 + 1,180,000) / 3 = 1,000,000. Year
        ' 1 comes from the constructor.
        Assert.Equal(1000000UI, udtPlayer(1).lngSalary(0))
        ' Player 2 has the same 820,000 every year, so his average is unchanged.
        Assert.Equal(820000UI, udtPlayer(2).lngSalary(0))
        ' A contract of 0 years makes the average 0 and overwrites the 7 put in slot 0.
        Assert.Equal(0UI, udtGoaler(5).lngSalary(0))
    End Sub
End Class
