' Manages the shared skater, goalie, team and coach records of a hockey league. The central
' routine, AutoRoster, works in stages. It ranks a team's eligible skaters and then its goalies by
' overall rating. It marks the best as playing for the pro club within position minimums and the
' salary cap, sends unpicked pro players to the farm where allowed, and fills the farm lineup from
' the rest, logging moves as transactions. Skater ids run from 1 to 10000 and goalie ids from
' 10001 to 11000, and PlayerRecord maps both to one record type used by the status, rating, salary
' and morale helpers. Line helpers clear one player or whole days, and the rest compute ages,
' coach payroll and roster counts.
Option Explicit On
Option Strict On
Imports LorneDor.ClientVariable
Imports LorneDor.Variable

Partial Public Module MainFunction
    Public Function AgeFromDate(ByVal dtDate As Date) As Short
        Try
            Dim dtCalculatingDate As Date
            ' The reference date is the free-agent date when intOutputPage is 39 and that option
            ' is on, otherwise the league's fixed date if one is set, otherwise today.
            If intOutputPage = 39 And udtLeague.booFreeAgentUseDateAgeCalculation Then
                dtCalculatingDate = udtLeague.dtFreeAgentDateAgeCalculation
            ElseIf udtLeague.booUseDateAgeCalculation Then
                dtCalculatingDate = udtLeague.dtDateAgeCalculation
            Else
                dtCalculatingDate = Date.Now
            End If
            ' Days between the dates are divided by 365.25 and truncated toward zero, so a gap of
            ' 10000 days gives 27.38 and an age of 27.
            AgeFromDate =
                CShort(Fix(
                    ((dtCalculatingDate.Subtract(dtDate)).Days) / 365.25))
            ' A birth date later than the reference date gives a negative result, which is raised
            ' to 0; any error also returns 0.
            If AgeFromDate < 0 Then AgeFromDate = 0
        Catch ex As Exception
            CatchError(ex)
            AgeFromDate = 0
        End Try
    End Function
    ''' <summary>
    ''' Sets every skater's and goalie's status for game day intDay on one team. The passes below
    ''' use 3 for picked for the pro game, 2 for pro but not picked, 1 for picked for the farm game
    ''' and 0 for farm but not picked. With booPartial, players already on the pro side rank ahead
    ''' of all others and nobody is sent down. booVerbose controls only the shortage and success
    ''' messages.
    ''' </summary>
    Public Sub AutoRoster(ByVal intTeam As Short, ByVal intDay As Short, ByVal booVerbose As Boolean, Optional ByVal booPartial As Boolean = False)
        Try
            ' A team outside 1 to 100 or not in use raises GeneralError and leaves every status
            ' unchanged.
            If intTeam < 1 Or intTeam > 100 Then
                GeneralError()
                Exit Sub
            End If
            If udtTeam(intTeam).booUse = False Then
                GeneralError()
                Exit Sub
            End If
            Dim intPlayerSend As Short
            Dim intNumSend As Integer
            Dim intPlayer() As Integer = New Integer(5) {}
            Dim intPlayerCount As Integer
            Dim intPlayerCheck As Integer
            Dim intPlayerSendByWaivers As Integer
            Dim booCapHit As Boolean
            Dim intMax As Integer
            Dim strError As String = ""
            Dim intProNumOfDay As Short
            Dim intFarmNumOfDay As Short
            ' Game days left in each schedule, counting intNextDay itself: 82 total days with next
            ' day 80 gives 3. Past the end the value is held at 0, so the per-day expense terms
            ' below add nothing.
            intProNumOfDay = CShort(udtLeague.intProScheduleTotalDay - udtLeague.intNextDay + 1)
            intFarmNumOfDay = CShort(udtLeague.intFarmScheduleTotalDay - udtLeague.intNextDay + 1)
            If intProNumOfDay < 0 Then intProNumOfDay = 0
            If intFarmNumOfDay < 0 Then intFarmNumOfDay = 0
            ' intMax is the team payroll measured against the cap, and it is kept current as
            ' players move below. Modes 3 and 6 use PayrollPro, plus coaches and farm when the
            ' league counts them. Modes 1, 2, 4 and 5 use payroll already spent plus daily expense
            ' times days left. Modes 3, 1 and 2 pass 1 to these helpers, while 6, 4 and 5 pass 0.
            ' Any other mode starts at 0.
            If udtLeague.intSalaryCap = 3 Then
                intMax = PayrollPro(intTeam, 1, True)
                If udtLeague.booCoachinPayRoll = True Then
                    intMax = intMax + PayrollCoach(intTeam)
                End If
                If udtLeague.booFarmPayRoll = True Then
                    intMax = intMax + PayrollFarm(intTeam, 1, True)
                End If
            ElseIf udtLeague.intSalaryCap = 6 Then
                intMax = PayrollPro(intTeam, 0, True)
                If udtLeague.booCoachinPayRoll = True Then
                    intMax = intMax + PayrollCoach(intTeam)
                End If
                If udtLeague.booFarmPayRoll = True Then
                    intMax = intMax + PayrollFarm(intTeam, 0, True)
                End If
            ElseIf udtLeague.intSalaryCap = 1 Or udtLeague.intSalaryCap = 2 Then
                intMax = CInt(udtTeam(intTeam).lngPayroll +
                              CUInt(ExpensePerDaysPro(intTeam, udtLeague.booCoachinPayRoll, 1, True) * intProNumOfDay))
                If udtLeague.booFarmPayRoll = True Then
                    intMax = CInt(intMax + udtTeam(intTeam).udtFarm.lngPayroll +
                        CUInt(ExpensePerDaysFarm(intTeam, udtLeague.booCoachinPayRoll, 1, True) * intFarmNumOfDay))
                End If
            ElseIf udtLeague.intSalaryCap = 4 Or udtLeague.intSalaryCap = 5 Then
                intMax = CInt(udtTeam(intTeam).lngPayroll +
                              CUInt(ExpensePerDaysPro(intTeam, udtLeague.booCoachinPayRoll, 0, True) * intProNumOfDay))
                If udtLeague.booFarmPayRoll = True Then
                    intMax = CInt(intMax + udtTeam(intTeam).udtFarm.lngPayroll +
                        CUInt(ExpensePerDaysFarm(intTeam, udtLeague.booCoachinPayRoll, 0, True) * intFarmNumOfDay))
                End If
            Else
                intMax = 0
            End If
            ' When bonuses count toward payroll, the team's lngSpecialSalaryCap(1) is added before
            ' any moves are priced.
            If udtLeague.booBonusinPayroll = True Then
                intMax = intMax + udtTeam(intTeam).lngSpecialSalaryCap(1)
            End If
            ' intPlace holds player ids and intPlaceNum their sort keys; both are shared module
            ' arrays and are cleared so this fill starts empty.
            ResetPlaceArray()
            Dim intFarmInGame As Integer
            ' The farm pass picks one skater fewer than intFarmPlayerInGame unless full farm is on
            ' for the league or this team; 18 becomes 17.
            intFarmInGame = udtLeague.intFarmPlayerInGame - 1
            If udtLeague.booFullFarm = True Or udtTeam(intTeam).udtFarm.booFullFarm = True Then
                intFarmInGame = intFarmInGame + 1
            End If
            intPlayerCheck = 0 : intNumSend = 0
            ' A skater qualifies when his condition, projected at the lowest recovery rate over
            ' the days before intDay, reaches 95. His suspension must also end before intDay, he
            ' must have a contract, and his salary must lie within the league limits. For example,
            ' condition 90 with rate 2.5 on day 3 projects to 95. Position counts overlap: a
            ' skater listed at C and LW adds to both.
            For intPlayerSend = 1 To 10000
                If udtPlayer(intPlayerSend).booUse = True And udtPlayer(intPlayerSend).intTeam = intTeam Then
                    If udtPlayer(intPlayerSend).sngCondition + (sngLowestRecoveryRate * (intDay - 1)) >= 95 And udtPlayer(intPlayerSend).intSuspension - intDay < 0 And udtPlayer(intPlayerSend).intContract > 0 And udtPlayer(intPlayerSend).lngSalary(1) >= udtLeague.lngMinimumSalary And udtPlayer(intPlayerSend).lngSalary(1) <= udtLeague.lngMaxSalary Then
                        If udtPlayer(intPlayerSend).booPosition(1) = True Then intPlayer(1) += 1
                        If udtPlayer(intPlayerSend).booPosition(2) = True Then intPlayer(2) += 1
                        If udtPlayer(intPlayerSend).booPosition(3) = True Then intPlayer(3) += 1
                        If udtPlayer(intPlayerSend).booPosition(4) = True Then intPlayer(4) += 1
                        intNumSend += 1
                        ' The sort key is the overall rating. In partial mode, players already on
                        ' the pro side get 100 more, so a pro player rated 70 keys at 170 and is
                        ' tried before a farm player rated 85.
                        intPlaceNum(intNumSend) = Overall(intPlayerSend) : intPlace(intNumSend) = intPlayerSend
                        If booPartial = True Then
                            If udtPlayer(intPlayerSend).intStatus(intDay) >=
                               2 Then intPlaceNum(intNumSend) += 100S
                        End If
                    ElseIf udtPlayer(intPlayerSend).sngCondition < 95 Or udtPlayer(intPlayerSend).intSuspension <> 0 Or udtPlayer(intPlayerSend).lngSalary(1) < udtLeague.lngMinimumSalary Or udtPlayer(intPlayerSend).lngSalary(1) > udtLeague.lngMaxSalary Then
                        ' A skater failing today's checks (current condition under 95, any
                        ' suspension, salary outside the limits) loses a picked slot on all days
                        ' through day code 100: 3 falls to 2 and 1 to 0, so he stays on the same
                        ' side.
                        If udtPlayer(intPlayerSend).intStatus(intDay) = 3 Then PlayerStatus(intPlayerSend, 2, 100)
                        If udtPlayer(intPlayerSend).intStatus(intDay) = 1 Then PlayerStatus(intPlayerSend, 0, 100)
                    End If
                End If
            Next
            ' Keys and ids are sorted together in ascending order over indexes 1 to count only, so
            ' the best player sits at the highest index and the passes walk downward; index 0 then
            ' stores the count.
            Array.Sort(intPlaceNum, intPlace, 1, intNumSend) : intPlaceNum(0) = CShort(intNumSend)
            booCapHit = False
            ' With full farm, 36 skaters and the pro plus farm minimum for each position are
            ' needed; otherwise 18 and the pro minimums. Every shortage is added to one message.
            If udtLeague.booFullFarm = True Or udtTeam(intTeam).udtFarm.booFullFarm = True Then
                If intPlaceNum(0) < 36 Then
                    booCapHit = True : strError = strError & "Not Enough Players available!" & vbNewLine
                End If
                If intPlayer(1) < udtLeague.intProMinC + udtLeague.intFarmMinC Then
                    booCapHit = True : strError = strError & "Not Enough " & strPosition(1) & " available!" & vbNewLine
                End If
                If intPlayer(2) < udtLeague.intProMinLW + udtLeague.intFarmMinLW Then
                    booCapHit = True : strError = strError & "Not Enough " & strPosition(2) & " available!" & vbNewLine
                End If
                If intPlayer(3) < udtLeague.intProMinRW + udtLeague.intFarmMinRW Then
                    booCapHit = True : strError = strError & "Not Enough " & strPosition(3) & " available!" & vbNewLine
                End If
                If intPlayer(1) + intPlayer(2) + intPlayer(3) < udtLeague.intProMinForward + udtLeague.intFarmMinForward Then
                    booCapHit = True : strError = strError & "Not Enough Forward available!" & vbNewLine
                End If
                If intPlayer(4) < udtLeague.intProMinD + udtLeague.intFarmMinD Then
                    strError = strError & "Not Enough " & strPosition(4) & " available!" & vbNewLine : booCapHit = True
                End If
            Else
                If intPlaceNum(0) < 18 Then
                    booCapHit = True : strError = strError & "Not Enough Players available!" & vbNewLine
                End If
                If intPlayer(1) < udtLeague.intProMinC Then
                    booCapHit = True : strError = strError & "Not Enough " & strPosition(1) & " available!" & vbNewLine
                End If
                If intPlayer(2) < udtLeague.intProMinLW Then
                    booCapHit = True : strError = strError & "Not Enough " & strPosition(2) & " available!" & vbNewLine
                End If
                If intPlayer(3) < udtLeague.intProMinRW Then
                    booCapHit = True : strError = strError & "Not Enough " & strPosition(3) & " available!" & vbNewLine
                End If
                If intPlayer(1) + intPlayer(2) + intPlayer(3) < udtLeague.intProMinForward Then
                    booCapHit = True : strError = strError & "Not Enough Forward available!" & vbNewLine
                End If
                If intPlayer(4) < udtLeague.intProMinD Then
                    strError = strError & "Not Enough " & strPosition(4) & " available!" & vbNewLine : booCapHit = True
                End If
            End If
            ' On any shortage nothing is picked; only the status drops from the scan above have
            ' already taken effect.
            If booCapHit = True Then
                If booVerbose Then MsgE(strError, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            Dim booCheckExtraStop As Boolean
            Dim booCheckExtra As Boolean
            booCheckExtraStop = False : booCheckExtra = False
            ' intPlayer(1) to intPlayer(4) now count the C, LW, RW and D still needed, and
            ' intPlayer(5) counts forwards of any of the first three positions.
            intPlayer(1) = udtLeague.intProMinC : intPlayer(2) = udtLeague.intProMinLW : intPlayer(3) = udtLeague.intProMinRW : intPlayer(4) = udtLeague.intProMinD : intPlayer(5) = udtLeague.intProMinForward
            intPlayerCheck = 0
            ' Walks from the best candidate down. The inner Do skips a rejected candidate by
            ' lowering intNumSend and retrying, because the For counter steps only once per pick;
            ' reaching 0 ends the pass.
            For intNumSend = intPlaceNum(0) To 1 Step -1
                Do
                    If intNumSend = 0 Then Exit For
                    ' Once the slots left match the minimums still owed, a candidate is accepted
                    ' only if he fills an open position minimum, or is a forward while
                    ' booCheckExtra is set and the forward minimum is open. Anyone else is passed
                    ' over and, if marked 3, lowered to 2.
                    If booCheckExtraStop = True Then
                        If udtPlayer(intPlace(intNumSend)).booPosition(1) = True And intPlayer(1) > 0 Then
                        ElseIf udtPlayer(intPlace(intNumSend)).booPosition(2) = True And intPlayer(2) > 0 Then
                        ElseIf udtPlayer(intPlace(intNumSend)).booPosition(3) = True And intPlayer(3) > 0 Then
                        ElseIf udtPlayer(intPlace(intNumSend)).booPosition(4) = True And intPlayer(4) > 0 Then
                        ElseIf (udtPlayer(intPlace(intNumSend)).booPosition(1) = True Or udtPlayer(intPlace(intNumSend)).booPosition(2) = True Or udtPlayer(intPlace(intNumSend)).booPosition(3) = True) AndAlso (booCheckExtra = True And intPlayer(5) > 0) Then
                        Else
                            If udtPlayer(intPlace(intNumSend)).intStatus(intDay) = 3 Then PlayerStatus(intPlace(intNumSend), 2, intDay)
                            intNumSend -= 1
                            Continue Do
                        End If
                    End If
                    ' Only a player now on the farm side (status 0 or 1) must clear the cap and
                    ' the pro eligibility flags; a player already on the pro side is accepted
                    ' without them. Modes 1, 3, 4 and 6 test the cap value alone, and modes 2 and
                    ' 5 add the team's lngFinance to it.
                    If udtPlayer(intPlace(intNumSend)).intStatus(intDay) < 2 Then
                        If udtLeague.intSalaryCap = 1 Or udtLeague.intSalaryCap = 3 Or udtLeague.intSalaryCap = 4 Or udtLeague.intSalaryCap = 6 Then
                            If intMax + udtPlayer(intPlace(intNumSend)).lngSalary(1) > udtLeague.lngSalaryCapValue Then
                                intNumSend -= 1 : Continue Do
                            End If
                        ElseIf udtLeague.intSalaryCap = 2 Or udtLeague.intSalaryCap = 5 Then
                            If intMax + udtPlayer(intPlace(intNumSend)).lngSalary(1) >
                               udtLeague.lngSalaryCapValue + udtTeam(intTeam).lngFinance Then
                                intNumSend -= 1 : Continue Do
                            End If
                        End If
                        If udtPlayer(intPlace(intNumSend)).booCanPlayPro = False Or
                                udtPlayer(intPlace(intNumSend)).booAutoRosterCanPlayPro = False Then
                            intNumSend -= 1 : Continue Do
                        End If
                        Transaction(udtPlayer(intPlace(intNumSend)).strName & " of " & udtTeam(intTeam).strName &
                                    " was sent to pro.", TransactionType.SendToPro)
                        ' Moving up replaces the farm share of the salary with the full salary:
                        ' 1,000,000 at intFarmSalaryPct 25 changes intMax by -250,000 + 1,000,000,
                        ' a net +750,000.
                        intMax = intMax - CInt(udtLeague.intFarmSalaryPct / 100 * udtPlayer(intPlace(intNumSend)).lngSalary(1))
                        intMax = intMax + CInt(udtPlayer(intPlace(intNumSend)).lngSalary(1))
                    End If
                    Exit Do
                Loop
                ' The pick is marked 3 and lowers the minimum of every position he covers; a
                ' center or wing also lowers the forward minimum.
                If Not udtPlayer(intPlace(intNumSend)).intStatus(intDay) = 3 Then PlayerStatus(intPlace(intNumSend), 3, intDay)
                intPlayerCheck += 1 : If udtPlayer(intPlace(intNumSend)).booPosition(1) = True And intPlayer(1) > 0 Then intPlayer(1) -= 1
                If udtPlayer(intPlace(intNumSend)).booPosition(2) = True And intPlayer(2) > 0 Then intPlayer(2) -= 1
                If udtPlayer(intPlace(intNumSend)).booPosition(3) = True And intPlayer(3) > 0 Then intPlayer(3) -= 1
                If udtPlayer(intPlace(intNumSend)).booPosition(4) = True And intPlayer(4) > 0 Then intPlayer(4) -= 1
                If udtPlayer(intPlace(intNumSend)).booPosition(1) = True Or udtPlayer(intPlace(intNumSend)).booPosition(2) = True Or udtPlayer(intPlace(intNumSend)).booPosition(3) = True Then If intPlayer(5) > 0 Then intPlayer(5) -= 1
                ' With 18 game slots and 14 picked, 4 slots remain. If the position minimums still
                ' owed total 4 or more, only those positions are taken from now on. Otherwise, if
                ' the defense and forward minimums owed reach 4, forwards also qualify through the
                ' forward minimum.
                If intPlayer(1) + intPlayer(2) + intPlayer(3) + intPlayer(4) >= udtLeague.intProPlayerInGame - intPlayerCheck Then
                    booCheckExtraStop = True : booCheckExtra = False
                ElseIf intPlayer(4) + intPlayer(5) >= udtLeague.intProPlayerInGame - intPlayerCheck Then
                    booCheckExtraStop = True : booCheckExtra = True
                Else
                    booCheckExtraStop = False : booCheckExtra = False
                End If
                If intPlayerCheck >= udtLeague.intProPlayerInGame Then
                    Exit For
                End If
            Next
            ' After an early exit, intNumSend holds the last pick, so every lower-ranked candidate
            ' still marked 3 drops to 2. If the pass ran out of candidates, intNumSend is already
            ' 0 and this loop does nothing.
            For intNumSend = intNumSend - 1 To 1 Step -1
                If udtPlayer(intPlace(intNumSend)).intStatus(intDay) = 3 Then PlayerStatus(intPlace(intNumSend), 2, intDay)
            Next
            ' Unless partial, or farm moves are barred after the trade deadline, each unpicked pro
            ' skater (status 2) goes to the farm only if WaiverCheckPlayer returns False, his
            ' overall is at most intMaxFarmOv, and both farm flags allow it. A salary above a
            ' positive lngFarmMaxSalary keeps him at 2.
            If Not booPartial Then
                If udtLeague.booSendToFarmMaxTrasactionDate = True And TradeDeadLine() = True Then GoTo TradeDeadLineReached
                For intNumSend = 1 To intPlaceNum(0)
                    If udtPlayer(intPlace(intNumSend)).intStatus(intDay) = 2 Then
                        If WaiverCheckPlayer(CShort(intPlace(intNumSend))) = False And
                                Overall(CShort(intPlace(intNumSend))) <= udtLeague.intMaxFarmOv And
                                udtPlayer(intPlace(intNumSend)).booCanPlayFarm = True And
                                udtPlayer(intPlace(intNumSend)).booAutoRosterCanPlayFarm = True Then
                            If udtPlayer(intPlace(intNumSend)).lngSalary(1) > udtLeague.lngFarmMaxSalary And
                                    udtLeague.lngFarmMaxSalary > 0 Then
                                PlayerStatus(intPlace(intNumSend), 2, intDay)
                                ' intPlayerSendByWaivers counts unpicked pro players, skaters and
                                ' goalies, who stay in the pro scratch; it is tested against the
                                ' pro roster limit at the end.
                                intPlayerSendByWaivers += 1
                            Else
                                PlayerStatus(intPlace(intNumSend), 1, intDay)
                                Transaction(udtPlayer(intPlace(intNumSend)).strName & " of " & udtTeam(intTeam).strName &
                                    " was sent to farm.", TransactionType.SendToFarm)
                                ' The reverse of moving up: 1,000,000 at 25 percent changes intMax
                                ' by +250,000 - 1,000,000, a net -750,000.
                                intMax = intMax + CInt(udtLeague.intFarmSalaryPct / 100 * udtPlayer(intPlace(intNumSend)).lngSalary(1))
                                intMax = intMax - CInt(udtPlayer(intPlace(intNumSend)).lngSalary(1))
                            End If
                        Else
                            intPlayerSendByWaivers += 1
                        End If
                    End If
                Next
            End If
TradeDeadLineReached:
            ' The farm pass reuses the same minimum logic with the farm minimums, but over
            ' farm-side players only; anyone with status above 1 is skipped by Continue For. Picks
            ' become 1 with no transaction because they stay on the farm.
            booCheckExtraStop = False : booCheckExtra = False : intPlayer(1) = udtLeague.intFarmMinC : intPlayer(2) = udtLeague.intFarmMinLW : intPlayer(3) = udtLeague.intFarmMinRW : intPlayer(4) = udtLeague.intFarmMinD : intPlayer(5) = udtLeague.intFarmMinForward : intPlayerCheck = 0
            For intNumSend = intPlaceNum(0) To 1 Step -1
                Do
                    If intNumSend = 0 Then Exit For
                    If udtPlayer(intPlace(intNumSend)).intStatus(intDay) > 1 Then Continue For
                    If booCheckExtraStop = True Then
                        If udtPlayer(intPlace(intNumSend)).booPosition(1) = True And intPlayer(1) > 0 Then
                        ElseIf udtPlayer(intPlace(intNumSend)).booPosition(2) = True And intPlayer(2) > 0 Then
                        ElseIf udtPlayer(intPlace(intNumSend)).booPosition(3) = True And intPlayer(3) > 0 Then
                        ElseIf udtPlayer(intPlace(intNumSend)).booPosition(4) = True And intPlayer(4) > 0 Then
                        ElseIf (udtPlayer(intPlace(intNumSend)).booPosition(1) = True Or udtPlayer(intPlace(intNumSend)).booPosition(2) = True Or udtPlayer(intPlace(intNumSend)).booPosition(3) = True) AndAlso (booCheckExtra = True And intPlayer(5) > 0) Then
                        Else
                            If udtPlayer(intPlace(intNumSend)).intStatus(intDay) = 1 Then PlayerStatus(intPlace(intNumSend), 0, intDay)
                            intNumSend -= 1
                            Continue Do
                        End If
                    End If
                    Exit Do
                Loop
                If Not udtPlayer(intPlace(intNumSend)).intStatus(intDay) = 1 Then PlayerStatus(intPlace(intNumSend), 1, intDay)
                intPlayerCheck += 1 : If udtPlayer(intPlace(intNumSend)).booPosition(1) = True And intPlayer(1) > 0 Then intPlayer(1) -= 1
                If udtPlayer(intPlace(intNumSend)).booPosition(2) = True And intPlayer(2) > 0 Then intPlayer(2) -= 1
                If udtPlayer(intPlace(intNumSend)).booPosition(3) = True And intPlayer(3) > 0 Then intPlayer(3) -= 1
                If udtPlayer(intPlace(intNumSend)).booPosition(4) = True And intPlayer(4) > 0 Then intPlayer(4) -= 1
                If udtPlayer(intPlace(intNumSend)).booPosition(1) = True Or udtPlayer(intPlace(intNumSend)).booPosition(2) = True Or udtPlayer(intPlace(intNumSend)).booPosition(3) = True Then If intPlayer(5) > 0 Then intPlayer(5) -= 1
                ' The slots-left test uses intFarmPlayerInGame, while the pass stops at
                ' intFarmInGame, which can be one fewer.
                If intPlayer(1) + intPlayer(2) + intPlayer(3) + intPlayer(4) >= udtLeague.intFarmPlayerInGame - intPlayerCheck Then
                    booCheckExtraStop = True : booCheckExtra = False
                ElseIf intPlayer(4) + intPlayer(5) >= udtLeague.intFarmPlayerInGame - intPlayerCheck Then
                    booCheckExtraStop = True : booCheckExtra = True
                Else
                    booCheckExtraStop = False : booCheckExtra = False
                End If
                If intPlayerCheck >= intFarmInGame Then
                    Exit For
                End If
            Next
            ' Farm players ranked below the last farm pick who are still marked 1 drop to 0.
            For intNumSend = intNumSend - 1 To 1 Step -1
                If udtPlayer(intPlace(intNumSend)).intStatus(intDay) = 1 Then PlayerStatus(intPlace(intNumSend), 0, intDay)
            Next
            ' Goalies repeat the scan over their own records. Status calls and rating lookups add
            ' IDNumber.Add to the goalie index to form the 10001 to 11000 id.
            ResetPlaceArray()
            intNumSend = 0
            For intPlayerSend = 1 To 1000
                If udtGoaler(intPlayerSend).booUse = True And udtGoaler(intPlayerSend).intTeam = intTeam Then
                    If udtGoaler(intPlayerSend).sngCondition + (sngLowestRecoveryRate * (intDay - 1)) >= 95 And udtGoaler(intPlayerSend).intSuspension - intDay < 0 And udtGoaler(intPlayerSend).intContract > 0 And udtGoaler(intPlayerSend).lngSalary(1) >= udtLeague.lngMinimumSalary And udtGoaler(intPlayerSend).lngSalary(1) <= udtLeague.lngMaxSalary Then
                        intNumSend += 1
                        intPlaceNum(intNumSend) = Overall(CShort(intPlayerSend + IDNumber.Add)) : intPlace(intNumSend) = intPlayerSend
                        If booPartial = True Then
                            If udtGoaler(intPlayerSend).intStatus(intDay) >=
                               2 Then intPlaceNum(intNumSend) += 100S
                        End If
                    ElseIf udtGoaler(intPlayerSend).intSuspension <> 0 Or
                            udtGoaler(intPlayerSend).sngCondition < 95 Or
                            udtGoaler(intPlayerSend).lngSalary(1) < udtLeague.lngMinimumSalary Or
                            udtGoaler(intPlayerSend).lngSalary(1) > udtLeague.lngMaxSalary Then
                        If udtGoaler(intPlayerSend).intStatus(intDay) = 3 Then PlayerStatus(CShort(intPlayerSend + IDNumber.Add), 2, 100)
                        If udtGoaler(intPlayerSend).intStatus(intDay) = 1 Then PlayerStatus(CShort(intPlayerSend + IDNumber.Add), 0, 100)
                    End If
                End If
            Next
            Array.Sort(intPlaceNum, intPlace, 1, intNumSend) : intPlaceNum(0) = CShort(intNumSend)
            ' Full farm needs 4 eligible goalies, otherwise 2. Leaving here keeps the skater
            ' assignments already made.
            If udtLeague.booFullFarm = True Or udtTeam(intTeam).udtFarm.booFullFarm = True Then
                If intPlaceNum(0) < 4 Then
                    If booVerbose Then MsgE("Not Enough " & strPosition(5) & " available!", MessageBoxIcon.Exclamation)
                    Exit Sub
                End If
            ElseIf intPlaceNum(0) < 2 Then
                If booVerbose Then MsgE("Not Enough " & strPosition(5) & " available!", MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            intPlayerCount = 0
            ' The pro goalie pass has no position minimums; it takes the best goalies passing the
            ' cap and pro checks until intProGoalerInGame are picked.
            For intNumSend = intPlaceNum(0) To 1 Step -1
                Do
                    ' If every remaining goalie is skipped, the pass ends with no pro goalie and
                    ' the farm goalies are still set.
                    If intNumSend = 0 Then Exit For
                    If udtGoaler(intPlace(intNumSend)).intStatus(intDay) < 2 Then
                        If udtLeague.intSalaryCap = 1 Or udtLeague.intSalaryCap = 3 Or udtLeague.intSalaryCap = 4 Or udtLeague.intSalaryCap = 6 Then
                            If intMax + udtGoaler(intPlace(intNumSend)).lngSalary(1) > udtLeague.lngSalaryCapValue Then
                                intNumSend -= 1 : Continue Do
                            End If
                        ElseIf udtLeague.intSalaryCap = 2 Or udtLeague.intSalaryCap = 5 Then
                            If intMax + udtGoaler(intPlace(intNumSend)).lngSalary(1) >
                               udtLeague.lngSalaryCapValue + udtTeam(intTeam).lngFinance Then
                                intNumSend -= 1 : Continue Do
                            End If
                        End If
                        If udtGoaler(intPlace(intNumSend)).booCanPlayPro = False Or
                                udtGoaler(intPlace(intNumSend)).booAutoRosterCanPlayPro = False Then
                            intNumSend -= 1 : Continue Do
                        End If
                        ' A goalie moving up is first set to 2 on the pro side; the mark after the
                        ' loop then raises him to 3.
                        PlayerStatus(CShort(intPlace(intNumSend) + IDNumber.Add), 2, intDay)
                        Transaction(udtGoaler(intPlace(intNumSend)).strName & " of " & udtTeam(intTeam).strName &
                                    " was sent to pro.", TransactionType.SendToPro)
                        intMax = intMax - CInt(udtLeague.intFarmSalaryPct / 100 * udtGoaler(intPlace(intNumSend)).lngSalary(1))
                        intMax = intMax + CInt(udtGoaler(intPlace(intNumSend)).lngSalary(1))
                    End If
                    Exit Do
                Loop
                If Not udtGoaler(intPlace(intNumSend)).intStatus(intDay) = 3 Then PlayerStatus(CShort(intPlace(intNumSend) + IDNumber.Add), 3, intDay)
                intPlayerCount += 1 : If intPlayerCount >= udtLeague.intProGoalerInGame Then Exit For
            Next
            ' Pro goalies below the last pick who are still marked 3 drop to 2.
            For intNumSend = intNumSend - 1 To 1 Step -1
                If udtGoaler(intPlace(intNumSend)).intStatus(intDay) = 3 Then PlayerStatus(CShort(intPlace(intNumSend) + IDNumber.Add), 2, intDay)
            Next
            ' Goalies are sent down under the same rules as skaters, but with intMaxFarmOvGoaler
            ' as the rating limit.
            If Not booPartial Then
                If udtLeague.booSendToFarmMaxTrasactionDate = True And TradeDeadLine() = True Then GoTo TradeDeadLineReachedGoaler
                For intNumSend = 1 To intPlaceNum(0)
                    If udtGoaler(intPlace(intNumSend)).intStatus(intDay) = 2 Then
                        If WaiverCheckPlayer(CShort(intPlace(intNumSend) + IDNumber.Add)) = False And
                                Overall(CShort(intPlace(intNumSend) + IDNumber.Add)) <= udtLeague.intMaxFarmOvGoaler And
                                udtGoaler(intPlace(intNumSend)).booCanPlayFarm = True And
                               udtGoaler(intPlace(intNumSend)).booAutoRosterCanPlayFarm = True Then
                            If udtGoaler(intPlace(intNumSend)).lngSalary(1) > udtLeague.lngFarmMaxSalary And
                                    udtLeague.lngFarmMaxSalary > 0 Then
                                intPlayerSendByWaivers += 1
                            Else
                                PlayerStatus(CShort(intPlace(intNumSend) + IDNumber.Add), 1, intDay)
                                intMax = intMax + CInt(udtLeague.intFarmSalaryPct / 100 * udtGoaler(intPlace(intNumSend)).lngSalary(1))
                                intMax = intMax - CInt(udtGoaler(intPlace(intNumSend)).lngSalary(1))
                                Transaction(udtGoaler(intPlace(intNumSend)).strName & " of " &
                                    udtTeam(intTeam).strName & " was sent to farm.", TransactionType.SendToFarm)
                            End If
                        Else
                            intPlayerSendByWaivers += 1
                        End If
                    End If
                Next
            End If
TradeDeadLineReachedGoaler:
            ' Takes the best goalies still on the farm side until intFarmGoalerInGame are marked
            ' 1; pro-side goalies pass by without counting.
            intPlayerCount = 0
            For intNumSend = intPlaceNum(0) To 1 Step -1
                If intNumSend = 0 Then Exit For
                If Not udtGoaler(intPlace(intNumSend)).intStatus(intDay) > 1 Then
                    If Not udtGoaler(intPlace(intNumSend)).intStatus(intDay) = 1 Then PlayerStatus(CShort(intPlace(intNumSend) + IDNumber.Add), 1, intDay)
                    intPlayerCount += 1
                End If
                If intPlayerCount >= udtLeague.intFarmGoalerInGame Then Exit For
            Next
            ' Farm goalies below the last farm pick who are still marked 1 drop to 0.
            For intNumSend = intNumSend - 1 To 1 Step -1
                If udtGoaler(intPlace(intNumSend)).intStatus(intDay) = 1 Then PlayerStatus(CShort(intPlace(intNumSend) + IDNumber.Add), 0, intDay)
            Next
            ' Pro scratch players who could not be sent down, plus the pro game size, must fit
            ' intProPlayerLimit: 5 such players with 18 in the game against a limit of 22 gives a
            ' warning. This warning is shown whatever booVerbose is.
            If intPlayerSendByWaivers + udtLeague.intProPlayerInGame > udtLeague.intProPlayerLimit Then _
                MsgE(udtTeam(intTeam).strName & " have too many players in scratch " & vbNewLine &
                "that can’t be sent to farm without being sent to waivers.",
                     MessageBoxIcon.Exclamation)
            ' A partial run is logged separately from a full one.
            If Not booPartial Then
                Transaction("Auto Roster Function has been run for " & udtTeam(intTeam).strName & ".", TransactionType.Team)
                If booVerbose Then MsgI("Auto Roster Function successful!", MessageBoxIcon.Information)
            Else
                Transaction("Auto Roster Partial Function has been run for " & udtTeam(intTeam).strName & ".",
                    TransactionType.Team)
                If booVerbose Then MsgI("Partial Auto Roster Function successful!", MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            CatchError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Sets the roster status of a skater (1 to 10000) or goalie (10001 to 11000) on game day intDay,
    ''' or on every day when intDay is 100.
    ''' </summary>
    Public Sub PlayerStatus(ByVal intPlayer As Short, ByVal intStatus As Short, ByVal intDay As Short)
        Try
            ' PlayerRecord returns the shared record itself, a reference type as the Is Nothing
            ' test requires, so the writes below change the player's stored statuses. An invalid
            ' id has already raised GeneralError and changes nothing.
            Dim udtWho As TypeGoaler = PlayerRecord(intPlayer)
            If udtWho Is Nothing Then Exit Sub
            If intDay = 100 Then
                For intCount As Short = 1 To 10
                    udtWho.intStatus(intCount) = intStatus
                Next
            Else
                udtWho.intStatus(intDay) = intStatus
            End If
        Catch ex As Exception
            CatchError(ex)
        End Try
    End Sub

    ''' <summary>The overall rating of a skater (1 to 10000) or goalie (10001 to 11000).</summary>
    Public Function Overall(ByVal intPlayer As Short) As Short
        Try
            Dim udtWho As TypeGoaler = PlayerRecord(intPlayer)
            ' An invalid id or an error gives 0, which ranks lowest in AutoRoster's ascending
            ' sort.
            If udtWho IsNot Nothing Then Return udtWho.intOverall
        Catch ex As Exception
            CatchError(ex)
        End Try
        Return 0
    End Function

    ''' <summary>The record of a skater (1 to 10000) or goalie (10001 to 11000); any other id is a general error.</summary>
    Private Function PlayerRecord(ByVal intPlayer As Short) As TypeGoaler
        ' Skaters are indexed by the id itself, and goalie ids are reduced by IDNumber.Add to
        ' index udtGoaler. Zero, negative or over-range ids raise GeneralError and return Nothing,
        ' which every caller here checks.
        If intPlayer > 0 And intPlayer <= 10000 Then Return udtPlayer(intPlayer)
        If intPlayer > 10000 And intPlayer <= 11000 Then Return udtGoaler(intPlayer - IDNumber.Add)
        GeneralError()
        Return Nothing
    End Function

    ''' <summary>
    ''' Clears both whole arrays, so no id or key from an earlier fill remains beyond the new count.
    ''' </summary>
    Public Sub ResetPlaceArray()
        Array.Clear(intPlace, 0, intPlace.Length)
        Array.Clear(intPlaceNum, 0, intPlaceNum.Length)
    End Sub

    ''' <summary>The salaries of the team's pro and farm coaches.</summary>
    Public Function PayrollCoach(ByVal intTeam As Short) As Integer
        Try
            ' An invalid or unused team raises GeneralError and returns 0.
            If intTeam < 1 Or intTeam > 100 OrElse udtTeam(intTeam).booUse = False Then
                GeneralError()
                Return 0
            End If
            Dim lngPayroll As Long
            ' A coach id of 0 means no coach, and a coach record not in use adds nothing. The sum
            ' is kept in Long and narrowed by CInt, so a total beyond Integer range goes to the
            ' Catch and returns 0.
            For Each intCoachID As Short In {udtTeam(intTeam).intCoachID, udtTeam(intTeam).udtFarm.intCoachID}
                If intCoachID <> 0 AndAlso udtCoach(intCoachID).booUse Then lngPayroll += udtCoach(intCoachID).lngSalary
            Next
            Return CInt(lngPayroll)
        Catch ex As Exception
            CatchError(ex)
            Return 0
        End Try
    End Function

    ''' <summary>lngSalary(0) becomes the average of the contract's salaries, 1 to intContract.</summary>
    Public Sub CalculatePlayerAverageSalary(ByVal intPlayer As Short)
        Try
            Dim udtWho As TypeGoaler = PlayerRecord(intPlayer)
            If udtWho Is Nothing Then Exit Sub
            Dim lngTotal As Long
            ' A 3-year contract at 1,000,000, 1,200,000 and 1,400,000 stores 1,200,000. CUInt
            ' rounds halves to even, so 2,000,001 over 2 years stores 1,000,000. With no contract
            ' the loop is skipped and 0 is stored.
            For intYear As Short = 1 To udtWho.intContract
                lngTotal += udtWho.lngSalary(intYear)
            Next
            If udtWho.intContract > 0 Then udtWho.lngSalary(0) = CUInt(lngTotal / udtWho.intContract) Else udtWho.lngSalary(0) = 0
        Catch ex As Exception
            CatchError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Empties every slot of the team's pro and/or farm lines for intDay (every day at 100) that
    ''' holds the skater intPlayer, or, for a goalie id (10001 to 11000), its goalie slots.
    ''' </summary>
    Public Sub WipePlayerFromTeamLines(ByVal intTeam As Short, ByVal intPlayer As Short, ByVal intDay As Short, ByVal booVerbose As Boolean, ByVal eType As WipePlayerFromTeamLinesType)
        Try
            ' The id must be 1 to 11000 and the team 1 to 100 and in use; otherwise GeneralError
            ' and nothing is cleared.
            If intTeam < 1 Or intTeam > 100 Or intPlayer < 1 Or intPlayer > 11000 OrElse udtTeam(intTeam).booUse = False Then
                GeneralError()
                Exit Sub
            End If
            ' Collects day intDay's lines, or all ten days at 100. eType Farm takes only farm
            ' lines, Pro only pro lines, and any other value both.
            Dim udtLines As New List(Of TypeLine)
            For intCount As Short = 1 To 10
                If intDay = intCount Or intDay = 100 Then
                    If eType <> WipePlayerFromTeamLinesType.Farm Then udtLines.Add(udtTeam(intTeam).udtLine(intCount))
                    If eType <> WipePlayerFromTeamLinesType.Pro Then udtLines.Add(udtTeam(intTeam).udtFarm.udtLine(intCount))
                End If
            Next
            For Each udtLine As TypeLine In udtLines
                With udtLine
                    ' Goalie slots hold the goalie index, not the 10001-based id, so the id is
                    ' converted before comparing.
                    If intPlayer > 10000 Then
                        Dim intGoaler As Short = CShort(intPlayer - IDNumber.Add)
                        If .intStartGoaler = intGoaler Then .intStartGoaler = 0
                        If .intBackUpGoaler = intGoaler Then .intBackUpGoaler = 0
                        If .intThirdGoaler = intGoaler Then .intThirdGoaler = 0
                    Else
                        ' Each slot field is handled as System.Array, so one- and two-dimensional
                        ' slots share one loop. Every index from 0 to the upper bound is checked,
                        ' and each match is set to 0.
                        For Each aSlot As Array In New Array() {.intNormalTrio, .intNormalDuo, .intPPTrio, .intPPDuo, .intPKTrio, .intPKDuo, .int44Trio, .int44Duo,
                                .intPK3Trio, .intPK3Duo, .intLastMinOffTrio, .intLastMinOffDuo, .intLastMinDefTrio, .intLastMinDefDuo,
                                .intExtraForward, .intExtraDefense, .intPenaltyShot, .intOTForward, .intOTDefense}
                            For intX As Integer = 0 To aSlot.GetUpperBound(0)
                                If aSlot.Rank = 1 Then
                                    If CShort(aSlot.GetValue(intX)) = intPlayer Then aSlot.SetValue(0S, intX)
                                Else
                                    For intY As Integer = 0 To aSlot.GetUpperBound(1)
                                        If CShort(aSlot.GetValue(intX, intY)) = intPlayer Then aSlot.SetValue(0S, intX, intY)
                                    Next
                                End If
                            Next
                        Next
                    End If
                End With
            Next
            ' The name comes from the goalie or skater array, chosen by the id range.
            If booVerbose Then MsgI(If(intPlayer > 10000, udtGoaler(intPlayer - IDNumber.Add).strName, udtPlayer(intPlayer).strName) &
                                    " was removed from the lines of " & udtTeam(intTeam).strName & ".", MessageBoxIcon.Information)
        Catch ex As Exception
            CatchError(ex)
        End Try
    End Sub

    ''' <summary>Empties the team's pro or farm lines of game day intDay (every day at 100).</summary>
    Public Sub WipeLines(ByVal intTeam As Short, ByVal intDay As Short, ByVal booPro As Boolean, ByVal booVerbose As Boolean, ByVal booVerboseTransaction As Boolean)
        Try
            If intTeam < 1 Or intTeam > 100 OrElse udtTeam(intTeam).booUse = False Then
                GeneralError()
                Exit Sub
            End If
            For intCount As Short = 1 To 10
                If intDay = intCount Or intDay = 100 Then
                    ' Each chosen day gets a fresh TypeLine, so every slot returns to its default.
                    ' booPro picks the pro club or its farm club, and the message names whichever
                    ' was wiped.
                    If booPro Then udtTeam(intTeam).udtLine(intCount) = New TypeLine Else udtTeam(intTeam).udtFarm.udtLine(intCount) = New TypeLine
                End If
            Next
            Dim strText As String = "Lines of " & If(booPro, udtTeam(intTeam).strName, udtTeam(intTeam).udtFarm.strName) & " were wiped."
            If booVerbose Then MsgI(strText, MessageBoxIcon.Information)
            If booVerboseTransaction Then Transaction(strText, TransactionType.Team)
        Catch ex As Exception
            CatchError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The change is added with no limit on the result; an invalid id only raises GeneralError.
    ''' </summary>
    Public Sub MoralePlayer(ByVal intPlayer As Short, ByVal sngChange As Single)
        Try
            Dim udtWho As TypeGoaler = PlayerRecord(intPlayer)
            If udtWho IsNot Nothing Then udtWho.sngMorale += sngChange
        Catch ex As Exception
            CatchError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Adds the change to the pro club or its farm club with no limit on the result; an invalid or
    ''' unused team raises GeneralError.
    ''' </summary>
    Public Sub MoraleTeam(ByVal intTeam As Short, ByVal booPro As Boolean, ByVal sngChange As Single)
        Try
            If intTeam < 1 Or intTeam > 100 OrElse udtTeam(intTeam).booUse = False Then
                GeneralError()
            ElseIf booPro Then
                udtTeam(intTeam).sngMorale += sngChange
            Else
                udtTeam(intTeam).udtFarm.sngMorale += sngChange
            End If
        Catch ex As Exception
            CatchError(ex)
        End Try
    End Sub

    ''' <summary>The team's skaters and goalies under contract.</summary>
    Public Function NumberOfPlayerinTeam(ByVal intTeam As Short) As Short
        ' intTeam is not validated; matching records are simply counted, and players with
        ' intContract 0 are left out.
        Try
            Dim intTotal As Short
            For intCount As Short = 1 To 10000
                If udtPlayer(intCount).booUse And udtPlayer(intCount).intTeam = intTeam And udtPlayer(intCount).intContract > 0 Then intTotal += 1S
            Next
            For intCount As Short = 1 To 1000
                If udtGoaler(intCount).booUse And udtGoaler(intCount).intTeam = intTeam And udtGoaler(intCount).intContract > 0 Then intTotal += 1S
            Next
            Return intTotal
        Catch ex As Exception
            CatchError(ex)
            Return 0
        End Try
    End Function
End Module
