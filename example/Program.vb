Option Explicit On
Option Strict On
''' <summary>
''' Fills a small league in code, sets the rosters of its two teams with the library and prints
''' what the routines return. It runs unattended, as from a command line: messages go to the
''' console and no window opens.
''' </summary>
Module Program
    ''' <summary>
    ''' Main fills the league settings first, then the skaters and goalies, then calls
    ''' CalculateAllPlayersAverageSalary, and only then builds rosters and prints. The console lines
    ''' for each team are written after AutoRoster and CopyRoster have run for that team, so they
    ''' show the state those two calls leave behind.
    ''' </summary>
    Sub Main(ByVal args() As String)
        strCommandLine = "example"
        ' The fields below are written after NewLeague returns, so they replace whatever it set
        ' for them.
        NewLeague()
        With udtLeague
            .booSeasonStarted = True : .booFarm = True : .intNextDay = 1
            .intProScheduleTotalDay = 82 : .intFarmScheduleTotalDay = 76
            .intProPlayerInGame = 20 : .intFarmPlayerInGame = 20
            .intProGoalerInGame = 2 : .intFarmGoalerInGame = 2
            .intProPlayerLimit = 30 : .intFarmPlayerLimit = 30
            .intMinimumPlayerPerTeam = 30 : .intMaximumPlayerPerTeam = 50
            ' The pro minimums add up: 4 centers, 4 left wings and 4 right wings give the 12 of
            ' intProMinForward. The farm's 3 + 3 + 3 likewise give its 9.
            .intProMinC = 4 : .intProMinLW = 4 : .intProMinRW = 4 : .intProMinD = 6 : .intProMinForward = 12
            .intFarmMinC = 3 : .intFarmMinLW = 3 : .intFarmMinRW = 3 : .intFarmMinD = 5 : .intFarmMinForward = 9
            .intMaxFarmOv = 99 : .intMaxFarmOvGoaler = 99 : .booShowOverall = True
            .lngMinimumSalary = 500000 : .lngMaxSalary = 10000000
            .intSalaryCap = 1 : .lngSalaryCapValue = 60000000 : .booCoachinPayRoll = True
            .intFarmSalaryPct = 10 : .sngProInjuryRecoverySpeed = 2 : .sngFarmInjuryRecoverySpeed = 1.5F
        End With
        CalculateLowestRecoveryRate()
        ' Player and goalie ids run on across both teams. Team 1 holds skaters 1 to 32 and goalies
        ' 1 to 4, and team 2 holds skaters 33 to 64 and goalies 5 to 8.
        Dim intPlayer As Short = 0, intGoaler As Short = 0
        For intTeam As Short = 1 To 2
            udtTeam(intTeam).booUse = True : udtTeam(intTeam).intNumber = intTeam
            udtTeam(intTeam).strName = If(intTeam = 1, "Harbour Gulls", "Valley Lynx")
            udtTeam(intTeam).udtFarm.strName = udtTeam(intTeam).strName & " Farm"
            udtCoach(intTeam).booUse = True : udtCoach(intTeam).intTeam = intTeam : udtCoach(intTeam).lngSalary = 800000
            udtTeam(intTeam).intCoachID = intTeam
            ' 32 skaters: eight each of C, LW, RW and D, rated 50 to 81.
            For intCount As Integer = 0 To 31
                intPlayer += 1S
                With udtPlayer(intPlayer)
                    .booUse = True : .intTeam = intTeam : .strName = "Skater " & intPlayer
                    ' intCount Mod 4 + 1 cycles through positions 1 to 4, so counts 0, 4, 8 and so
                    ' on share position 1. That gives eight skaters per position.
                    .booPosition(intCount Mod 4 + 1) = True
                    .intOverall = CShort(50 + intCount) : .sngCondition = 100 : .intContract = 2
                    ' Salaries rise by 50,000 per skater, from 600,000 to 2,150,000, and year 2
                    ' repeats year 1. One team's 32 skaters therefore total 44,000,000 a year.
                    .lngSalary(1) = CUInt(600000 + intCount * 50000) : .lngSalary(2) = .lngSalary(1)
                    .booCanPlayPro = True : .booCanPlayFarm = True : .booAutoRosterCanPlayPro = True : .booAutoRosterCanPlayFarm = True
                End With
            Next
            For intCount As Integer = 0 To 3
                intGoaler += 1S
                With udtGoaler(intGoaler)
                    .booUse = True : .intTeam = intTeam : .strName = "Goalie " & intGoaler
                    ' Goalies are rated 60, 65, 70 and 75. Only the year 1 salary is set here, at
                    ' 1,000,000 each.
                    .intOverall = CShort(60 + intCount * 5) : .sngCondition = 100 : .intContract = 1 : .lngSalary(1) = 1000000
                    .booCanPlayPro = True : .booCanPlayFarm = True : .booAutoRosterCanPlayPro = True : .booAutoRosterCanPlayFarm = True
                End With
            Next
        Next
        CalculateAllPlayersAverageSalary()

        For intTeam As Short = 1 To 2
            AutoRoster(intTeam, 1, False)
            CopyRoster(intTeam, 1, 2)
            Console.WriteLine(udtTeam(intTeam).strName & ":")
            Console.WriteLine("  CheckRosterFull    " & CheckRosterFull(intTeam, 1, True))
            Console.WriteLine("  CheckSalaryCap     " & CheckSalaryCap(intTeam, True, True))
            Console.WriteLine("  TeamOverall pro    " & TeamOverall(intTeam, True) & ", farm " & TeamOverall(intTeam, False))
            Console.WriteLine("  ExpensePerDaysPro  " & ExpensePerDaysPro(intTeam, True, 1, True))
            Console.WriteLine("  ExpensePerDaysFarm " & ExpensePerDaysFarm(intTeam, True, 1, True))
        Next
        Console.WriteLine("Transactions:")
        ' strTransaction is read only after both teams are done, so it lists entries logged during
        ' either team's calls, each written as its type name, " : " and the text.
        For Each strEntry As String In strTransaction
            Console.WriteLine("  " & strEntry)
        Next
    End Sub
End Module
