' Computes salary figures for a team from the shared league, team, player, goalie and coach
' arrays, and counts games in the pro or farm schedules. The public payroll and per-day functions
' check the team index and in-use flag. They then call the private PayrollProTotal or
' PayrollFarmTotal, which walk player slots 1 to 10000 and goalie slots 1 to 1000 and keep a
' UInt32 running total. ExpensePerDaysPro and ExpensePerDaysFarm add the coach salary on request
' and divide by the schedule length in days. The public functions report trouble through
' GeneralError or CatchError and return 0 or False.
Option Strict On
Option Explicit On

Partial Module MainFunction
    ''' <summary>
    ''' Daily pro payroll cost of a team: the season total from PayrollProTotal, plus the pro coach
    ''' salary when asked, divided by the number of pro schedule days. Returns 0 for a bad or unused
    ''' team, once the playoffs have started, or when the pro schedule has no days.
    ''' intSalaryYearCheck picks the lngSalary element to read, and booSalaryCapCheck selects the
    ''' cap rules; both are passed straight through.
    ''' </summary>
    Public Function ExpensePerDaysPro(ByVal intTeam As Short, ByVal booIncludeCoach As Boolean, ByVal intSalaryYearCheck As Short, ByVal booSalaryCapCheck As Boolean) As Integer
        ' The Try also covers the call to PayrollProTotal, so an overflow raised there ends here
        ' as CatchError and a result of 0.
        Try
            ' Starts at 0, so a team with no counted player, goalie or coach gives 0.
            Dim lngPayroll As UInt32
            ' Team slots run 1 to 100; returning here keeps udtTeam from being read with an index
            ' outside that range on the next check.
            If intTeam < 1 Or intTeam > 100 Then
                GeneralError()
                Return 0
            End If
            If udtTeam(intTeam).booUse = False Then
                GeneralError()
                Return 0
            End If
            ' The playoff flag and a zero-day pro schedule both end the function here, before any
            ' salary is read.
            If udtLeague.booPlayOffStarted Or udtLeague.intProScheduleTotalDay = 0 Then
                Return 0
            End If
            ' Players and goalies only; the coach is added below.
            lngPayroll = PayrollProTotal(intTeam, intSalaryYearCheck, booSalaryCapCheck)

            ' The coach is skipped when the caller leaves booIncludeCoach off or when the league
            ' disables pro coaches.
            If booIncludeCoach = True And udtLeague.booProCoachDisabled = False Then

                ' A coach ID of 0 means no pro coach; nothing is added and no error is raised.
                If udtTeam(intTeam).intCoachID <> 0 Then
                    If udtCoach(udtTeam(intTeam).intCoachID).booUse = True Then
                        lngPayroll += udtCoach(udtTeam(intTeam).intCoachID).lngSalary
                    Else
                        ' A coach ID that points at an unused coach slot is reported, but the
                        ' function goes on and returns the player-only figure.
                        GeneralError()
                    End If
                End If
            End If

            ' The earlier guard has already returned when the pro schedule has zero days, so the
            ' division is the path taken here; this check still keeps the divisor nonzero on its
            ' own.
            If udtLeague.intProScheduleTotalDay <> 0 Then
                ' The / operator gives a Double and CInt rounds to the nearest integer, ties to
                ' even. For example, a payroll of 1,000,000 over 82 days is 12195.12, returned as
                ' 12195; 5 over 2 is 2.5, returned as 2.
                Return CInt(lngPayroll / udtLeague.intProScheduleTotalDay)
            Else
                Return 0
            End If
        Catch ex As Exception
            CatchError(ex)
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Daily farm payroll cost of a team: PayrollFarmTotal plus the farm coach when asked, divided
    ''' by a day count. When the farm schedule has days, its length is the divisor. When the farm
    ''' league is off but booPaidFarmEvenIfDesactivate is set, farm salaries are still charged, and
    ''' the pro schedule length is used if the farm schedule is empty. Returns 0 for a bad or unused
    ''' team, during the playoffs, or when the needed schedule is empty.
    ''' </summary>
    Public Function ExpensePerDaysFarm(ByVal intTeam As Short, ByVal booIncludeCoach As Boolean, ByVal intSalaryYearCheck As Short, ByVal booSalaryCapCheck As Boolean) As Integer
        Try
            Dim lngPayroll As UInt32
            If intTeam < 1 Or intTeam > 100 Then
                GeneralError()
                Return 0
            End If
            If udtTeam(intTeam).booUse = False Then
                GeneralError()
                Return 0
            End If
            ' The playoff check stands apart here because the farm divisor depends on several
            ' flags, checked one case at a time below.
            If udtLeague.booPlayOffStarted Then
                Return 0
            End If
            ' Farm league on but its schedule has no days, so there is nothing to divide by.
            If udtLeague.booFarm And udtLeague.intFarmScheduleTotalDay = 0 Then
                Return 0
            End If
            ' Farm league off and not paid anyway, so the farm roster costs nothing per day.
            If udtLeague.booFarm = False And udtLeague.booPaidFarmEvenIfDesactivate = False Then
                Return 0
            End If
            ' Farm league off but still paid, so the pro schedule will be the divisor and must
            ' have days.
            If udtLeague.booFarm = False And udtLeague.booPaidFarmEvenIfDesactivate And udtLeague.intProScheduleTotalDay = 0 Then
                Return 0
            End If
            lngPayroll = PayrollFarmTotal(intTeam, intSalaryYearCheck, booSalaryCapCheck)

            ' Same coach handling as the pro side, using the farm coach stored under udtFarm and
            ' the farm coach switch.
            If booIncludeCoach = True And udtLeague.booFarmCoachDisabled = False Then
                If udtTeam(intTeam).udtFarm.intCoachID <> 0 Then
                    If udtCoach(udtTeam(intTeam).udtFarm.intCoachID).booUse = True Then
                        lngPayroll += udtCoach(udtTeam(intTeam).udtFarm.intCoachID).lngSalary
                    Else
                        ' An unused coach slot is reported and left out, and the result is still
                        ' returned.
                        GeneralError()
                    End If
                End If
            End If

            ' A farm schedule with days is used even when booFarm is off; the pro schedule serves
            ' only when the farm schedule is empty. Example: a farm total of 600,000 over 76 farm
            ' days is 7894.74, returned as 7895.
            If udtLeague.intFarmScheduleTotalDay > 0 Then
                Return CInt(lngPayroll / udtLeague.intFarmScheduleTotalDay)
            Else
                ' Reached only with a farm schedule of zero days; after the earlier guards, that
                ' means the farm league is off, still paid, and the pro schedule has days.
                ' Example: 600,000 over 82 pro days returns 7317.
                If udtLeague.booFarm = False And udtLeague.booPaidFarmEvenIfDesactivate And udtLeague.intProScheduleTotalDay > 0 Then
                    Return CInt(lngPayroll / udtLeague.intProScheduleTotalDay)
                Else
                    Return 0
                End If
            End If
        Catch ex As Exception
            CatchError(ex)
            Return 0
        End Try
    End Function


    ''' <summary>
    ''' Season payroll of the team's pro roster with the players, goalies and rules of ExpensePerDaysPro,
    ''' without the coach and without dividing by the schedule.
    ''' </summary>
    Public Function PayrollPro(ByVal intTeam As Short, ByVal intSalaryYearCheck As Short, ByVal booSalaryCapCheck As Boolean) As Integer
        Try
            ' Or and OrElse share a precedence level and group left to right, so the range test is
            ' finished before OrElse runs; an index outside 1 to 100 never reaches udtTeam.
            If intTeam < 1 Or intTeam > 100 OrElse udtTeam(intTeam).booUse = False Then
                GeneralError()
                Return 0
            End If
            ' CInt throws OverflowException for a UInt32 total above Integer.MaxValue, and the
            ' Catch turns that into 0.
            Return CInt(PayrollProTotal(intTeam, intSalaryYearCheck, booSalaryCapCheck))
        Catch ex As Exception
            CatchError(ex)
            Return 0
        End Try
    End Function

    ''' <summary>The total behind PayrollPro; a negative running total throws, for the caller's Catch.</summary>
    Private Function PayrollProTotal(ByVal intTeam As Short, ByVal intSalaryYearCheck As Short, ByVal booSalaryCapCheck As Boolean) As UInt32
        ' Starts at 0, so a team with no matching player or goalie returns 0.
        Dim lngPayroll As UInt32
        Dim intCounter As Short
        ' Every player slot is scanned; a player counts only if the slot is in use, belongs to
        ' intTeam and has a contract greater than 0.
        For intCounter = 1 To 10000
            If udtPlayer(intCounter).booUse = True And udtPlayer(intCounter).intTeam = intTeam And udtPlayer(intCounter).intContract > 0 Then
                ' An intStatus(1) of 2 or more puts the player on the pro side of this total.
                ' Status 0 or 1 goes to the else branch, which counts only players flagged
                ' booProSalaryinFarm; those same status values are the ones PayrollFarmTotal picks
                ' up.
                If udtPlayer(intCounter).intStatus(1) >= 2 Then

                    ' With the cap check on, booExcludeFromPayroll removes the player from the
                    ' total; with it off, the flag is ignored. In both modes a player adds the
                    ' chosen salary year when sngCondition is at least intInjuryPayroll. A
                    ' suspended player subtracts it when booSuspensionPayroll is set, so a healthy
                    ' suspended player nets 0: +900,000, then -900,000.
                    If booSalaryCapCheck = True Then
                        ''So we are on Salary Cap
                        If udtPlayer(intCounter).booExcludeFromPayroll = False Then
                            ''Payroll rule
                            ''Start with health
                            If udtPlayer(intCounter).sngCondition >= udtLeague.intInjuryPayroll Then lngPayroll += udtPlayer(intCounter).lngSalary(intSalaryYearCheck)
                            ''Suspension

                            If udtPlayer(intCounter).intSuspension > 0 And udtLeague.booSuspensionPayroll Then lngPayroll -= udtPlayer(intCounter).lngSalary(intSalaryYearCheck)
                        Else
                            'Exclude from Payroll
                        End If
                    Else
                        'Not on salary cap
                        If udtPlayer(intCounter).sngCondition >= udtLeague.intInjuryPayroll Then lngPayroll += udtPlayer(intCounter).lngSalary(intSalaryYearCheck)
                        ' Same add and subtract as the cap branch, without the exclusion flag.
                        If udtPlayer(intCounter).intSuspension > 0 And udtLeague.booSuspensionPayroll Then lngPayroll -= udtPlayer(intCounter).lngSalary(intSalaryYearCheck)
                    End If

                Else
                    'Lower than 2
                    If udtPlayer(intCounter).booProSalaryinFarm Then

                        ' Farm-status players whose pro salary stays on the pro books. Under the
                        ' cap check, boo1WayContractSalaryCapLeagueMinimumSalary decides how they
                        ' count: as a percentage of salary, or as the salary above
                        ' lngBuriedContract. Without the cap check they count in full. Example
                        ' with int1WayContractSalaryCapPct at 50: a 1,000,000 salary adds
                        ' 1,000,000 * 50 / 100 = 500,000.
                        If booSalaryCapCheck = True Then
                            ''So we are on Salary Cap
                            If udtPlayer(intCounter).booExcludeFromPayroll = False Then
                                ''Payroll rule
                                If udtLeague.boo1WayContractSalaryCapLeagueMinimumSalary = False Then
                                    'Start with health
                                    If udtPlayer(intCounter).sngCondition >= udtLeague.intInjuryPayroll Then lngPayroll = CUInt(lngPayroll + CLng(udtPlayer(intCounter).lngSalary(intSalaryYearCheck)) * udtLeague.int1WayContractSalaryCapPct / 100)
                                    'Suspension
                                    If udtPlayer(intCounter).intSuspension > 0 And udtLeague.booSuspensionPayroll Then lngPayroll = CUInt(lngPayroll - CLng(udtPlayer(intCounter).lngSalary(intSalaryYearCheck)) * udtLeague.int1WayContractSalaryCapPct / 100)
                                Else
                                    ''So we are counting as league minimum
                                    Dim sngConvert As Single
                                    'Start with health
                                    sngConvert = CSng(udtPlayer(intCounter).lngSalary(intSalaryYearCheck)) - CSng(udtLeague.lngBuriedContract)
                                    ' Keeps only the part of the salary above lngBuriedContract,
                                    ' floored at 0. With 1,000,000 buried, a 1,200,000 salary
                                    ' counts 200,000 and an 800,000 salary counts 0.
                                    If sngConvert < 0 Then sngConvert = 0
                                    ' The sum goes through Single, and CUInt rounds it back to a
                                    ' whole number.
                                    If udtPlayer(intCounter).sngCondition >= udtLeague.intInjuryPayroll Then lngPayroll = CUInt(CSng(lngPayroll) + sngConvert)
                                    'Suspension
                                    If udtPlayer(intCounter).intSuspension > 0 And udtLeague.booSuspensionPayroll Then lngPayroll = CUInt(CSng(lngPayroll) - sngConvert)

                                End If
                            Else
                                'Exclude from Payroll
                            End If
                        Else
                            'Not on salary cap
                            If udtPlayer(intCounter).sngCondition >= udtLeague.intInjuryPayroll Then lngPayroll += udtPlayer(intCounter).lngSalary(intSalaryYearCheck)
                            ' Without the cap check, a farm-status player with booProSalaryinFarm
                            ' counts full salary, with no percentage or buried amount applied.
                            If udtPlayer(intCounter).intSuspension > 0 And udtLeague.booSuspensionPayroll Then lngPayroll -= udtPlayer(intCounter).lngSalary(intSalaryYearCheck)
                        End If
                    End If
                End If
            End If
        Next intCounter

        ' Goalies go through the same rules over slots 1 to 1000 and add to the same running
        ' total, so the result covers players and goalies together.
        For intCounter = 1 To 1000
            If udtGoaler(intCounter).booUse = True And udtGoaler(intCounter).intTeam = intTeam And udtGoaler(intCounter).intContract > 0 Then
                ' Status 2 or more puts the goalie on the pro side, as for players.
                If udtGoaler(intCounter).intStatus(1) >= 2 Then

                    If booSalaryCapCheck = True Then
                        ''So we are on Salary Cap
                        If udtGoaler(intCounter).booExcludeFromPayroll = False Then
                            ''Payroll rule
                            'Start with health
                            If udtGoaler(intCounter).sngCondition >= udtLeague.intInjuryPayroll Then lngPayroll += udtGoaler(intCounter).lngSalary(intSalaryYearCheck)
                            'Suspension
                            If udtGoaler(intCounter).intSuspension > 0 And udtLeague.booSuspensionPayroll Then lngPayroll -= udtGoaler(intCounter).lngSalary(intSalaryYearCheck)
                        Else
                            'Exclude from Payroll
                        End If
                    Else
                        'Not on salary cap
                        If udtGoaler(intCounter).sngCondition >= udtLeague.intInjuryPayroll Then lngPayroll += udtGoaler(intCounter).lngSalary(intSalaryYearCheck)
                        If udtGoaler(intCounter).intSuspension > 0 And udtLeague.booSuspensionPayroll Then lngPayroll -= udtGoaler(intCounter).lngSalary(intSalaryYearCheck)
                    End If

                Else
                    'Lower than 2
                    If udtGoaler(intCounter).booProSalaryinFarm Then
                        ' Cap handling for farm-status goalies with booProSalaryinFarm mirrors the
                        ' player branch above.
                        If booSalaryCapCheck = True Then
                            ''So we are on Salary Cap
                            If udtGoaler(intCounter).booExcludeFromPayroll = False Then
                                ''Payroll rule
                                If udtLeague.boo1WayContractSalaryCapLeagueMinimumSalary = False Then
                                    'Start with health
                                    If udtGoaler(intCounter).sngCondition >= udtLeague.intInjuryPayroll Then lngPayroll = CUInt(lngPayroll + CLng(udtGoaler(intCounter).lngSalary(intSalaryYearCheck)) * udtLeague.int1WayContractSalaryCapPct / 100)
                                    'Suspension
                                    If udtGoaler(intCounter).intSuspension > 0 And udtLeague.booSuspensionPayroll Then lngPayroll = CUInt(lngPayroll - CLng(udtGoaler(intCounter).lngSalary(intSalaryYearCheck)) * udtLeague.int1WayContractSalaryCapPct / 100)
                                Else
                                    ''So we are counting as league minimum
                                    Dim sngConvert As Single
                                    'Start with health
                                    sngConvert = CSng(udtGoaler(intCounter).lngSalary(intSalaryYearCheck)) - CSng(udtLeague.lngBuriedContract)
                                    ' Salary above lngBuriedContract, never below 0.
                                    If sngConvert < 0 Then sngConvert = 0
                                    If udtGoaler(intCounter).sngCondition >= udtLeague.intInjuryPayroll Then lngPayroll = CUInt(CSng(lngPayroll) + sngConvert)
                                    'Suspension
                                    If udtGoaler(intCounter).intSuspension > 0 And udtLeague.booSuspensionPayroll Then lngPayroll = CUInt(CSng(lngPayroll) - sngConvert)
                                End If
                            Else
                                'Exclude from Payroll
                            End If
                        Else
                            'Not on salary cap
                            If udtGoaler(intCounter).sngCondition >= udtLeague.intInjuryPayroll Then lngPayroll += udtGoaler(intCounter).lngSalary(intSalaryYearCheck)
                            If udtGoaler(intCounter).intSuspension > 0 And udtLeague.booSuspensionPayroll Then lngPayroll -= udtGoaler(intCounter).lngSalary(intSalaryYearCheck)
                        End If
                    End If
                End If
            End If
        Next intCounter
        ' Returned as an unsigned total; the public callers convert it with CInt or divide it by
        ' days.
        Return lngPayroll
    End Function

    ''' <summary>
    ''' Season payroll of the team's farm roster with the players, goalies and rules of ExpensePerDaysFarm,
    ''' without the coach and without dividing by the schedule.
    ''' </summary>
    Public Function PayrollFarm(ByVal intTeam As Short, ByVal intSalaryYearCheck As Short, ByVal booSalaryCapCheck As Boolean) As Integer
        Try
            ' Same short-circuit range and in-use check as PayrollPro.
            If intTeam < 1 Or intTeam > 100 OrElse udtTeam(intTeam).booUse = False Then
                GeneralError()
                Return 0
            End If
            ' CInt throws past Integer.MaxValue, and the Catch then returns 0.
            Return CInt(PayrollFarmTotal(intTeam, intSalaryYearCheck, booSalaryCapCheck))
        Catch ex As Exception
            CatchError(ex)
            Return 0
        End Try
    End Function

    ''' <summary>The total behind PayrollFarm; a negative running total throws, for the caller's Catch.</summary>
    Private Function PayrollFarmTotal(ByVal intTeam As Short, ByVal intSalaryYearCheck As Short, ByVal booSalaryCapCheck As Boolean) As UInt32
        ' Starts at 0, so an empty farm roster gives 0.
        Dim lngPayroll As UInt32
        Dim intCounter As Short
        For intCounter = 1 To 10000
            If udtPlayer(intCounter).booUse = True And udtPlayer(intCounter).intTeam = intTeam Then
                ' Status 0 or 1 with a contract marks the farm roster, the complement of the
                ' status test in PayrollProTotal.
                If udtPlayer(intCounter).intStatus(1) <= 1 And udtPlayer(intCounter).intContract > 0 Then

                    ' With the cap check on, excluded players add nothing; with it off, the
                    ' exclusion flag is ignored and the same rules apply.
                    If booSalaryCapCheck = True Then
                        ''So we are on Salary Cap
                        If udtPlayer(intCounter).booExcludeFromPayroll = False Then
                            ''Payroll rule
                            'Start with health
                            If udtPlayer(intCounter).sngCondition >= udtLeague.intInjuryPayroll Then
                                ' Once the player's intProGP(0) reaches
                                ' intFarmPlayerPayAsProAfterXGame, the farm is charged full
                                ' salary; a threshold of 0 turns this rule off. Example: with a
                                ' threshold of 10 and 12 pro games, all of a 400,000 salary is
                                ' charged.
                                If udtPlayer(intCounter).intProGP(0) >= udtLeague.intFarmPlayerPayAsProAfterXGame And udtLeague.intFarmPlayerPayAsProAfterXGame <> 0 Then
                                    lngPayroll += udtPlayer(intCounter).lngSalary(intSalaryYearCheck)
                                Else
                                    If udtPlayer(intCounter).booProSalaryinFarm = False Then
                                        ' Below that threshold, only players without
                                        ' booProSalaryinFarm are charged here, at intFarmSalaryPct
                                        ' percent: 400,000 * (25 / 100) = 100,000. Players with
                                        ' the flag add nothing, since PayrollProTotal counts them.
                                        lngPayroll = CUInt(CSng(lngPayroll) + CSng(udtPlayer(intCounter).lngSalary(intSalaryYearCheck) * (udtLeague.intFarmSalaryPct / 100)))
                                    End If
                                End If
                            End If
                            'Suspension
                            If udtPlayer(intCounter).intSuspension > 0 And udtLeague.booSuspensionPayroll Then
                                ' A suspension removes the amount the health step would add,
                                ' picked by the same games-played test, so a healthy suspended
                                ' player nets 0.
                                If udtPlayer(intCounter).intProGP(0) >= udtLeague.intFarmPlayerPayAsProAfterXGame And udtLeague.intFarmPlayerPayAsProAfterXGame <> 0 Then
                                    lngPayroll -= udtPlayer(intCounter).lngSalary(intSalaryYearCheck)
                                Else
                                    If udtPlayer(intCounter).booProSalaryinFarm = False Then
                                        lngPayroll = CUInt(CSng(lngPayroll) - CSng(udtPlayer(intCounter).lngSalary(intSalaryYearCheck) * (udtLeague.intFarmSalaryPct / 100)))
                                    End If
                                End If
                            End If
                        Else
                            'Exclude from Payroll
                        End If
                    Else
                        'Not on salary cap
                        If udtPlayer(intCounter).sngCondition >= udtLeague.intInjuryPayroll Then
                            ' Without the cap check, the same games-played and percentage rules
                            ' apply, just with no exclusion flag.
                            If udtPlayer(intCounter).intProGP(0) >= udtLeague.intFarmPlayerPayAsProAfterXGame And udtLeague.intFarmPlayerPayAsProAfterXGame <> 0 Then
                                lngPayroll += udtPlayer(intCounter).lngSalary(intSalaryYearCheck)
                            Else
                                If udtPlayer(intCounter).booProSalaryinFarm = False Then
                                    lngPayroll = CUInt(CSng(lngPayroll) + CSng(udtPlayer(intCounter).lngSalary(intSalaryYearCheck) * (udtLeague.intFarmSalaryPct / 100)))
                                End If
                            End If
                        End If
                        If udtPlayer(intCounter).intSuspension > 0 And udtLeague.booSuspensionPayroll Then
                            If udtPlayer(intCounter).intProGP(0) >= udtLeague.intFarmPlayerPayAsProAfterXGame And udtLeague.intFarmPlayerPayAsProAfterXGame <> 0 Then
                                lngPayroll -= udtPlayer(intCounter).lngSalary(intSalaryYearCheck)
                            Else
                                If udtPlayer(intCounter).booProSalaryinFarm = False Then
                                    lngPayroll = CUInt(CSng(lngPayroll) - CSng(udtPlayer(intCounter).lngSalary(intSalaryYearCheck) * (udtLeague.intFarmSalaryPct / 100)))
                                End If
                            End If
                        End If
                    End If

                End If
            End If
        Next intCounter

        ' Goalies repeat the farm rules over slots 1 to 1000 and add to the same total.
        For intCounter = 1 To 1000
            If udtGoaler(intCounter).booUse = True And udtGoaler(intCounter).intTeam = intTeam Then
                If udtGoaler(intCounter).intStatus(1) <= 1 And udtGoaler(intCounter).intContract > 0 Then

                    If booSalaryCapCheck = True Then
                        ''So we are on Salary Cap
                        If udtGoaler(intCounter).booExcludeFromPayroll = False Then
                            ''Payroll rule
                            'Start with health
                            If udtGoaler(intCounter).sngCondition >= udtLeague.intInjuryPayroll Then
                                ' A goalie's intProGP(0) is tested against the same league
                                ' threshold as players.
                                If udtGoaler(intCounter).intProGP(0) >= udtLeague.intFarmPlayerPayAsProAfterXGame And udtLeague.intFarmPlayerPayAsProAfterXGame <> 0 Then
                                    lngPayroll += udtGoaler(intCounter).lngSalary(intSalaryYearCheck)
                                Else
                                    If udtGoaler(intCounter).booProSalaryinFarm = False Then
                                        lngPayroll = CUInt(CSng(lngPayroll) + CSng(udtGoaler(intCounter).lngSalary(intSalaryYearCheck) * (udtLeague.intFarmSalaryPct / 100)))
                                    End If
                                End If
                            End If
                            'Suspension
                            If udtGoaler(intCounter).intSuspension > 0 And udtLeague.booSuspensionPayroll Then
                                If udtGoaler(intCounter).intProGP(0) >= udtLeague.intFarmPlayerPayAsProAfterXGame And udtLeague.intFarmPlayerPayAsProAfterXGame <> 0 Then
                                    lngPayroll -= udtGoaler(intCounter).lngSalary(intSalaryYearCheck)
                                Else
                                    If udtGoaler(intCounter).booProSalaryinFarm = False Then
                                        lngPayroll = CUInt(CSng(lngPayroll) - CSng(udtGoaler(intCounter).lngSalary(intSalaryYearCheck) * (udtLeague.intFarmSalaryPct / 100)))
                                    End If
                                End If
                            End If
                        Else
                            'Exclude from Payroll
                        End If
                    Else
                        'Not on salary cap
                        If udtGoaler(intCounter).sngCondition >= udtLeague.intInjuryPayroll Then
                            If udtGoaler(intCounter).intProGP(0) >= udtLeague.intFarmPlayerPayAsProAfterXGame And udtLeague.intFarmPlayerPayAsProAfterXGame <> 0 Then
                                lngPayroll += udtGoaler(intCounter).lngSalary(intSalaryYearCheck)
                            Else
                                If udtGoaler(intCounter).booProSalaryinFarm = False Then
                                    lngPayroll = CUInt(CSng(lngPayroll) + CSng(udtGoaler(intCounter).lngSalary(intSalaryYearCheck) * (udtLeague.intFarmSalaryPct / 100)))
                                End If
                            End If
                        End If
                        If udtGoaler(intCounter).intSuspension > 0 And udtLeague.booSuspensionPayroll Then
                            If udtGoaler(intCounter).intProGP(0) >= udtLeague.intFarmPlayerPayAsProAfterXGame And udtLeague.intFarmPlayerPayAsProAfterXGame <> 0 Then
                                lngPayroll -= udtGoaler(intCounter).lngSalary(intSalaryYearCheck)
                            Else
                                If udtGoaler(intCounter).booProSalaryinFarm = False Then
                                    lngPayroll = CUInt(CSng(lngPayroll) - CSng(udtGoaler(intCounter).lngSalary(intSalaryYearCheck) * (udtLeague.intFarmSalaryPct / 100)))
                                End If
                            End If
                        End If
                    End If

                End If
            End If
        Next intCounter
        ' Returned as an unsigned total, like PayrollProTotal.
        Return lngPayroll
    End Function

    ''' <summary>
    ''' Counts rows in the pro or farm schedule that are in use and have intTeam as home or visitor.
    ''' Returns 0 for a bad or unused team, or when the chosen schedule's done flag is not set.
    ''' </summary>
    Public Function HowManyGameLeft(ByVal intTeam As Short, ByVal booPro As Boolean) As Short
        Try
            Dim intCounter As Short
            ' The function name serves as the counter, starting from 0.
            HowManyGameLeft = 0

            If intTeam < 1 Or intTeam > 100 Then
                GeneralError()
                Return 0
            End If
            If udtTeam(intTeam).booUse = False Then
                GeneralError()
                Return 0
            End If
            If booPro = True Then
                ' No count is made until the pro schedule is flagged as done.
                If udtLeague.booProScheduleDone = False Then
                    Return 0
                End If
                ' All 5000 slots are scanned, and unused rows are skipped.
                For intCounter = 1 To 5000
                    If udtProSchedule(intCounter).booUse = True Then
                        ' The home and visitor tests are joined into one condition, so each row
                        ' adds at most 1.
                        If udtProSchedule(intCounter).intHomeTeam = intTeam Or udtProSchedule(intCounter).intVisitorTeam = intTeam Then
                            HowManyGameLeft += 1S
                        End If
                    End If
                Next intCounter
            Else
                ' The farm side follows the same rules, using udtFarmSchedule and the farm done
                ' flag.
                If udtLeague.booFarmScheduleDone = False Then
                    Return 0
                End If
                For intCounter = 1 To 5000
                    If udtFarmSchedule(intCounter).booUse = True Then
                        If udtFarmSchedule(intCounter).intHomeTeam = intTeam Or udtFarmSchedule(intCounter).intVisitorTeam = intTeam Then
                            HowManyGameLeft += 1S
                        End If
                    End If
                Next intCounter
            End If
            Return HowManyGameLeft
        Catch ex As Exception
            CatchError(ex)
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Counts in-use schedule rows where the two teams meet, in either home and visitor order, so
    ''' swapping intTeam1 and intTeam2 gives the same count for two different teams. Returns 0 for a
    ''' bad or unused team or an unfinished schedule.
    ''' </summary>
    Public Function HowManyGameTeamVsTeam(ByVal intTeam1 As Short, ByVal intTeam2 As Short, ByVal booPro As Boolean) As Integer
        Try
            Dim intCounter As Short
            HowManyGameTeamVsTeam = 0

            ' Both indexes must lie in 1 to 100 before either team slot is read below.
            If intTeam1 < 1 Or intTeam1 > 100 Or intTeam2 < 1 Or intTeam2 > 100 Then
                GeneralError()
                Return 0
            End If
            If udtTeam(intTeam1).booUse = False Or udtTeam(intTeam2).booUse = False Then
                GeneralError()
                Return 0
            End If
            If booPro = True Then
                If udtLeague.booProScheduleDone = False Then
                    Return 0
                End If
                For intCounter = 1 To 5000
                    If udtProSchedule(intCounter).booUse = True Then
                        ' Team1 at home with Team2 visiting.
                        If udtProSchedule(intCounter).intHomeTeam = intTeam1 Then
                            If udtProSchedule(intCounter).intVisitorTeam = intTeam2 Then
                                HowManyGameTeamVsTeam += 1
                            End If
                        End If
                        ' Team1 visiting with Team2 at home; both tests run on each row.
                        If udtProSchedule(intCounter).intVisitorTeam = intTeam1 Then
                            If udtProSchedule(intCounter).intHomeTeam = intTeam2 Then
                                HowManyGameTeamVsTeam += 1
                            End If
                        End If
                    End If
                Next intCounter
            Else
                ' The farm schedule is counted the same way, after its own done flag is checked.
                If udtLeague.booFarmScheduleDone = False Then
                    Return 0
                End If
                For intCounter = 1 To 5000
                    If udtFarmSchedule(intCounter).booUse = True Then
                        If udtFarmSchedule(intCounter).intHomeTeam = intTeam1 Then
                            If udtFarmSchedule(intCounter).intVisitorTeam = intTeam2 Then
                                HowManyGameTeamVsTeam += 1
                            End If
                        End If
                        If udtFarmSchedule(intCounter).intVisitorTeam = intTeam1 Then
                            If udtFarmSchedule(intCounter).intHomeTeam = intTeam2 Then
                                HowManyGameTeamVsTeam += 1
                            End If
                        End If
                    End If
                Next intCounter
            End If
            Return HowManyGameTeamVsTeam
        Catch ex As Exception
            CatchError(ex)
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Returns True when strName, trimmed, equals any trimmed entry in the fixed table below.
    ''' Returns False when nothing matches or an error is caught.
    ''' </summary>
    Public Function PirateCheck(ByVal strName As String) As Boolean
        Try
            Dim intCounter As Integer
            Dim strCheck(0 To 80) As String
            ' False is the result when the loop finds no match and falls through.
            PirateCheck = False
            strCheck(0) = "55-PaulWinter"
            strCheck(1) = "20-LucasMorel"
            strCheck(2) = "34-KevinHolt"
            strCheck(3) = "48-OlegPetrenko"
            strCheck(4) = "32-RyanCole"
            strCheck(5) = "76-AmberFoster"
            strCheck(6) = "20-IgorVolkin"
            strCheck(7) = "20-DerekPrice"
            strCheck(8) = "61-Jean-PierreDorval"
            strCheck(9) = "20-HenriBoucher"
            strCheck(10) = "17-RaphaelGendron"
            strCheck(11) = "30-MathisCaron"
            strCheck(12) = "65-ExampleStudio"
            strCheck(13) = "24-RolandPicard"
            strCheck(14) = "64-Louis-ThomasVallee"
            strCheck(15) = "17-EmilyWatson"
            strCheck(16) = "70-AmélieFortier"
            strCheck(17) = "53-TomBaker"
            strCheck(18) = "25-Pierre-LucDion"
            strCheck(19) = "91-PabloReyes"
            strCheck(20) = "32-DenisLabbe"
            strCheck(21) = "99-GregHarlow"
            strCheck(22) = "44-SylvieMarchand"
            strCheck(23) = "77-FelixDube-Lacroix"
            strCheck(24) = "99-OlivierPaquet"
            strCheck(25) = "27-Jean-MarcBeaulieu"
            strCheck(26) = "21-KyleNorman"
            strCheck(27) = "87-DanaWells"
            strCheck(28) = "20-VincentVallee"
            strCheck(29) = "56-IgorVolkin"
            strCheck(30) = "88-Pierre-LucBrassard"
            strCheck(31) = "34-MaximeSavard"
            strCheck(32) = "56-IlzeKalnina"
            strCheck(33) = "22-NeilHarper"
            strCheck(34) = "18-Radulescu"
            strCheck(35) = "88-Pierre-LucBrassard"
            strCheck(36) = "48-KarlWeissmann"
            strCheck(37) = "69-TomasNovak"
            strCheck(38) = "47-XavierGirouard"
            strCheck(39) = "30-VincentVallee"
            strCheck(40) = "98-GavinMcRae"
            strCheck(41) = "88-DiegoLemay"
            strCheck(42) = "53-HugoThibault"
            strCheck(43) = "74-BenoitLacasse"
            strCheck(44) = "93-PeterHalvorsen"
            strCheck(45) = "56-KevinPelletier"
            strCheck(46) = "65-DmitriKorolev"
            strCheck(47) = "31-BenoitRochon"
            strCheck(48) = "14-ExampleNetworks"
            strCheck(49) = "18-CedricLanglois"
            strCheck(50) = "85-DemoGraphix"
            strCheck(51) = "36-GaryMilton"
            strCheck(52) = "47-JulesBrisson"
            strCheck(53) = "42-RenÃ©Lussier"
            strCheck(54) = "42-RenéLussier"
            strCheck(55) = "44-GabrielMorin"
            strCheck(56) = "53-ToddMarsh"
            strCheck(57) = "64-NicolasBeaudry"
            strCheck(58) = "54-EnzoLang"
            strCheck(59) = "90-CraigDunlop"
            strCheck(60) = "11-BrandonHale"
            strCheck(61) = "79-1234ruemodele"
            strCheck(62) = "31-ColetteThibault"
            strCheck(63) = "82-AdamWhitcombe"
            strCheck(64) = "99-MarcoBellini"
            strCheck(65) = "60-FelixDurocher"
            strCheck(66) = "81-SeanHarris"
            strCheck(67) = "54-LionelRoussel"
            strCheck(68) = "57-WalterPrevost"
            strCheck(69) = "31-LucasLang"
            strCheck(70) = "97-KlausBrenner"
            strCheck(71) = "60-FelixDurocher"
            strCheck(72) = "31-AdrienPoitras"
            strCheck(73) = "18-TonyRicci"
            strCheck(74) = "43-KevenBeaudry"
            strCheck(75) = "83-KevinLeduc"
            strCheck(76) = "88-BorisLindqvist"
            strCheck(77) = "70-AmÃ©lieFortier"
            strCheck(78) = "11-GregoireNadeau"
            strCheck(79) = "70-Jean-Guy Mercier"
            strCheck(80) = "36-EdwardBlake"

            ' Walks the table from bound to bound. The first match returns at once, so entries
            ' that appear more than once do not change the result.
            For intCounter = strCheck.GetLowerBound(0) To strCheck.GetUpperBound(0)
                ' Trim on both sides means leading and trailing spaces are ignored; inner
                ' characters must match as written.
                If Trim(strName) = Trim(strCheck(intCounter)) Then
                    Return True
                End If
            Next intCounter
        Catch ex As Exception
            CatchError(ex)
            Return False
        End Try
    End Function

End Module
