Option Explicit On
Option Strict On
''' <summary>
''' Every test starts with waivers on, three teams, and a skater and a goalie on team 1. Both are 25
''' on the 2025-01-01 age date, above the exemption of 21, and each has exactly the 10 pro games
''' required.
''' </summary>
Public Class WaiverTests
    Inherits League

    Public Sub New()
        SetRules()
        With udtLeague
            .booWaivers = True : .intWaiverDeadLine = 75 : .intTradeDeadLine = 75
            .intProScheduleTotalDay = 80 : .intFarmScheduleTotalDay = 60
            .booUseDateAgeCalculation = True : .dtDateAgeCalculation = #2025-01-01#
            .intWaiverAgeExemption = 21 : .intWaiverMinimumGP = 10 : .intMaxFarmOv = 70 : .intMaxFarmOvGoaler = 70
        End With
        AddTeam(1) : AddTeam(2) : AddTeam(3)
        AddPlayer(1, 1, 1, 65).intAgeDate = #2000-01-01#
        udtPlayer(1).intProGP(GP.Total) = 10
        AddGoaler(1, 1, 65).intAgeDate = #2000-01-01#
        udtGoaler(1).intProGP(GP.Total) = 10
    End Sub

    <Fact>
    Public Sub TradeAndWaiverDeadlinesFallAtTheirShareOfTheLongestSchedule()
        udtLeague.intNextDay = 60
        ' Both deadlines are 75 percent of the longer 80-day schedule, which is day 60. Day 60 is
        ' not yet past them.
        Assert.False(TradeDeadLine())
        Assert.False(WaiverDeadLine())
        udtLeague.intNextDay = 61
        Assert.True(TradeDeadLine())
        Assert.True(WaiverDeadLine())
        udtLeague.intTradeDeadLine = 100 : udtLeague.intWaiverDeadLine = 100
        ' At 100 percent the deadline is day 80, so day 61 is before it again.
        Assert.False(TradeDeadLine())
        Assert.False(WaiverDeadLine())
        udtLeague.booPlayOffStarted = True
        Assert.True(TradeDeadLine())
        udtLeague.booPreSeason = True
        ' In preseason the waiver deadline is not in effect.
        Assert.False(WaiverDeadLine())
    End Sub

    <Fact>
    Public Sub WaiverCheckPlayerSendsVeteransButNotRookiesUnlessForced()
        Assert.True(WaiverCheckPlayer(1))
        ' 10001 addresses goalie 1. A goalie qualifies under the same age and games rules.
        Assert.True(WaiverCheckPlayer(10001))
        udtPlayer(1).intProGP(GP.Total) = 9
        ' With 9 games the player is below the 10-game minimum.
        Assert.False(WaiverCheckPlayer(1))
        udtLeague.lngWaiverMaximumSalary = 1000000
        ' Once a 1,000,000 maximum salary is set, player 1 qualifies again despite having only 9
        ' games.
        Assert.True(WaiverCheckPlayer(1))
        udtLeague.booNoSendRookietoWaiver = True : udtPlayer(1).booRookie = True
        Assert.False(WaiverCheckPlayer(1))
        udtPlayer(1).booForceWaiver = True
        ' Forcing the waiver overrides the rookie exemption.
        Assert.True(WaiverCheckPlayer(1))
        udtLeague.intNextDay = 61
        ' Day 61 is past the waiver deadline, so even a forced player is refused.
        Assert.False(WaiverCheckPlayer(1))
        udtLeague.intNextDay = 1
        Assert.False(WaiverCheckPlayer(11001))
        Assert.Contains("General Error!", Output)
    End Sub

    <Fact>
    Public Sub CheckAlreadyOnWaiverFindsThePlayer()
        udtLeague.udtWaiver(4).booUse = True : udtLeague.udtWaiver(4).intPlayer = 10001
        Assert.True(CheckAlreadyOnWaiver(10001, True))
        ' The message names the goalie found in waiver slot 4.
        Assert.Equal("Goalie1 is already on waivers." & Environment.NewLine, Output)
        Assert.False(CheckAlreadyOnWaiver(1, True))
    End Sub

    <Fact>
    Public Sub WaiverShowInterestGivesTheClaimByWaiverOrder()
        udtLeague.udtWaiver(2).booUse = True : udtLeague.udtWaiver(2).intPlayer = 1
        udtLeague.intWaiverOrder(1) = 3 : udtLeague.intWaiverOrder(2) = 2
        ' The first argument is the waiver slot and the second is the claiming team. The waiver
        ' order lists team 3 first and team 2 second.
        Assert.True(WaiverShowInterest(2, 2, False))
        Assert.Equal(2S, udtLeague.udtWaiver(2).intToTeam)
        ' The team records the claimed slot, 2, as its first waiver pick.
        Assert.Equal(2S, udtTeam(2).intWaiverPick(1))
        Assert.Contains("Waiver : Team2 show interest in Player1 from waiver.", strTransaction)
        Assert.Equal({"Team2 show interest in Player1 from waiver."}, udtTeam(2).strGMTransaction)
        ' Team 1 comes after team 2 in the order and is refused; team 3 comes first and takes it.
        Assert.False(WaiverShowInterest(2, 1, False))
        Assert.Contains(strTransaction, Function(s) s.Contains("Team1 cannot claim Player1 from waivers because Team2 has already claimed him and has priority."))
        ' Team 3 comes first in the order, so it takes the claim over from team 2.
        Assert.True(WaiverShowInterest(2, 3, False))
        Assert.Equal(3S, udtLeague.udtWaiver(2).intToTeam)
    End Sub

    <Fact>
    Public Sub WaiverShowInterestRespectsTheMaximumPlayersAndFullMode()
        udtLeague.udtWaiver(2).booUse = True : udtLeague.udtWaiver(2).intPlayer = 10001
        udtLeague.intMaximumPlayerPerTeam = 2
        ' Team 1 already has 2 players, so a claim would put it over the maximum of 2.
        Assert.False(WaiverShowInterest(2, 1, True))
        Assert.Contains("Team1 would be over the Maximum Players per Team option.", Output)
        FullSTHS = True
        Try
            Assert.True(WaiverShowInterest(2, 2, False))
            ' In full mode the claim succeeds but no waiver pick is recorded for the team.
            Assert.Equal(0S, udtTeam(2).intWaiverPick(1))
        Finally
            ' Finally restores the flag even when an assertion throws.
            FullSTHS = False
        End Try
    End Sub
End Class
