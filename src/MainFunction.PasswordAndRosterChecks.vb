Partial Module MainFunction

    ''' <summary>
    ''' Asks for a team's password and returns True only when the SHA1 hash of the typed text
    ''' matches the stored hash in udtTeam(intTeam).strPassword. When FullSTHS is set, or the team
    ''' has no stored password, no prompt is shown and True is returned. Team numbers outside 1 to
    ''' 100 raise GeneralError and return False. Any exception is passed to CatchError and then
    ''' falls through to the final Return False.
    ''' </summary>
    Function CheckPassword(intTeam As Short) As Boolean
        Const strError As String = "Password is incorrect!"
        Try

            If FullSTHS Then Return True

            If intTeam < 1 Or intTeam > 100 Then GeneralError() : Return False

            If udtTeam(intTeam).strPassword <> "" Then
                ' A cancelled prompt gives an empty entry, and that entry goes through the same
                ' hash comparison as typed text.
                Dim strTemp As String = InputBox("Password Required!", My.Application.Info.ProductName)
                ' StrComp uses its default binary comparison here, so the hex hash text must match
                ' the stored value exactly, including letter case.
                If StrComp(HashString(strTemp, HashType.SHA1), udtTeam(intTeam).strPassword) = 0 Then Return True
                MsgE(strError, MessageBoxIcon.Exclamation)
                Return False
            Else
                Return True
            End If

        Catch ex As Exception : CatchError(ex) : End Try
        Return False
    End Function
    ''' <summary>
    ''' Runs the pro check and then the farm check for one team and day. Both always run, even when
    ''' the pro check fails, so that every roster error is reported and auto-fixed in one call. The
    ''' farm pass gets False for booCheckCap, so the salary cap is checked at most once, by the pro
    ''' pass.
    ''' </summary>
    Function CheckRosterFull(intTeam As Short, intDay As Short, Optional booVerboseTransaction As Boolean = False, Optional booCheckCap As Boolean = True, Optional booVerbose As Boolean = False) As Boolean
        Try

            CheckRosterFull = True

            ' intGlobalTemp is shared with both checkers, which set it to 1 whenever they move a
            ' player or wipe him from the lines. It is reset only here, not inside CheckProRoster
            ' or CheckFarmRoster, so after this call a caller can read it to see whether anything
            ' changed.
            intGlobalTemp = 0

            If CheckProRoster(intTeam, intDay, booVerboseTransaction, booCheckCap, booVerbose) = False Then CheckRosterFull = False

            If CheckFarmRoster(intTeam, intDay, booVerboseTransaction, False, booVerbose) = False Then CheckRosterFull = False

        Catch ex As Exception : CatchError(ex) : CheckRosterFull = False : End Try
    End Function
    ''' <summary>
    ''' Walks every used skater and goalie of the team whose status for intDay is 2 or more. It
    ''' moves players who break a rule and removes them from the lines, counts the dressed players
    ''' (status 3) who can play, compares the counts with the league minimums and maximums, and
    ''' reports the errors. It returns False when a count rule fails, or when the payroll check
    ''' fails and the league stops on payroll errors. The individual fixes alone do not make it
    ''' return False.
    ''' </summary>
    Function CheckProRoster(intTeam As Short, intDay As Short, Optional booVerboseTransaction As Boolean = False, Optional booCheckCap As Boolean = True, Optional booVerbose As Boolean = False) As Boolean
        Try

            Dim strError As String = ""

            If intTeam < 1 Or intTeam > 100 Then GeneralError() : Return False
            If Not udtTeam(intTeam).booUse Then GeneralError() : Return False

            Dim intNbCenterPro As Integer,
                intNbLeftWingPro As Integer,
                intNbRightWingPro As Integer,
                intNbDefensemanPro As Integer,
                intNbGoalerPro As Integer,
                intNbPlayerPro As Integer,
                intNbForwardPro As Integer,
                intNbInjSusNoContractPro As Integer
            ' The function name doubles as the return variable, so every later rule only clears
            ' it, and a passing roster keeps this True.
            CheckProRoster = True

            ' Skater slots run from 1 to 10000, and unused slots are skipped by booUse.
            For i As Short = 1 To 10000
                If udtPlayer(i).booUse And udtPlayer(i).intTeam = intTeam Then
                    If udtPlayer(i).intStatus(intDay) >= 2 Then

                        'Check if player is allow to play pro team
                        If Not udtPlayer(i).booCanPlayPro Then strError = strError & udtPlayer(i).strName & " is not allow to play pro!" & vbCrLf : PlayerStatus(i, 1, 100) : WipePlayerFromTeamLines(intTeam, i, 100, False, WipePlayerFromTeamLinesType.Both) : intGlobalTemp = 1

                        'Player On Pro Team
                        If udtPlayer(i).intStatus(intDay) = 3 Then
                            'Check if can play
                            If udtPlayer(i).sngCondition + (sngLowestRecoveryRate * (intDay - 1)) >= 95 And udtPlayer(i).intSuspension - intDay < 0 And udtPlayer(i).intContract > 0 Then
                                'Counting
                                If udtPlayer(i).booPosition(1) Then intNbCenterPro += 1
                                If udtPlayer(i).booPosition(2) Then intNbLeftWingPro += 1
                                If udtPlayer(i).booPosition(3) Then intNbRightWingPro += 1
                                If udtPlayer(i).booPosition(1) Or udtPlayer(i).booPosition(2) Or udtPlayer(i).booPosition(3) Then intNbForwardPro += 1
                                If udtPlayer(i).booPosition(4) Then intNbDefensemanPro += 1
                                ' Every skater who can play counts here, even one with no position
                                ' flag set.
                                intNbPlayerPro += 1
                            Else
                                ''Check both error
                                strError = strError & udtPlayer(i).strName & " is injured or suspended or has no contract but he's on Pro Team!" & vbCrLf : PlayerStatus(i, 2, 100) : WipePlayerFromTeamLines(intTeam, i, intDay, False, WipePlayerFromTeamLinesType.Both) : intGlobalTemp = 1
                            End If

                            'Check Salary
                            If udtPlayer(i).lngSalary(1) < udtLeague.lngMinimumSalary Then strError = strError & udtPlayer(i).strName & " salary is too low!" & vbCrLf : PlayerStatus(i, 2, 100) : WipePlayerFromTeamLines(intTeam, i, 100, False, WipePlayerFromTeamLinesType.Both) : intGlobalTemp = 1
                            ' The salary checks sit outside the eligibility If, so they run for
                            ' every status-3 skater, including one who was just moved for being
                            ' unable to play.
                            If udtPlayer(i).lngSalary(1) > udtLeague.lngMaxSalary Then strError = strError & udtPlayer(i).strName & " salary is too high!" & vbCrLf : PlayerStatus(i, 2, 100) : WipePlayerFromTeamLines(intTeam, i, 100, False, WipePlayerFromTeamLinesType.Both) : intGlobalTemp = 1
                        End If

                        'Player Lineup Player Pro Team
                        If udtPlayer(i).intStatus(intDay) = 2 Then
                            ' The same availability test as for dressed players. Condition is
                            ' projected forward by sngLowestRecoveryRate for each day after day 1.
                            ' For example, condition 91 with rate 2 on intDay 3 gives 91 + 4 = 95,
                            ' which passes, but on intDay 1 it stays at 91 and fails. A suspension
                            ' of 2 fails on day 2 (2 - 2 = 0 is not below 0) and clears on day 3.
                            If udtPlayer(i).sngCondition + (sngLowestRecoveryRate * (intDay - 1)) >= 95 And udtPlayer(i).intSuspension - intDay < 0 And udtPlayer(i).intContract > 0 Then
                                ' Despite its name, this counter holds status-2 players who pass
                                ' the availability test. It only feeds the total-roster limit at
                                ' the end.
                                intNbInjSusNoContractPro += 1
                            End If
                        End If

                    End If
                End If
            Next

            ' Goalies use their own array with slots 1 to 1000. Each goalie is passed to
            ' PlayerStatus and WipePlayerFromTeamLines as i + IDNumber.Add, so both routines can
            ' tell goalies apart from skaters.
            For i As Short = 1 To 1000
                If udtGoaler(i).booUse And udtGoaler(i).intTeam = intTeam Then
                    ' Goalies follow the same status rules as skaters, but only the goalie count
                    ' is raised; intNbPlayerPro counts skaters alone.
                    If udtGoaler(i).intStatus(intDay) >= 2 Then

                        'Check if player is allow to play pro team
                        If Not udtGoaler(i).booCanPlayPro Then strError = strError & udtGoaler(i).strName & " is not allow to play pro!" & vbCrLf : PlayerStatus(i + IDNumber.Add, 1, 100) : WipePlayerFromTeamLines(intTeam, i + IDNumber.Add, 100, False, WipePlayerFromTeamLinesType.Both) : intGlobalTemp = 1

                        'Player On Pro Team
                        If udtGoaler(i).intStatus(intDay) = 3 Then
                            'Check if can play
                            If udtGoaler(i).sngCondition + (sngLowestRecoveryRate * (intDay - 1)) >= 95 And udtGoaler(i).intSuspension - intDay < 0 And udtGoaler(i).intContract > 0 Then
                                'Counting
                                intNbGoalerPro += 1
                            Else
                                ''Check both error
                                strError = strError & udtGoaler(i).strName & " is injured or suspended or has no contract but he's on Pro Team!" & vbCrLf : PlayerStatus(i + IDNumber.Add, 2, 100) : WipePlayerFromTeamLines(intTeam, i + IDNumber.Add, intDay, False, WipePlayerFromTeamLinesType.Both) : intGlobalTemp = 1
                            End If

                            'Check Salary
                            If udtGoaler(i).lngSalary(1) < udtLeague.lngMinimumSalary Then strError = strError & udtGoaler(i).strName & " salary is too low!" & vbCrLf : PlayerStatus(i + IDNumber.Add, 2, 100) : WipePlayerFromTeamLines(intTeam, i + IDNumber.Add, 100, False, WipePlayerFromTeamLinesType.Both) : intGlobalTemp = 1
                            ' As with skaters, the salary limits are checked for every status-3
                            ' goalie, whatever the result of the availability test.
                            If udtGoaler(i).lngSalary(1) > udtLeague.lngMaxSalary Then strError = strError & udtGoaler(i).strName & " salary is too high!" & vbCrLf : PlayerStatus(i + IDNumber.Add, 2, 100) : WipePlayerFromTeamLines(intTeam, i + IDNumber.Add, 100, False, WipePlayerFromTeamLinesType.Both) : intGlobalTemp = 1
                        End If

                        'Player Lineup Player Pro Team
                        If udtGoaler(i).intStatus(intDay) = 2 Then
                            ' Available status-2 goalies go into the same counter as skaters, so
                            ' the limit check sees one combined number.
                            If udtGoaler(i).sngCondition + (sngLowestRecoveryRate * (intDay - 1)) >= 95 And udtGoaler(i).intSuspension - intDay < 0 And udtGoaler(i).intContract > 0 Then
                                intNbInjSusNoContractPro += 1
                            End If
                        End If

                    End If
                End If
            Next

            ' Each shortage or excess below adds a line to the message and clears the result, but
            ' it does not stop the remaining checks, so one call lists every failing rule.
            If intNbCenterPro < udtLeague.intProMinC Then strError = strError & "Not enough Centers available in Pro Team! " & intNbCenterPro & " Dressed. " & udtLeague.intProMinC & " Required." & vbCrLf : CheckProRoster = False
            If intNbLeftWingPro < udtLeague.intProMinLW Then strError = strError & "Not enough Left Wings available in Pro Team! " & intNbLeftWingPro & " Dressed. " & udtLeague.intProMinLW & " Required." & vbCrLf : CheckProRoster = False
            If intNbRightWingPro < udtLeague.intProMinRW Then strError = strError & "Not enough Right Wings available in Pro Team! " & intNbRightWingPro & " Dressed. " & udtLeague.intProMinRW & " Required." & vbCrLf : CheckProRoster = False
            If intNbForwardPro < udtLeague.intProMinForward Then strError = strError & "Not enough Forward available in Pro Team! " & intNbForwardPro & " Dressed. " & udtLeague.intProMinForward & " Required." & vbCrLf : CheckProRoster = False
            If intNbDefensemanPro < udtLeague.intProMinD Then strError = strError & "Not enough Defenseman available in Pro Team! " & intNbDefensemanPro & " Dressed. " & udtLeague.intProMinD & " Required." & vbCrLf : CheckProRoster = False
            ' The goalie minimum of 2 and the skater minimum of 18 are fixed here, while the other
            ' limits come from udtLeague.
            If intNbGoalerPro < 2 Then strError = strError & "Not enough Goalie available in Pro Team! " & intNbGoalerPro & " Dressed. " & 2 & " Required." & vbCrLf : CheckProRoster = False
            If intNbPlayerPro < 18 Then strError = strError & "Not enough Players available in Pro Team! " & intNbPlayerPro & " Dressed. " & 18 & " Required." & vbCrLf : CheckProRoster = False
            If intNbGoalerPro > udtLeague.intProGoalerInGame Then strError = strError & "Too many Goalie available in Pro Team! " & intNbGoalerPro & " Dressed. Maximum is " & udtLeague.intProGoalerInGame & "." & vbCrLf : CheckProRoster = False
            ' The maximum applies only to dressed skaters who can play. Dressed players who were
            ' just moved out are no longer counted.
            If intNbPlayerPro > udtLeague.intProPlayerInGame Then strError = strError & "Too many Players available in Pro Team! " & intNbPlayerPro & " Dressed. Maximum is " & udtLeague.intProPlayerInGame & "." & vbCrLf : CheckProRoster = False
            ' The roster limit adds available scratched players to dressed skaters and goalies.
            ' For example, 3 + 18 + 2 = 23 passes a limit of 23, but a fourth scratched player
            ' makes 24 and fails.
            If intNbInjSusNoContractPro + intNbPlayerPro + intNbGoalerPro > udtLeague.intProPlayerLimit Then strError = strError & "Maximum Players Limit Reached in Pro Team!" & vbCrLf : CheckProRoster = False

            ' The text sent to the transaction log gets its own team-name prefix, and the
            ' team-name header is added afterwards only for the message box.
            If strError <> "" Then
                strError = strError & "Some errors will be automatically fixed." & vbCrLf
                If booVerboseTransaction Then Transaction(udtTeam(intTeam).strName & " roster errors : " & strError, TransactionType.RosterLineError)
                strError = udtTeam(intTeam).strName & " Roster Error : " & vbCrLf & strError
                If booVerbose Then MsgE(strError, MessageBoxIcon.Exclamation)
            End If

            ' Salary cap problems only make the result False when the league flag stops the
            ' simulation on payroll errors. Otherwise CheckSalaryCap is still called, but its
            ' outcome leaves the roster result unchanged.
            If booCheckCap Then
                If Not CheckSalaryCap(intTeam, booVerbose, False) Then
                    If udtLeague.booStopSimulationOnErrorPayroll Then CheckProRoster = False
                End If
            End If

        Catch ex As Exception : CatchError(ex) : CheckProRoster = False : End Try
    End Function
    ''' <summary>
    ''' Mirrors CheckProRoster for the farm side: entries with status below 2 are checked for farm
    ''' eligibility, moved or wiped on failure, and counted when dressed (status 1) and available.
    ''' Entries with status 2 or more are only counted toward a pro headcount. The full farm
    ''' minimums apply only when a full-farm flag is set; otherwise only a player cap is enforced.
    ''' The reporting and cap handling work the same way as in the pro check.
    ''' </summary>
    Function CheckFarmRoster(intTeam As Short, intDay As Short, Optional booVerboseTransaction As Boolean = False, Optional booCheckCap As Boolean = True, Optional booVerbose As Boolean = False) As Boolean
        Try

            Dim strError As String = ""

            If intTeam < 1 Or intTeam > 100 Then GeneralError() : Return False
            If Not udtTeam(intTeam).booUse Then GeneralError() : Return False

            Dim intNbCenterFarm As Integer,
                intNbLeftWingFarm As Integer,
                intNbRightWingFarm As Integer,
                intNbDefensemanFarm As Integer,
                intNbGoalerFarm As Integer,
                intNbPlayerFarm As Integer,
                intNbForwardFarm As Integer,
                intNbInjSusNoContractFarm As Integer,
                intNbNotOnProTeam As Integer

            ' Starts as True, and each failed count rule clears it, as in the pro check.
            CheckFarmRoster = True

            For i As Short = 1 To 10000
                If udtPlayer(i).booUse And udtPlayer(i).intTeam = intTeam Then
                    ' Status 0 and 1 count as farm side, and everything else falls to the Else
                    ' branch and is only counted there.
                    If udtPlayer(i).intStatus(intDay) < 2 Then

                        'Check Overall
                        If Overall(i) > udtLeague.intMaxFarmOv Then strError = strError & udtPlayer(i).strName & "'s overall is too high to be in farm!" & vbCrLf : PlayerStatus(i, 2, 100) : WipePlayerFromTeamLines(intTeam, i, 100, False, WipePlayerFromTeamLinesType.Both) : intGlobalTemp = 1
                        'Check salary
                        If udtPlayer(i).lngSalary(1) > udtLeague.lngFarmMaxSalary And udtLeague.lngFarmMaxSalary > 0 Then strError = strError & udtPlayer(i).strName & "'s salary is too high to be in farm!" & vbCrLf : PlayerStatus(i, 2, 100) : WipePlayerFromTeamLines(intTeam, i, 100, False, WipePlayerFromTeamLinesType.Both) : intGlobalTemp = 1

                        'Check if player is allow to play farm team
                        If Not udtPlayer(i).booCanPlayFarm Then strError = strError & udtPlayer(i).strName & " is not allow to play Farm!" & vbCrLf : PlayerStatus(i, 2, 100) : WipePlayerFromTeamLines(intTeam, i, 100, False, WipePlayerFromTeamLinesType.Both) : intGlobalTemp = 1

                        'Player On Farm Team
                        If udtPlayer(i).intStatus(intDay) = 1 Then
                            'Check if can play
                            If udtPlayer(i).sngCondition + (sngLowestRecoveryRate * (intDay - 1)) >= 95 And udtPlayer(i).intSuspension - intDay < 0 And udtPlayer(i).intContract > 0 Then
                                'Counting
                                If udtPlayer(i).booPosition(1) Then intNbCenterFarm += 1
                                If udtPlayer(i).booPosition(2) Then intNbLeftWingFarm += 1
                                If udtPlayer(i).booPosition(3) Then intNbRightWingFarm += 1
                                If udtPlayer(i).booPosition(1) Or udtPlayer(i).booPosition(2) Or udtPlayer(i).booPosition(3) Then intNbForwardFarm += 1
                                If udtPlayer(i).booPosition(4) Then intNbDefensemanFarm += 1
                                intNbPlayerFarm += 1
                            Else
                                ''Check both error
                                strError = strError & udtPlayer(i).strName & " is injured or suspended or has no contract but he's on farm Team!" & vbCrLf : PlayerStatus(i, 0, 100) : WipePlayerFromTeamLines(intTeam, i, intDay, False, WipePlayerFromTeamLinesType.Both) : intGlobalTemp = 1
                            End If

                            'Check Salary
                            If udtPlayer(i).lngSalary(1) < udtLeague.lngMinimumSalary Then strError = strError & udtPlayer(i).strName & "'s salary is too low!" & vbCrLf : PlayerStatus(i, 0, 100) : WipePlayerFromTeamLines(intTeam, i, 100, False, WipePlayerFromTeamLinesType.Both) : intGlobalTemp = 1
                            ' These salary checks run for every status-1 skater, even when the
                            ' availability test just failed. Here the offender goes to
                            ' PlayerStatus with 0, while the overall, farm-salary and
                            ' farm-permission checks above pass 2.
                            If udtPlayer(i).lngSalary(1) > udtLeague.lngMaxSalary Then strError = strError & udtPlayer(i).strName & "'s salary is too high!" & vbCrLf : PlayerStatus(i, 0, 100) : WipePlayerFromTeamLines(intTeam, i, 100, False, WipePlayerFromTeamLinesType.Both) : intGlobalTemp = 1
                        End If

                        ''Player Lineup Player Farm Team
                        If udtPlayer(i).intStatus(intDay) = 0 Then
                            ' Available status-0 players are counted for the farm roster limit in
                            ' the same way as status-2 players on the pro side.
                            If udtPlayer(i).sngCondition + (sngLowestRecoveryRate * (intDay - 1)) >= 95 And udtPlayer(i).intSuspension - intDay < 0 And udtPlayer(i).intContract > 0 Then
                                intNbInjSusNoContractFarm += 1
                            End If
                        End If

                    Else
                        ' Counts every skater on the pro side (status 2 or 3), whether or not he
                        ' can play, for the minimum headcount check near the end.
                        intNbNotOnProTeam += 1
                    End If
                End If
            Next

            ' Goalies get the same farm checks, but the overall cap is
            ' udtLeague.intMaxFarmOvGoaler instead of the skater cap, and IDNumber.Add is added to
            ' i for Overall, PlayerStatus and WipePlayerFromTeamLines.
            For i As Short = 1 To 1000
                If udtGoaler(i).booUse And udtGoaler(i).intTeam = intTeam Then
                    If udtGoaler(i).intStatus(intDay) < 2 Then

                        'Check Overall
                        If Overall(i + IDNumber.Add) > udtLeague.intMaxFarmOvGoaler Then strError = strError & udtGoaler(i).strName & "'s Overall is too high to be in farm!" & vbCrLf : PlayerStatus(i + IDNumber.Add, 2, 100) : WipePlayerFromTeamLines(intTeam, i + IDNumber.Add, 100, False, WipePlayerFromTeamLinesType.Both) : intGlobalTemp = 1
                        'Check Salary
                        If udtGoaler(i).lngSalary(1) > udtLeague.lngFarmMaxSalary And udtLeague.lngFarmMaxSalary > 0 Then strError = strError & udtGoaler(i).strName & "'s salary is too high to be in farm!" & vbCrLf : PlayerStatus(i + IDNumber.Add, 2, 100) : WipePlayerFromTeamLines(intTeam, i + IDNumber.Add, 100, False, WipePlayerFromTeamLinesType.Both) : intGlobalTemp = 1

                        'Check if player is allow to play farm team
                        If Not udtGoaler(i).booCanPlayFarm Then strError = strError & udtGoaler(i).strName & " is not allow to play farm!" & vbCrLf : PlayerStatus(i + IDNumber.Add, 2, 100) : WipePlayerFromTeamLines(intTeam, i + IDNumber.Add, 100, False, WipePlayerFromTeamLinesType.Both) : intGlobalTemp = 1

                        'Player On Farm Team
                        If udtGoaler(i).intStatus(intDay) = 1 Then
                            'Check if can play
                            If udtGoaler(i).sngCondition + (sngLowestRecoveryRate * (intDay - 1)) >= 95 And udtGoaler(i).intSuspension - intDay < 0 And udtGoaler(i).intContract > 0 Then
                                'Counting
                                intNbGoalerFarm += 1
                            Else
                                ''Check both error
                                strError = strError & udtGoaler(i).strName & " is injured or suspended or has no contract but he's on farm Team!" & vbCrLf : PlayerStatus(i + IDNumber.Add, 0, 100) : WipePlayerFromTeamLines(intTeam, i + IDNumber.Add, intDay, False, WipePlayerFromTeamLinesType.Both) : intGlobalTemp = 1
                            End If

                            'Check Salary
                            If udtGoaler(i).lngSalary(1) < udtLeague.lngMinimumSalary Then strError = strError & udtGoaler(i).strName & "'s salary is too low!" & vbCrLf : PlayerStatus(i + IDNumber.Add, 0, 100) : WipePlayerFromTeamLines(intTeam, i + IDNumber.Add, 100, False, WipePlayerFromTeamLinesType.Both) : intGlobalTemp = 1
                            ' Status-1 goalies with a salary outside the league range go to
                            ' PlayerStatus with 0, the same as skaters.
                            If udtGoaler(i).lngSalary(1) > udtLeague.lngMaxSalary Then strError = strError & udtGoaler(i).strName & "'s salary is too high!" & vbCrLf : PlayerStatus(i + IDNumber.Add, 0, 100) : WipePlayerFromTeamLines(intTeam, i + IDNumber.Add, 100, False, WipePlayerFromTeamLinesType.Both) : intGlobalTemp = 1
                        End If

                        ''Player Lineup Player Farm Team
                        If udtGoaler(i).intStatus(intDay) = 0 Then
                            ' Available status-0 goalies go into the same counter as skaters for
                            ' the farm limit.
                            If udtGoaler(i).sngCondition + (sngLowestRecoveryRate * (intDay - 1)) >= 95 And udtGoaler(i).intSuspension - intDay < 0 And udtGoaler(i).intContract > 0 Then
                                intNbInjSusNoContractFarm += 1
                            End If
                        End If

                    Else
                        ' Pro-side goalies add to the same headcount as pro-side skaters.
                        intNbNotOnProTeam += 1
                    End If
                End If
            Next

            ' The full set of minimums runs only when the league or this team's farm has
            ' booFullFarm set.
            If udtLeague.booFullFarm Or udtTeam(intTeam).udtFarm.booFullFarm Then
                If intNbCenterFarm < udtLeague.intFarmMinC Then strError = strError & "Not enough Centers available in Farm Team! " & intNbCenterFarm & " Dressed. " & udtLeague.intFarmMinC & " Required." & vbCrLf : CheckFarmRoster = False
                If intNbLeftWingFarm < udtLeague.intFarmMinLW Then strError = strError & "Not enough Left Wings available in Farm Team! " & intNbLeftWingFarm & " Dressed. " & udtLeague.intFarmMinLW & " Required." & vbCrLf : CheckFarmRoster = False
                If intNbRightWingFarm < udtLeague.intFarmMinRW Then strError = strError & "Not enough Right Wings available in Farm Team! " & intNbRightWingFarm & " Dressed. " & udtLeague.intFarmMinRW & " Required." & vbCrLf : CheckFarmRoster = False
                If intNbForwardFarm < udtLeague.intFarmMinForward Then strError = strError & "Not enough Forward available in Farm Team! " & intNbForwardFarm & " Dressed. " & udtLeague.intFarmMinForward & " Required." & vbCrLf : CheckFarmRoster = False
                If intNbDefensemanFarm < udtLeague.intFarmMinD Then strError = strError & "Not enough Defenseman available in Farm Team! " & intNbDefensemanFarm & " Dressed. " & udtLeague.intFarmMinD & " Required." & vbCrLf : CheckFarmRoster = False
                If intNbGoalerFarm < 2 Then strError = strError & "Not enough Goalie available in Farm Team! " & intNbGoalerFarm & " Dressed. " & 2 & " Required." & vbCrLf : CheckFarmRoster = False
                If intNbPlayerFarm < 18 Then strError = strError & "Not enough Players available in Farm Team! " & intNbPlayerFarm & " Dressed. " & 18 & " Required." & vbCrLf : CheckFarmRoster = False
                ' The farm goalie and player maximums come from udtLeague, but the minimums of 2
                ' goalies and 18 players are fixed, as on the pro side.
                If intNbGoalerFarm > udtLeague.intFarmGoalerInGame Then strError = strError & "Too many Goalie available in Farm Team! " & intNbGoalerFarm & " Dressed. " & udtLeague.intFarmGoalerInGame & " Maximum." & vbCrLf : CheckFarmRoster = False
                If intNbPlayerFarm > udtLeague.intFarmPlayerInGame Then strError = strError & "Too many Players available in Farm Team! " & intNbPlayerFarm & " Dressed. Maximum is " & udtLeague.intFarmPlayerInGame & "." & vbCrLf : CheckFarmRoster = False
                ' The sum is the same as on the pro side: available scratched players plus
                ' available dressed skaters and goalies, compared with intFarmPlayerLimit.
                If intNbInjSusNoContractFarm + intNbPlayerFarm + intNbGoalerFarm > udtLeague.intFarmPlayerLimit Then strError = strError & "Maximum Players Limit Reached in Farm Team!" & vbCrLf : CheckFarmRoster = False
            Else
                ' Without a full farm, the only rule is a cap one below intFarmPlayerInGame. For
                ' example, with intFarmPlayerInGame at 20, 19 dressed skaters pass and 20 fail.
                If intNbPlayerFarm > udtLeague.intFarmPlayerInGame - 1 Then strError = strError & "Too many Players available in Farm Team! " & intNbPlayerFarm & " Dressed. Maximum is " & udtLeague.intFarmPlayerInGame - 1 & "." & vbCrLf : CheckFarmRoster = False
            End If

            ' This rule applies whether or not full farm is set. It uses the pro-side headcount
            ' from both loops, so a team with 19 skaters and goalies at status 2 or 3 fails even
            ' when its farm side is valid.
            If intNbNotOnProTeam < 20 Then strError = strError & "Not enough Players available in Pro Team! " & intNbNotOnProTeam & " Dressed. 20 Required." & vbCrLf : CheckFarmRoster = False

            ' Error text is built, logged and shown as in the pro check, but with the farm team's
            ' name.
            If strError <> "" Then
                strError = strError & "Some errors will be automatically fixed." & vbCrLf
                If booVerboseTransaction Then Transaction(udtTeam(intTeam).udtFarm.strName & " roster errors : " & strError, TransactionType.RosterLineError)
                strError = udtTeam(intTeam).udtFarm.strName & " Roster Error : " & vbCrLf & strError
                If booVerbose Then MsgE(strError, MessageBoxIcon.Exclamation)
            End If

            ' CheckRosterFull passes False here so the cap is not checked twice. A direct caller
            ' that leaves the default True gets the same payroll handling as the pro check.
            If booCheckCap Then
                If Not CheckSalaryCap(intTeam, booVerbose, False) Then
                    If udtLeague.booStopSimulationOnErrorPayroll Then CheckFarmRoster = False
                End If
            End If

        Catch ex As Exception : CatchError(ex) : CheckFarmRoster = False : End Try
    End Function

End Module
