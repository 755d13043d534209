' Roster, salary and housekeeping checks that read and modify the shared league, team, skater and
' goalie arrays. Skaters and goalies are scanned in separate arrays, but shared routines such as
' PlayerStatus and MoralePlayer receive a goalie as its index plus IDNumber.Add, and
' CheckAlreadyOnWaiver decodes that back. CheckTeamPlayerNumber first normalises each player's
' status for a day, then builds one combined warning, then calls CheckSalaryCap, which reports
' separately. EraseAllMessage walks the league and team message slots and clears each used one
' through EraseMessage. Exceptions go to CatchError, and out-of-range teams go to GeneralError.
Partial Module MainFunction

    ''' <summary>
    ''' Returns True when the team passes every configured payroll rule, or when checks are skipped.
    ''' It returns False for an invalid or unused team, any cap breach, or an exception. booVerbose
    ''' shows a dialog for each breach and booPrintTransaction writes it to the transaction log, and
    ''' each is independent of the other.
    ''' </summary>
    Public Function CheckSalaryCap(ByVal intTeam As Short, ByVal booVerbose As Boolean, ByVal booPrintTransaction As Boolean) As Boolean
        Dim lngTemp As Integer
        Dim lngDifference As Integer

        Try

            ' These validation failures return False before the result is set to True, so a bad
            ' team number reads as a cap failure to the caller.
            If intTeam < 1 Or intTeam > 100 Then
                GeneralError()
                Return False
            End If

            If udtTeam(intTeam).booUse = False Then
                GeneralError()
                Return False
            End If

            'Initialisation
            CheckSalaryCap = True

            ' Caps are only enforced during the regular season, so the result stays True in
            ' off-season, playoffs, pre-season, and before the season starts.
            If udtLeague.booOffSeason = True Then Exit Function
            If udtLeague.booPlayOffStarted = True Then Exit Function
            If udtLeague.booPreSeason = True Then Exit Function
            If udtLeague.booSeasonStarted = False Then Exit Function

            Dim intFarmExpenseDay As Short
            Dim intProExpenseDay As Short

            ' Remaining days include the next day still to be played. With 82 scheduled days and
            ' intNextDay at 80, days 80, 81 and 82 remain, which gives 3.
            intProExpenseDay = udtLeague.intProScheduleTotalDay - udtLeague.intNextDay + 1
            ' Farm days come from the farm schedule when there is one. Otherwise, a league that
            ' pays its farm while the farm is off uses the pro schedule's days, and in every other
            ' case the farm adds no future expense.
            If udtLeague.intFarmScheduleTotalDay > 0 Then
                intFarmExpenseDay = udtLeague.intFarmScheduleTotalDay - udtLeague.intNextDay + 1
            Else
                If udtLeague.booFarm = False And udtLeague.booPaidFarmEvenIfDesactivate = True And udtLeague.intProScheduleTotalDay > 0 Then
                    intFarmExpenseDay = udtLeague.intProScheduleTotalDay - udtLeague.intNextDay + 1
                Else
                    intFarmExpenseDay = 0
                End If
            End If
            ' Once intNextDay passes the schedule end, the count would go negative. It is clamped
            ' to zero so projected expenses never subtract from payroll.
            If intProExpenseDay < 0 Then intProExpenseDay = 0
            If intFarmExpenseDay < 0 Then intFarmExpenseDay = 0

            Dim lngTempFarm As Integer

            ' Modes 3 and 6 take the payroll straight from PayrollPro and PayrollFarm, with the
            ' second argument 1 in mode 3 and 0 in mode 6. The coach is added only when the league
            ' counts the coach in payroll.
            If udtLeague.intSalaryCap = 3 Then
                lngTemp = PayrollPro(intTeam, 1, True)
                If udtLeague.booCoachinPayRoll = True Then lngTemp = lngTemp + PayrollCoach(intTeam)
                lngTempFarm = PayrollFarm(intTeam, 1, True)
            ElseIf udtLeague.intSalaryCap = 6 Then
                lngTemp = PayrollPro(intTeam, 0, True)
                If udtLeague.booCoachinPayRoll = True Then lngTemp = lngTemp + PayrollCoach(intTeam)
                lngTempFarm = PayrollFarm(intTeam, 0, True)
            ElseIf udtLeague.intSalaryCap = 1 Or udtLeague.intSalaryCap = 2 Then
                ' Modes 1 and 2 project the season total as payroll already recorded plus daily
                ' expense times remaining days. For example, a recorded payroll of 500000 plus
                ' 10000 per day over 3 days gives 530000.
                lngTemp = CUInt(ExpensePerDaysPro(intTeam, udtLeague.booCoachinPayRoll, 1, True) * intProExpenseDay)
                lngTempFarm = CUInt(ExpensePerDaysFarm(intTeam, udtLeague.booCoachinPayRoll, 1, True) * intFarmExpenseDay)
                lngTemp = udtTeam(intTeam).lngPayroll + lngTemp
                lngTempFarm = udtTeam(intTeam).udtFarm.lngPayroll + lngTempFarm

            ElseIf udtLeague.intSalaryCap = 4 Or udtLeague.intSalaryCap = 5 Then
                ' Modes 4 and 5 use the same projection as 1 and 2, but pass 0 instead of 1 to the
                ' expense functions, which mirrors how mode 6 differs from mode 3.
                lngTemp = CUInt(ExpensePerDaysPro(intTeam, udtLeague.booCoachinPayRoll, 0, True) * intProExpenseDay)
                lngTempFarm = CUInt(ExpensePerDaysFarm(intTeam, udtLeague.booCoachinPayRoll, 0, True) * intFarmExpenseDay)
                lngTemp = udtTeam(intTeam).lngPayroll + lngTemp
                lngTempFarm = udtTeam(intTeam).udtFarm.lngPayroll + lngTempFarm
            Else
                ' Mode 0, or any unlisted mode, counts no payroll. The farm cap and minimum checks
                ' below still run on these zero totals.
                lngTemp = 0
                lngTempFarm = 0
            End If
            ' The farm total is always kept separately for the farm cap check, and it is added
            ' into the main total only when the league counts farm payroll.
            If udtLeague.booFarmPayRoll = True Then lngTemp = lngTemp + lngTempFarm

            'Bonus
            If udtLeague.booBonusinPayroll = True Then lngTemp = lngTemp + udtTeam(intTeam).lngSpecialSalaryCap(1)

            ' Modes 1, 3, 4 and 6 are hard caps against a fixed value. Modes 2 and 5 let a team
            ' spend up to the cap plus its current funds. With a cap of 1000000 and funds of
            ' 200000, a total of 1150000 passes.
            If udtLeague.intSalaryCap <> 0 Then
                If udtLeague.intSalaryCap = 1 Or udtLeague.intSalaryCap = 3 Or udtLeague.intSalaryCap = 4 Or udtLeague.intSalaryCap = 6 Then
                    If lngTemp > udtLeague.lngSalaryCapValue Then
                        CheckSalaryCap = False
                        lngDifference = lngTemp - udtLeague.lngSalaryCapValue
                    End If
                ElseIf udtLeague.intSalaryCap = 2 Or udtLeague.intSalaryCap = 5 Then
                    ' The difference is computed only on breach, so it is always positive when it
                    ' is reported.
                    If lngTemp > udtLeague.lngSalaryCapValue + udtTeam(intTeam).lngFinance Then
                        CheckSalaryCap = False
                        lngDifference = lngTemp - CUInt(udtLeague.lngSalaryCapValue + udtTeam(intTeam).lngFinance)
                    End If
                End If

                ' One message per breach is sent. The dialog and the log entry share the same
                ' text, with the difference shown as currency in LocalFormat.
                If CheckSalaryCap = False Then
                    If booVerbose = True Then MsgE(udtTeam(intTeam).strName & " are expected to be over the salary cap by " & lngDifference.ToString("C", LocalFormat) & "!", MessageBoxIcon.Exclamation)
                    If booPrintTransaction = True Then Transaction(udtTeam(intTeam).strName & " are expected to be over the salary cap by " & lngDifference.ToString("C", LocalFormat) & "!", TransactionType.RosterLineError)
                End If
            End If

            'Check Farm Salary Cap
            If udtLeague.lngFarmSalaryCap > 0 Then
                ' The farm cap applies to the farm total whether or not it was added to the main
                ' total, and it runs even in mode 0.
                If lngTempFarm > udtLeague.lngFarmSalaryCap Then
                    lngDifference = lngTempFarm - udtLeague.lngFarmSalaryCap
                    CheckSalaryCap = False
                    If booVerbose = True Then MsgE(udtTeam(intTeam).udtFarm.strName & " are expected to be over the farm salary cap by " & lngDifference.ToString("C", LocalFormat) & "!", MessageBoxIcon.Exclamation)
                    If booPrintTransaction = True Then Transaction(udtTeam(intTeam).udtFarm.strName & " are expected to be over the farm salary cap by " & lngDifference.ToString("C", LocalFormat) & "!", TransactionType.RosterLineError)
                End If
            End If

            'Check Minimum Salary Cap
            If udtLeague.lngMinimumSalaryCap > 0 Then
                ' The minimum is tested against the main total, including any farm and bonus
                ' amounts that were added. lngDifference is overwritten, so each message uses the
                ' amount of its own breach.
                If udtLeague.lngMinimumSalaryCap > lngTemp Then
                    lngDifference = udtLeague.lngMinimumSalaryCap - lngTemp
                    CheckSalaryCap = False
                    If booVerbose = True Then MsgE(udtTeam(intTeam).strName & " are expected to be under the minimum salary cap by " & lngDifference.ToString("C", LocalFormat) & "!", MessageBoxIcon.Exclamation)
                    If booPrintTransaction = True Then Transaction(udtTeam(intTeam).strName & " are expected to be under the minimum salary cap by " & lngDifference.ToString("C", LocalFormat) & "!", TransactionType.RosterLineError)
                End If
            End If

            Exit Function
        Catch ex As Exception : CatchError(ex)
            ' An exception during the check is reported and then treated as a failure.
            CheckSalaryCap = False
        End Try
    End Function

    ''' <summary>
    ''' Returns True as soon as any used waiver slot holds this player ID, and False when no slot
    ''' matches or on an exception. Only the first match is reported.
    ''' </summary>
    Public Function CheckAlreadyOnWaiver(ByVal intPlayer As Short, ByVal booVerbose As Boolean) As Boolean
        Try
            ' Waiver slots are scanned from 1, so slot 0 is never considered.
            For intCount As Short = 1 To 100
                If udtLeague.udtWaiver(intCount).booUse = True Then
                    If udtLeague.udtWaiver(intCount).intPlayer = intPlayer Then
                        ' Skater IDs fall in the first range and goalie IDs in the second, and
                        ' IDNumber.Add is subtracted to reach the goalie array index.
                        If intPlayer > 0 And intPlayer <= 10000 Then
                            If booVerbose = True Then MsgE(udtPlayer(intPlayer).strName & " is already on waivers.", MessageBoxIcon.Exclamation)
                        ElseIf intPlayer > 10000 And intPlayer <= 11000 Then
                            If booVerbose = True Then MsgE(udtGoaler(intPlayer - IDNumber.Add).strName & " is already on waivers.", MessageBoxIcon.Exclamation)
                        Else
                            ' An ID outside both ranges still counts as on waivers, because the
                            ' match was already found. The only difference is that a general error
                            ' is raised instead of the named message.
                            GeneralError()
                        End If
                        Return True
                    End If
                End If
            Next

            ' Reached only after every slot was checked without a match.
            Return False
        Catch ex As Exception : CatchError(ex)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Validates one team's roster for the given day, collects every problem into one message that
    ''' is shown and logged once, and then runs the salary cap check with both reporting flags on.
    ''' Status changes made through PlayerStatus persist even if no message is produced.
    ''' </summary>
    Public Sub CheckTeamPlayerNumber(ByVal intTeam As Short, ByVal intDay As Short)
        'Checking with the player on the team that all the ligue minimum is ok
        '1) Check the minimum in regle for each position
        '   Pro
        '    At least LE C LW RW D()
        '   Farm
        '    At least LE C LW RW D()
        '2) Check if there is enough given the regle at the current day
        '   Pro
        '    At least LE C LW RW D()
        '   Farm
        '    At least LE C LW RW D()
        '3) Check if there is enough that could play
        '   Pro
        '    At least LE C LW RW D()
        '   Farm
        '    At least LE C LW RW D()
        '4) Check Farm and Pro total
        'Checking for Limit peer Team
        'Checking Salary Cap

        Dim strMsg As String

        Try

            strMsg = ""

            If intTeam < 1 Or intTeam > 100 Then
                GeneralError()
                Exit Sub
            End If

            If udtTeam(intTeam).booUse = False Then
                GeneralError()
                Exit Sub
            End If

            ' Nothing is validated in the off-season, and unlike CheckSalaryCap, pre-season and
            ' playoff days are still checked.
            If udtLeague.booOffSeason = True Then Exit Sub

            Dim intPlayer As Short

            Dim intTempGoalie As Short
            Dim intTempC As Short
            Dim intTempLW As Short
            Dim intTempRW As Short
            Dim intTempD As Short
            Dim intTempGProLimit As Short
            Dim intTempFarmLimit As Short
            Dim intTempTotal As Short

            ' A player counts as available only when condition is at least 95, there is no
            ' suspension, and the contract is positive. Availability feeds the position counts and
            ' both dressed-player limits, while intTempTotal counts every contracted player,
            ' healthy or not.
            For intPlayer = 1 To 10000
                If udtPlayer(intPlayer).booUse = True Then
                    If udtPlayer(intPlayer).intTeam = intTeam Then
                        If udtPlayer(intPlayer).intContract > 0 Then intTempTotal = intTempTotal + 1
                        ' Players marked for the pro side who are unfit or suspended are re-set to
                        ' status 2, and farm-side players with status 1 or lower are re-set to 0.
                        ' The two branches cannot both fire for one player.
                        If udtPlayer(intPlayer).intStatus(intDay) >= 2 Then
                            If udtPlayer(intPlayer).sngCondition < 95 Then
                                PlayerStatus(intPlayer, 2, intDay)
                            End If
                            If udtPlayer(intPlayer).intSuspension <> 0 Then
                                PlayerStatus(intPlayer, 2, intDay)
                            End If
                        End If
                        If udtPlayer(intPlayer).intStatus(intDay) <= 1 Then
                            If udtPlayer(intPlayer).sngCondition < 95 Then
                                PlayerStatus(intPlayer, 0, intDay)
                            End If
                            If udtPlayer(intPlayer).intSuspension <> 0 Then
                                PlayerStatus(intPlayer, 0, intDay)
                            End If
                        End If
                        ' A skater listed at several positions is counted at each of them. For
                        ' example, a C/LW adds to both counts, so forward and total sums can
                        ' exceed the number of distinct skaters.
                        If udtPlayer(intPlayer).sngCondition >= 95 And udtPlayer(intPlayer).intSuspension = 0 And udtPlayer(intPlayer).intContract > 0 Then
                            If udtPlayer(intPlayer).booPosition(1) = True Then intTempC += 1
                            If udtPlayer(intPlayer).booPosition(2) = True Then intTempLW += 1
                            If udtPlayer(intPlayer).booPosition(3) = True Then intTempRW += 1
                            If udtPlayer(intPlayer).booPosition(4) = True Then intTempD += 1
                        End If
                        'Check avialble Pro
                        If udtPlayer(intPlayer).intStatus(intDay) >= 2 And udtPlayer(intPlayer).sngCondition >= 95 And udtPlayer(intPlayer).intSuspension = 0 And udtPlayer(intPlayer).intContract > 0 Then intTempGProLimit = intTempGProLimit + 1
                        'Check available Farm
                        If udtPlayer(intPlayer).intStatus(intDay) <= 1 And udtPlayer(intPlayer).sngCondition >= 95 And udtPlayer(intPlayer).intSuspension = 0 And udtPlayer(intPlayer).intContract > 0 Then intTempFarmLimit = intTempFarmLimit + 1
                    End If
                End If
            Next

            ' Goalies follow the same status normalisation and limit counting as skaters, but go
            ' into the goalie count instead of position counts.
            For intPlayer = 1 To 1000
                If udtGoaler(intPlayer).booUse = True Then
                    If udtGoaler(intPlayer).intTeam = intTeam Then
                        If udtGoaler(intPlayer).intContract > 0 Then intTempTotal = intTempTotal + 1
                        If udtGoaler(intPlayer).intStatus(intDay) >= 2 Then
                            If udtGoaler(intPlayer).sngCondition < 95 Then
                                ' PlayerStatus takes the shared ID, so the goalie index is offset
                                ' by IDNumber.Add.
                                PlayerStatus(intPlayer + IDNumber.Add, 2, intDay)
                            End If
                            If udtGoaler(intPlayer).intSuspension <> 0 Then
                                PlayerStatus(intPlayer + IDNumber.Add, 2, intDay)
                            End If
                        End If
                        If udtGoaler(intPlayer).intStatus(intDay) <= 1 Then
                            If udtGoaler(intPlayer).sngCondition < 95 Then
                                PlayerStatus(intPlayer + IDNumber.Add, 0, intDay)
                            End If
                            If udtGoaler(intPlayer).intSuspension <> 0 Then
                                PlayerStatus(intPlayer + IDNumber.Add, 0, intDay)
                            End If
                        End If
                        If udtGoaler(intPlayer).sngCondition >= 95 And udtGoaler(intPlayer).intSuspension = 0 And udtGoaler(intPlayer).intContract > 0 Then
                            intTempGoalie += 1
                        End If
                        If udtGoaler(intPlayer).intStatus(intDay) >= 2 And udtGoaler(intPlayer).sngCondition >= 95 And udtGoaler(intPlayer).intSuspension = 0 And udtGoaler(intPlayer).intContract > 0 Then intTempGProLimit = intTempGProLimit + 1
                        If udtGoaler(intPlayer).intStatus(intDay) <= 1 And udtGoaler(intPlayer).sngCondition >= 95 And udtGoaler(intPlayer).intSuspension = 0 And udtGoaler(intPlayer).intContract > 0 Then intTempFarmLimit = intTempFarmLimit + 1
                    End If
                End If
            Next

            'Check Pro
            If intTempC < udtLeague.intProMinC Then strMsg = strMsg & "There's not enough Center players to make a roster for " & udtTeam(intTeam).strName & "." & ControlChars.NewLine
            If intTempLW < udtLeague.intProMinLW Then strMsg = strMsg & "There's not enough Left Wing players to make a roster for " & udtTeam(intTeam).strName & "." & ControlChars.NewLine
            If intTempRW < udtLeague.intProMinRW Then strMsg = strMsg & "There's not enough Right Wing players to make a roster for " & udtTeam(intTeam).strName & "." & ControlChars.NewLine
            If intTempC + intTempLW + intTempRW < udtLeague.intProMinForward Then strMsg = strMsg & "There's not enough Forward players to make a roster for " & udtTeam(intTeam).strName & "." & ControlChars.NewLine
            If intTempD < udtLeague.intProMinD Then strMsg = strMsg & "There's not enough Defense players to make a roster for " & udtTeam(intTeam).strName & "." & ControlChars.NewLine
            ' The goalie and total-skater minimums here are fixed at 2 and 18 rather than league
            ' settings.
            If intTempGoalie < 2 Then strMsg = strMsg & "There's not enough Goalie players to make a roster for " & udtTeam(intTeam).strName & "." & ControlChars.NewLine
            If intTempC + intTempLW + intTempRW + intTempD < 18 Then strMsg = strMsg & "Not enough players available for " & udtTeam(intTeam).strName & "." & ControlChars.NewLine

            'Check Pro and Farm
            If udtLeague.booFullFarm = True Or udtTeam(intTeam).udtFarm.booFullFarm = True Then
                ' The position counts cover the whole organisation, so with a full farm each
                ' minimum is the pro and farm minimums added together. For example, 4 pro centres
                ' plus 3 farm centres requires 7 available centres, and the fixed goalie and
                ' skater thresholds double to 4 and 36.
                If intTempC < udtLeague.intProMinC + udtLeague.intFarmMinC Then strMsg = strMsg & "There's not enough Center players to make a roster for " & udtTeam(intTeam).udtFarm.strName & "." & ControlChars.NewLine
                If intTempLW < udtLeague.intProMinLW + udtLeague.intFarmMinLW Then strMsg = strMsg & "There's not enough Left Wing players to make a roster for " & udtTeam(intTeam).udtFarm.strName & "." & ControlChars.NewLine
                If intTempRW < udtLeague.intProMinRW + udtLeague.intFarmMinRW Then strMsg = strMsg & "There's not enough Right Wing players to make a roster for " & udtTeam(intTeam).udtFarm.strName & "." & ControlChars.NewLine
                If intTempC + intTempLW + intTempRW < udtLeague.intProMinForward + udtLeague.intFarmMinForward Then strMsg = strMsg & "There's not enough Forward players to make a roster for " & udtTeam(intTeam).udtFarm.strName & "." & ControlChars.NewLine
                If intTempD < udtLeague.intProMinD + udtLeague.intFarmMinD Then strMsg = strMsg & "There's not enough Defense players to make a roster for " & udtTeam(intTeam).udtFarm.strName & "." & ControlChars.NewLine
                If intTempGoalie < 4 Then strMsg = strMsg & "There's not enough Goalie players to make a roster for " & udtTeam(intTeam).udtFarm.strName & "." & ControlChars.NewLine
                If intTempC + intTempLW + intTempRW + intTempD < 36 Then strMsg = strMsg & "Not enough players available for " & udtTeam(intTeam).udtFarm.strName & "." & ControlChars.NewLine
            End If

            'Check Limit peer Team
            If intTempGProLimit > udtLeague.intProPlayerLimit Then strMsg = strMsg & "Maximum Pro Players Limit Reached for " & udtTeam(intTeam).strName & "!"
            ' The limits compare available players by side: status 2 and above count toward the
            ' pro limit, and status 1 and below toward the farm limit. The team-size bounds use
            ' the contracted total instead.
            If intTempFarmLimit > udtLeague.intFarmPlayerLimit Then strMsg = strMsg & "Maximum Farm Players Limit Reached for " & udtTeam(intTeam).udtFarm.strName & "!"
            If intTempTotal < udtLeague.intMinimumPlayerPerTeam Then strMsg = strMsg & "Minimum Players per Team Limit Not Reached for " & udtTeam(intTeam).strName & "!"
            If intTempTotal > udtLeague.intMaximumPlayerPerTeam Then strMsg = strMsg & "Maximum Players per Team Limit Reached for " & udtTeam(intTeam).strName & "!"

            'Check Finance
            If udtLeague.booFinance = True Then
                ' The funds warning applies only when league finances are enabled, and it triggers
                ' when current funds fall below the warning amount.
                If udtTeam(intTeam).lngFinance < udtLeague.lngWarningSalary Then strMsg = strMsg & "Current fund for " & udtTeam(intTeam).strName & " is under " & udtLeague.lngWarningSalary.ToString("C", LocalFormat) & "."
            End If

            ' All roster problems are joined into a single dialog and a single log entry, so the
            ' user sees them together.
            If strMsg <> "" Then
                MsgE(strMsg, MessageBoxIcon.Exclamation)
                Transaction(strMsg, TransactionType.RosterLineError)
            End If

            ' CheckSalaryCap shows and logs its own breaches through the two True flags, so only
            ' those side effects are used here.
            If CheckSalaryCap(intTeam, True, True) = False Then
            End If

        Catch ex As Exception : CatchError(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Returns True when the first digit of the league's version number is 3. For example, 312
    ''' gives "3" and True, while 42 gives False.
    ''' </summary>
    Public Function ClientVersion3Check() As Boolean
        Try

            ClientVersion3Check = False

            ' Left turns the numeric version into text, and the single character is then compared
            ' with the number 3.
            If Left(udtLeague.intVersion, 1) = 3 Then
                ClientVersion3Check = True
                Exit Function
            Else
                ClientVersion3Check = False
                Exit Function
            End If

        Catch ex As Exception : CatchError(ex)
            ClientVersion3Check = False
        End Try
    End Function

    ''' <summary>
    ''' Applies a random morale shift to every player and goalie on the team, then a team morale
    ''' change. Nothing happens in the off-season or when morale is disabled for the side given by
    ''' booPro.
    ''' </summary>
    Public Sub CoachMoraleImpact(ByVal intTeam As Short, ByVal booPro As Boolean)
        Try

            If udtLeague.booOffSeason = True Then Exit Sub
            ' booPro only selects which league switch applies and which team morale MoraleTeam
            ' adjusts. The player loops below affect pro and farm players alike.
            If udtLeague.booProMoraleDisabled = True And booPro = True Then Exit Sub
            If udtLeague.booFarmMoraleDisabled = True And booPro = False Then Exit Sub

            Dim intPlayer As Short

            For intPlayer = 1 To 10000
                If udtPlayer(intPlayer).booUse = True Then
                    If udtPlayer(intPlayer).intTeam = intTeam Then
                        ' Rnd returns values from 0 up to but not including 1, so each player's
                        ' change lies from -2.5 up to 7.5. That makes a rise more likely than a
                        ' drop.
                        MoralePlayer(intPlayer, (Rnd() * 10 - 2.5))
                    End If
                End If
            Next

            For intPlayer = 1 To 1000
                If udtGoaler(intPlayer).booUse = True Then
                    If udtGoaler(intPlayer).intTeam = intTeam Then
                        MoralePlayer(intPlayer + IDNumber.Add, (Rnd() * 10 - 2.5))
                    End If
                End If
            Next

            ' The team morale change always lies from 3 up to 18, so it never lowers team morale.
            MoraleTeam(intTeam, booPro, (Rnd() * 15 + 3))

            Exit Sub
        Catch ex As Exception : CatchError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Copies each team member's status from one day's slot to another. It goes through
    ''' PlayerStatus rather than assigning directly, so any extra work PlayerStatus does on a status
    ''' change also happens here.
    ''' </summary>
    Public Sub CopyRoster(ByVal intTeam As Short, ByVal intFromDay As Short, ByVal intToDay As Short)
        Dim intPlayer As Short

        Try

            For intPlayer = 1 To 10000
                If udtPlayer(intPlayer).booUse = True Then
                    If udtPlayer(intPlayer).intTeam = intTeam Then
                        ' The source status is read before PlayerStatus runs, so copying a day
                        ' onto itself reapplies the same status.
                        PlayerStatus(intPlayer, udtPlayer(intPlayer).intStatus(intFromDay), intToDay)
                    End If
                End If
            Next

            For intPlayer = 1 To 1000
                If udtGoaler(intPlayer).booUse = True Then
                    If udtGoaler(intPlayer).intTeam = intTeam Then
                        PlayerStatus(intPlayer + IDNumber.Add, udtGoaler(intPlayer).intStatus(intFromDay), intToDay)
                    End If
                End If
            Next

            Exit Sub
        Catch ex As Exception : CatchError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Makes sure every directory along asPath exists. Text after the last backslash is treated as
    ''' a file name and is not created. For "C:\Data\League\file", it checks "C:\" and then creates
    ''' "C:\Data\" and "C:\Data\League\" as needed.
    ''' </summary>
    Public Sub DirectoryTree(ByVal asPath As String)
        Try

            Dim intPosition As Integer

            ' Make sure the start is our top level data directory
            intPosition = InStr(1, asPath, "\")
            ' Is the data directory present?
            If System.IO.Directory.Exists(Left(asPath, intPosition)) = False Then

                ' When the top-level directory is missing, the folder settings are reset and no
                ' subdirectories are created.
                ClientVariable.ResetFolder()

                Exit Sub
            End If

            ' Are the subdirectories present?
            intPosition = InStr(4, asPath, "\")
            ' The search starts at character 4 to skip the backslash right after a drive letter.
            ' Each later backslash then marks the end of one more path prefix to check.
            Do Until intPosition = 0
                ' Create the directory if it doesn't exist
                If System.IO.Directory.Exists(Left(asPath, intPosition)) = False Then
                    ' Prefixes are created in order from outermost to innermost, so each parent
                    ' already exists when MkDir runs for its child.
                    MkDir(Left(asPath, intPosition))
                End If
                intPosition = InStr(intPosition + 1, asPath, "\")
            Loop

            Exit Sub
        Catch ex As Exception : CatchError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Warns once for each skater or goalie on the team who already wears the given number. It only
    ''' shows messages and does not stop the caller from assigning the number.
    ''' </summary>
    Public Sub DoubleCheckJersey(ByVal intTeam As Short, ByVal intNumber As Short)
        Try

            Dim intPlayer As Short

            For intPlayer = 1 To 10000
                If udtPlayer(intPlayer).booUse = True Then
                    If udtPlayer(intPlayer).intTeam = intTeam Then
                        ' Number 0 is never treated as a conflict, so many players can be without
                        ' a number.
                        If udtPlayer(intPlayer).intJersey = intNumber And intNumber <> 0 Then
                            MsgE(udtPlayer(intPlayer).strName & " already has jersey # " & intNumber & ".", MessageBoxIcon.Exclamation)
                        End If
                    End If
                End If
            Next

            For intPlayer = 1 To 1000
                If udtGoaler(intPlayer).booUse = True Then
                    If udtGoaler(intPlayer).intTeam = intTeam Then
                        If udtGoaler(intPlayer).intJersey = intNumber And intNumber <> 0 Then
                            MsgE(udtGoaler(intPlayer).strName & " already has jersey # " & intNumber & ".", MessageBoxIcon.Exclamation)
                        End If
                    End If
                End If
            Next

            Exit Sub
        Catch ex As Exception : CatchError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Clears every used message slot: league messages in slots 0 to 100, and messages in slots 0
    ''' to 20 of each used team. Unused slots are left as they are.
    ''' </summary>
    Public Sub EraseAllMessage()
        'Erase all message use
        Dim intMessage As Short
        Dim intTeam As Short

        Try

            ' Team number 0 tells EraseMessage to clear the league's message board instead of a
            ' team's.
            For intMessage = 0 To 100
                If udtLeague.udtMessage(intMessage).booUse = True Then EraseMessage(0, intMessage)
            Next

            ' Teams not in use are skipped, so their message slots keep whatever they hold.
            For intTeam = 1 To 100
                If udtTeam(intTeam).booUse = True Then
                    For intMessage = 0 To 20
                        If udtTeam(intTeam).udtMessage(intMessage).booUse = True Then EraseMessage(intTeam, intMessage)
                    Next
                End If
            Next

            Exit Sub
        Catch ex As Exception : CatchError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Resets one message slot to its empty state. intTeam 0 selects the league board and any other
    ''' value selects that team's board, with no range check on either index.
    ''' </summary>
    Public Sub EraseMessage(ByVal intTeam As Short, ByVal intMessageSelect As Short)
        Try

            If intTeam = 0 Then
                udtLeague.udtMessage(intMessageSelect).booUse = False
                ' Assigning Nothing sets the date and numeric fields to their type defaults, so
                ' the cleared slot matches a never-used one.
                udtLeague.udtMessage(intMessageSelect).dbTime = Nothing
                udtLeague.udtMessage(intMessageSelect).strTitle = ""
                udtLeague.udtMessage(intMessageSelect).strMessage = ""
                udtLeague.udtMessage(intMessageSelect).intAnswerNumber = Nothing
                udtLeague.udtMessage(intMessageSelect).intNumber = Nothing
                udtLeague.udtMessage(intMessageSelect).intTeam = Nothing
                udtLeague.udtMessage(intMessageSelect).strOwner = ""
            Else
                udtTeam(intTeam).udtMessage(intMessageSelect).booUse = False
                udtTeam(intTeam).udtMessage(intMessageSelect).dbTime = Nothing
                udtTeam(intTeam).udtMessage(intMessageSelect).strTitle = ""
                udtTeam(intTeam).udtMessage(intMessageSelect).strMessage = ""
                udtTeam(intTeam).udtMessage(intMessageSelect).intAnswerNumber = Nothing
                udtTeam(intTeam).udtMessage(intMessageSelect).intNumber = Nothing
                udtTeam(intTeam).udtMessage(intMessageSelect).intTeam = Nothing
                udtTeam(intTeam).udtMessage(intMessageSelect).strOwner = ""
            End If

            Exit Sub
        Catch ex As Exception : CatchError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Clears the team's draft order list by writing 0 into all 251 entries, from 0 to 250.
    ''' </summary>
    Public Sub EraseTeamDraftOrder(ByVal intTeam As Short)
        Try

            Dim intCount As Short

            ' The loop upper bound is fixed at 250 to cover the whole draft order array.
            For intCount = 0 To 250
                udtTeam(intTeam).intDraftOrder(intCount) = 0
            Next

            Exit Sub
        Catch ex As Exception : CatchError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Clears all 101 free-agent offer slots of the team, from 0 to 100, resetting each field and
    ''' marking the slot unused.
    ''' </summary>
    Public Sub EraseTeamFreeAgent(ByVal intTeam As Short)
        Try

            Dim intFreeAgent As Short

            ' Every field is reset, not just booUse, so a slot reused later starts with no
            ' leftover offer, bonus or comment.
            For intFreeAgent = 0 To 100
                With udtTeam(intTeam).udtFreeAgents(intFreeAgent)
                    .booUse = False
                    .intDuration = 0
                    .lngOffer = 0
                    .intTeam = 0
                    .lngBonus = 0
                    .strComment = ""
                    .intPlayerNumber = 0
                End With
            Next

            Exit Sub
        Catch ex As Exception : CatchError(ex)
        End Try
    End Sub

End Module
