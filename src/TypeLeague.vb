Option Explicit On
Option Strict On
''' <summary>The league's rules, calendar and boards (udtLeague).</summary>
<Serializable()> Public Class TypeLeague
    Public intVersion As Short
    ' Season and calendar.
    Public booSeasonStarted As Boolean
    Public booPreSeason As Boolean
    Public booOffSeason As Boolean
    ''' <summary>
    ''' Once the playoffs start, both deadlines count as passed, unless the season has not started
    ''' or preseason is set, because those two are checked first.
    ''' </summary>
    Public booPlayOffStarted As Boolean
    Public booProScheduleDone As Boolean
    Public booFarmScheduleDone As Boolean
    Public intNextDay As Short
    Public intProScheduleTotalDay As Short
    Public intFarmScheduleTotalDay As Short
    ''' <summary>
    ''' A percentage of the longer schedule: with 50 and schedules of 82 and 70 days the limit is
    ''' 41, so the deadline has passed from day 42, and 100 means no deadline.
    ''' </summary>
    Public intTradeDeadLine As Short
    Public intWaiverDeadLine As Short
    Public booUseDateAgeCalculation As Boolean
    Public dtDateAgeCalculation As Date
    Public booFreeAgentUseDateAgeCalculation As Boolean
    Public dtFreeAgentDateAgeCalculation As Date
    ' Farm.
    Public booFarm As Boolean
    Public booFullFarm As Boolean
    Public booPaidFarmEvenIfDesactivate As Boolean
    ''' <summary>
    ''' The waiver rules only send a skater whose Overall is at or below this value, and
    ''' intMaxFarmOvGoaler plays the same part for goalies.
    ''' </summary>
    Public intMaxFarmOv As Short
    Public intMaxFarmOvGoaler As Short
    ' Rosters and lines.
    Public intProPlayerInGame As Short
    Public intFarmPlayerInGame As Short
    Public intProGoalerInGame As Short
    Public intFarmGoalerInGame As Short
    Public intProPlayerLimit As Short
    Public intFarmPlayerLimit As Short
    Public intMinimumPlayerPerTeam As Short
    ''' <summary>
    ''' WaiverShowInterest refuses a claim when the team's player count already equals this value.
    ''' </summary>
    Public intMaximumPlayerPerTeam As Short
    Public intProMinC As Short
    Public intProMinLW As Short
    Public intProMinRW As Short
    Public intProMinD As Short
    Public intProMinForward As Short
    Public intFarmMinC As Short
    Public intFarmMinLW As Short
    Public intFarmMinRW As Short
    Public intFarmMinD As Short
    Public intFarmMinForward As Short
    Public booBlockPlayerFromPlayingLines12 As Boolean
    Public booBlockPlayerFromPlayingLines123 As Boolean
    Public booBlockPlayerFromPlayingLines1inPPPK As Boolean
    Public booProCustomOTLines As Boolean
    Public booFarmCustomOTLines As Boolean
    Public booProForceGameStrategiesAt5 As Boolean
    Public booFarmForceGameStrategiesAt5 As Boolean
    Public intMaximumLinesPCT1 As Short
    Public intMaximumLinesPCT2 As Short
    Public intMaximumLinesPCT3 As Short
    Public intMaximumLinesPCT4 As Short
    Public intMaximumLinesPCT5 As Short
    Public intMaximumLinesPCT6 As Short
    Public intPullGoalerMax As Short
    Public intPullGoalerMinGoalEnforce As Short
    Public sngProInjuryRecoverySpeed As Single
    Public sngFarmInjuryRecoverySpeed As Single
    ''' <summary>
    ''' When False, TeamOverall returns N/A without reading any roster.
    ''' </summary>
    Public booShowOverall As Boolean
    Public booProCoachDisabled As Boolean
    Public booFarmCoachDisabled As Boolean
    Public booProMoraleDisabled As Boolean
    Public booFarmMoraleDisabled As Boolean
    ' Salaries, payroll and salary cap.
    Public lngMinimumSalary As Integer
    Public lngMaxSalary As Integer
    Public lngFarmMaxSalary As Integer
    Public intSalaryCap As Short
    Public lngSalaryCapValue As Integer
    Public lngFarmSalaryCap As Integer
    Public lngMinimumSalaryCap As Integer
    Public booCoachinPayRoll As Boolean
    Public booFarmPayRoll As Boolean
    Public booBonusinPayroll As Boolean
    Public booStopSimulationOnErrorPayroll As Boolean
    Public intFarmSalaryPct As Short
    Public intInjuryPayroll As Short
    Public booSuspensionPayroll As Boolean
    Public int1WayContractSalaryCapPct As Short
    Public boo1WayContractSalaryCapLeagueMinimumSalary As Boolean
    Public lngBuriedContract As Integer
    Public intFarmPlayerPayAsProAfterXGame As Short
    Public booFinance As Boolean
    Public lngWarningSalary As Integer
    ' Waivers.
    Public booWaivers As Boolean
    Public booNoSendRookietoWaiver As Boolean
    ''' <summary>
    ''' A player must be strictly older than this age to be sent, so with 25 a 25-year-old stays
    ''' exempt.
    ''' </summary>
    Public intWaiverAgeExemption As Short
    Public intWaiverMinimumGP As Short
    Public lngWaiverMaximumSalary As Integer
    ''' <summary>
    ''' Claim priority for waivers: WaiverShowInterest walks slots 1 to 100, and whichever of the
    ''' current claimant and the new team comes first keeps or takes the claim, so slot 0 is not
    ''' read there.
    ''' </summary>
    Public intWaiverOrder(100) As Short
    ''' <summary>
    ''' Indexed by waiver number, and an entry whose intToTeam is 0 goes to the first team that
    ''' claims it.
    ''' </summary>
    Public udtWaiver(100) As TypeWaiver
    Public booSendToFarmMaxTrasactionDate As Boolean
    ' League message board.
    Public udtMessage(100) As TypeMessage
    ''' <summary>
    ''' Every waiver and message slot, 0 to 100, gets its own object here, so neither array holds
    ''' Nothing entries.
    ''' </summary>
    Sub New()
        For intCount As Integer = 0 To 100
            udtWaiver(intCount) = New TypeWaiver
            udtMessage(intCount) = New TypeMessage
        Next
    End Sub
End Class
