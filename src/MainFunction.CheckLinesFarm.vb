Partial Module MainFunction
#Region "Farm"
    ''' <summary>Call This procedure to check lines are valid </summary>
    ''' <param name="intTeam">Index number of Team</param>
    ''' <returns>True if no errors found False if errors found</returns>
    Public Function CheckLinesFarm(ByVal intTeam As Short, ByVal booVerbose As Boolean, ByVal intDay As Short, Optional ByVal booVerboseTransaction As Boolean = False) As Boolean
        ' Checks one game day's farm lines for a team. Players in the normal, special-team,
        ' last-minute, extra, penalty shot and OT slots must be on this team, dressed, fit and not
        ' suspended, and must not repeat where a rule forbids it. Goalies, ice-time totals,
        ' strategy points and goalie-pull settings are checked too. Returns False on any error, on
        ' bad arguments or on an exception.
        Try
            ' When the farm option is off, the lines count as valid and nothing is checked or
            ' wiped.
            If udtLeague.booFarm = False Then Return True
            ' 2024.02.15 Farm League Option must be activated..else return true
            If intTeam < 1 Or intTeam > 100 Then
                ' The team index must be from 1 to 100, so a value such as 0 or 101 stops here
                ' before udtTeam is read. The farm switch is tested first, so when the farm option
                ' is off even an out-of-range team returns True without reaching this check.
                GeneralError()
                ' An argument error returns False at once. No message text is gathered, no message
                ' box is shown and no transaction is written, because all of those happen only in
                ' the block after the LastLoop label.
                Return False
            End If
            ' The day must be from 1 to 10. intDay picks the farm line set in udtLine, indexes
            ' each player's intStatus and scales the recovery allowance, so day 0 or day 11 is
            ' refused here, before any of those reads.
            If intDay < 1 Or intDay > 10 Then
                GeneralError()
                ' Both argument tests come before the full-farm branch, so CheckLinesFarmFullFarm
                ' is only reached with a team and day already in range. Its result is returned
                ' unchanged and none of the checks below run for that team.
                Return False
            End If
            '2024.08.20 If the League or the team uses full Farm Lines then execute CheckLinesFarmFullFarm
            If udtLeague.booFullFarm Or udtTeam(intTeam).udtFarm.booFullFarm = True Then Return CheckLinesFarmFullFarm(intTeam, booVerbose, intDay, booVerboseTransaction)
            '-----------------------------------------------------
            Dim intPlayerPosition As Short
            Dim intLine As Short
            Dim strError As String
            ' Holds the distinct player ids gathered by the roster-size count at the end of the
            ' function. It is reset to -1 just before that count starts, so whatever it holds
            ' before then does not matter.
            Dim CheckLinesPlayer(25) As Short '2024.03.25 Change the tracking size to 25 versus 24 for better clarity
            ' Count of distinct ids stored so far in CheckLinesPlayer. Entries are filled in order
            ' from index 1, so this is also the index of the last filled entry.
            Dim intCheckLinesPlayer As Short
            ' Set by each linear search when the current id is already stored in CheckLinesPlayer.
            ' It is reset to False before every search, so one search's result never carries into
            ' the next.
            Dim booDuplicate As Boolean
            ' A TypeLine read once from the farm line set of the requested day. Every slot check,
            ' duplicate test, time total and plan sum below reads its fields.
            Dim udtName As TypeLine
            ' Index 1 or 2 for the two-slot groups: normal defense pairs, PP defense, PK, 4 vs 4
            ' and PK3 slots. It is used in both the validation loops and the counting loops.
            Dim intDuoPosition As Short
            ' Search cursor into CheckLinesPlayer. Each search moves it up from 1, and it never
            ' goes past 24.
            Dim intPosition As Integer
            ' Every error message is appended to this string with a trailing line break. The final
            ' block decides the outcome from whether the string is still empty, and it shows or
            ' logs the whole string at once.
            strError = ""

            ' The result starts as True, and every failed check sets it to False. Checks never set
            ' it back to True, so the return value is True only when no check failed.
            CheckLinesFarm = True
            ' All checks below read and compare the lines for the given day through udtName.
            udtName = udtTeam(intTeam).udtFarm.udtLine(intDay)
            'Code to check if the players are only allowed to be on line one time per game

            For intLine = 1 To 4 'check the normal lines is ok
                ' For each of the four normal lines, the three forward slots are validated first,
                ' then the two defense slots, and then duplicates inside the same line.
                For intPlayerPosition = 1 To 3
                    ' A slot value of 0 marks an empty position. Continue For skips it before
                    ' udtPlayer is indexed, so an empty slot never produces a roster, injury or
                    ' suspension message.
                    If udtName.Item(intLine, intPlayerPosition) = 0 Then Continue For
                    ' A slot fails the roster test when the player belongs to another team or is
                    ' not dressed on intDay. Because of the ElseIf, a player who fails here is
                    ' reported once as off the roster and never also reported as injured or
                    ' suspended.
                    If udtPlayer(udtName.Item(intLine, intPlayerPosition)).intTeam <> intTeam Or udtPlayer(udtName.Item(intLine, intPlayerPosition)).intStatus(intDay) <> ePlayerStatus.Dress Then
                        ' Failing the roster test does not leave the loop. The remaining slots of
                        ' this line and of every later line are still checked.
                        CheckLinesFarm = False
                        ' The message is built from the player's strName. A player who fills
                        ' several failing slots can therefore appear in more than one line of the
                        ' final message.
                        strError = strError & (udtPlayer(udtName.Item(intLine, intPlayerPosition)).strName & " is not on Farm roster for this team." & vbNewLine)
                        ' Every failing slot is reported and wiped, but the function keeps going.
                        ' All problems are gathered into one message instead of stopping at the
                        ' first.
                        WipePlayerFromTeamLines(intTeam, udtName.Item(intLine, intPlayerPosition), intDay, False, WipePlayerFromTeamLinesType.Farm)
                    ElseIf udtPlayer(udtName.Item(intLine, intPlayerPosition)).sngCondition + (sngLowestRecoveryRate * (intDay - 1)) < 95 Or udtPlayer(udtName.Item(intLine, intPlayerPosition)).intSuspension >= intDay Then
                        ' A player passes the fitness test when current condition plus
                        ' sngLowestRecoveryRate for each day after the first reaches 95. With
                        ' condition 90 and a rate of 2.5, day 1 gives 90 and fails. Day 3 gives 90
                        ' + 2.5 * 2 = 95 and passes, because only values below 95 fail.
                        CheckLinesFarm = False
                        ' intSuspension is compared with the day index, so a suspension of 2
                        ' blocks days 1 and 2 and allows day 3. A suspension of 0 never blocks.
                        strError = strError & (udtPlayer(udtName.Item(intLine, intPlayerPosition)).strName & " is injured or suspended." & vbNewLine)
                        ' An unfit or suspended player goes through the same
                        ' WipePlayerFromTeamLines call with the Farm type as a player who fails
                        ' the roster test.
                        WipePlayerFromTeamLines(intTeam, udtName.Item(intLine, intPlayerPosition), intDay, False, WipePlayerFromTeamLinesType.Farm)
                    End If
                Next
                ' The two defense slots of the same normal line go through the same two tests as
                ' the forwards, one slot at a time.
                For intDuoPosition = 1 To 2
                    ' Empty defense slots are skipped in the same way as forwards, so udtPlayer is
                    ' never indexed with 0 here.
                    If udtName.intNormalDuo(intLine, intDuoPosition) = 0 Then Continue For
                    ' The roster test needs two things: the player's intTeam must equal intTeam,
                    ' and intStatus on intDay must be Dress. Failing either one is enough to
                    ' report the slot.
                    If udtPlayer(udtName.intNormalDuo(intLine, intDuoPosition)).intTeam <> intTeam Or udtPlayer(udtName.intNormalDuo(intLine, intDuoPosition)).intStatus(intDay) <> ePlayerStatus.Dress Then
                        CheckLinesFarm = False
                        strError = strError & (udtPlayer(udtName.intNormalDuo(intLine, intDuoPosition)).strName & " is not on Farm roster for this team." & vbNewLine)
                        WipePlayerFromTeamLines(intTeam, udtName.intNormalDuo(intLine, intDuoPosition), intDay, False, WipePlayerFromTeamLinesType.Farm)
                    ElseIf udtPlayer(udtName.intNormalDuo(intLine, intDuoPosition)).sngCondition + (sngLowestRecoveryRate * (intDay - 1)) < 95 Or udtPlayer(udtName.intNormalDuo(intLine, intDuoPosition)).intSuspension >= intDay Then
                        ' This branch is reached only when the roster test passed. A projected
                        ' condition below 95, or a suspension that lasts through intDay, fails the
                        ' slot.
                        CheckLinesFarm = False
                        strError = strError & (udtPlayer(udtName.intNormalDuo(intLine, intDuoPosition)).strName & " is injured or suspended." & vbNewLine)
                        WipePlayerFromTeamLines(intTeam, udtName.intNormalDuo(intLine, intDuoPosition), intDay, False, WipePlayerFromTeamLinesType.Farm)
                    End If
                Next
                ' Duplicates within a line are checked after the roster and fitness checks. The
                ' comparisons are made on the udtName entries, and a duplicate is only reported,
                ' never wiped.
                If udtName.Item(intLine, 1) <> 0 Then
                    ' The first forward is compared with the other two forwards and with both
                    ' defensemen. For example, trio ids 12, 7, 12 give one message for player 12
                    ' from this block.
                    If udtName.Item(intLine, 1) = udtName.Item(intLine, 2) Or udtName.Item(intLine, 1) = udtName.Item(intLine, 3) Or udtName.Item(intLine, 1) = udtName.intNormalDuo(intLine, 1) Or udtName.Item(intLine, 1) = udtName.intNormalDuo(intLine, 2) Then
                        CheckLinesFarm = False
                        strError = strError & (udtPlayer(udtName.Item(intLine, 1)).strName & " is used twice in Normal line #" & intLine & vbNewLine)
                    End If
                End If
                If udtName.Item(intLine, 2) <> 0 Then
                    ' The second forward is compared only with the slots after it, because its
                    ' pair with the first forward was already tested in the block above.
                    If udtName.Item(intLine, 2) = udtName.Item(intLine, 3) Or udtName.Item(intLine, 2) = udtName.intNormalDuo(intLine, 1) Or udtName.Item(intLine, 2) = udtName.intNormalDuo(intLine, 2) Then
                        CheckLinesFarm = False
                        strError = strError & (udtPlayer(udtName.Item(intLine, 2)).strName & " is used twice in Normal line #" & intLine & vbNewLine)
                    End If
                End If
                If udtName.Item(intLine, 3) <> 0 Then
                    ' The third forward only needs to be compared with the two defense slots,
                    ' since both forward pairs that include it were already tested.
                    If udtName.Item(intLine, 3) = udtName.intNormalDuo(intLine, 1) Or udtName.Item(intLine, 3) = udtName.intNormalDuo(intLine, 2) Then
                        CheckLinesFarm = False
                        strError = strError & (udtPlayer(udtName.Item(intLine, 3)).strName & " is used twice in Normal line #" & intLine & vbNewLine)
                    End If
                End If
                ' With the trio and duo already compared, this last comparison completes all ten
                ' pairs among the five skaters of the line.
                If udtName.intNormalDuo(intLine, 1) <> 0 Then
                    ' Two defense slots that hold the same nonzero id, such as 30 and 30, fail the
                    ' line. Two empty slots are skipped by the guard above.
                    If udtName.intNormalDuo(intLine, 1) = udtName.intNormalDuo(intLine, 2) Then
                        CheckLinesFarm = False
                        strError = strError & (udtPlayer(udtName.intNormalDuo(intLine, 1)).strName & " is used twice in Normal line #" & intLine & vbNewLine)
                    End If
                End If
            Next
            'Check to see if Lines 1 and 2  is OK
            If udtLeague.booBlockPlayerFromPlayingLines12 = True Or udtLeague.booBlockPlayerFromPlayingLines123 = True Then

                ' Here equality is tested before the nonzero guard, so two empty slots that match
                ' are skipped by the inner If and are not reported.
                If udtName.Item(1, 1) = udtName.Item(2, 1) Or udtName.Item(1, 1) = udtName.Item(2, 2) Or udtName.Item(1, 1) = udtName.Item(2, 3) Or udtName.Item(1, 1) = udtName.intNormalDuo(2, 1) Or udtName.Item(1, 1) = udtName.intNormalDuo(2, 2) Then
                    If udtName.Item(1, 1) <> 0 Then
                        CheckLinesFarm = False
                        strError = strError & (udtPlayer(udtName.Item(1, 1)).strName & " is used twice in Normal lines 1 and 2." & vbNewLine)
                    End If
                End If
                If udtName.Item(1, 2) = udtName.Item(2, 1) Or udtName.Item(1, 2) = udtName.Item(2, 2) Or udtName.Item(1, 2) = udtName.Item(2, 3) Or udtName.Item(1, 2) = udtName.intNormalDuo(2, 1) Or udtName.Item(1, 2) = udtName.intNormalDuo(2, 2) Then
                    If udtName.Item(1, 2) <> 0 Then
                        CheckLinesFarm = False
                        strError = strError & (udtPlayer(udtName.Item(1, 2)).strName & " is used twice in Normal lines 1 and 2." & vbNewLine)
                    End If
                End If

                If udtName.Item(1, 3) = udtName.Item(2, 1) Or udtName.Item(1, 3) = udtName.Item(2, 2) Or udtName.Item(1, 3) = udtName.Item(2, 3) Or udtName.Item(1, 3) = udtName.intNormalDuo(2, 1) Or udtName.Item(1, 3) = udtName.intNormalDuo(2, 2) Then
                    If udtName.Item(1, 3) <> 0 Then
                        CheckLinesFarm = False
                        strError = strError & (udtPlayer(udtName.Item(1, 3)).strName & " is used twice in Normal lines 1 and 2." & vbNewLine)
                    End If
                End If

                If udtName.intNormalDuo(1, 1) = udtName.Item(2, 1) Or udtName.intNormalDuo(1, 1) = udtName.Item(2, 2) Or udtName.intNormalDuo(1, 1) = udtName.Item(2, 3) Or udtName.intNormalDuo(1, 1) = udtName.intNormalDuo(2, 1) Or udtName.intNormalDuo(1, 1) = udtName.intNormalDuo(2, 2) Then
                    If udtName.intNormalDuo(1, 1) <> 0 Then
                        CheckLinesFarm = False
                        strError = strError & (udtPlayer(udtName.intNormalDuo(1, 1)).strName & " is used twice in Normal lines 1 and 2." & vbNewLine)
                    End If
                End If

                If udtName.intNormalDuo(1, 2) = udtName.Item(2, 1) Or udtName.intNormalDuo(1, 2) = udtName.Item(2, 2) Or udtName.intNormalDuo(1, 2) = udtName.Item(2, 3) Or udtName.intNormalDuo(1, 2) = udtName.intNormalDuo(2, 1) Or udtName.intNormalDuo(1, 2) = udtName.intNormalDuo(2, 2) Then
                    If udtName.intNormalDuo(1, 2) <> 0 Then
                        CheckLinesFarm = False
                        strError = strError & (udtPlayer(udtName.intNormalDuo(1, 2)).strName & " is used twice in Normal lines 1 and 2." & vbNewLine)
                    End If
                End If
            End If


            If udtLeague.booBlockPlayerFromPlayingLines123 = True Then
                'Check Lines 1 and 3
                If udtName.Item(1, 1) = udtName.Item(3, 1) Or udtName.Item(1, 1) = udtName.Item(3, 2) Or udtName.Item(1, 1) = udtName.Item(3, 3) Or udtName.Item(1, 1) = udtName.intNormalDuo(3, 1) Or udtName.Item(1, 1) = udtName.intNormalDuo(3, 2) Then
                    If udtName.Item(1, 1) <> 0 Then
                        CheckLinesFarm = False
                        strError = strError & (udtPlayer(udtName.Item(1, 1)).strName & " is used twice in Normal lines 1 and 3." & vbNewLine)
                    End If
                End If
                If udtName.Item(1, 2) = udtName.Item(3, 1) Or udtName.Item(1, 2) = udtName.Item(3, 2) Or udtName.Item(1, 2) = udtName.Item(3, 3) Or udtName.Item(1, 2) = udtName.intNormalDuo(3, 1) Or udtName.Item(1, 2) = udtName.intNormalDuo(3, 2) Then
                    If udtName.Item(1, 2) <> 0 Then
                        CheckLinesFarm = False
                        strError = strError & (udtPlayer(udtName.Item(1, 2)).strName & " is used twice in Normal lines 1 and 3." & vbNewLine)
                    End If
                End If

                If udtName.Item(1, 3) = udtName.Item(3, 1) Or udtName.Item(1, 3) = udtName.Item(3, 2) Or udtName.Item(1, 3) = udtName.Item(3, 3) Or udtName.Item(1, 3) = udtName.intNormalDuo(3, 1) Or udtName.Item(1, 3) = udtName.intNormalDuo(3, 2) Then
                    If udtName.Item(1, 3) <> 0 Then
                        CheckLinesFarm = False
                        strError = strError & (udtPlayer(udtName.Item(1, 3)).strName & " is used twice in Normal lines 1 and 3." & vbNewLine)
                    End If
                End If

                If udtName.intNormalDuo(1, 1) = udtName.Item(3, 1) Or udtName.intNormalDuo(1, 1) = udtName.Item(3, 2) Or udtName.intNormalDuo(1, 1) = udtName.Item(3, 3) Or udtName.intNormalDuo(1, 1) = udtName.intNormalDuo(3, 1) Or udtName.intNormalDuo(1, 1) = udtName.intNormalDuo(3, 2) Then
                    If udtName.intNormalDuo(1, 1) <> 0 Then
                        CheckLinesFarm = False
                        strError = strError & (udtPlayer(udtName.intNormalDuo(1, 1)).strName & " is used twice in Normal lines 1 and 3." & vbNewLine)
                    End If
                End If

                If udtName.intNormalDuo(1, 2) = udtName.Item(3, 1) Or udtName.intNormalDuo(1, 2) = udtName.Item(3, 2) Or udtName.intNormalDuo(1, 2) = udtName.Item(3, 3) Or udtName.intNormalDuo(1, 2) = udtName.intNormalDuo(3, 1) Or udtName.intNormalDuo(1, 2) = udtName.intNormalDuo(3, 2) Then
                    If udtName.intNormalDuo(1, 2) <> 0 Then
                        CheckLinesFarm = False
                        strError = strError & (udtPlayer(udtName.intNormalDuo(1, 2)).strName & " is used twice in Normal lines 1 and 3." & vbNewLine)
                    End If
                End If

                'Check Line 2 and 3
                If udtName.Item(2, 1) = udtName.Item(3, 1) Or udtName.Item(2, 1) = udtName.Item(3, 2) Or udtName.Item(2, 1) = udtName.Item(3, 3) Or udtName.Item(2, 1) = udtName.intNormalDuo(3, 1) Or udtName.Item(2, 1) = udtName.intNormalDuo(3, 2) Then
                    If udtName.Item(2, 1) <> 0 Then
                        CheckLinesFarm = False
                        strError = strError & (udtPlayer(udtName.Item(2, 1)).strName & " is used twice in Normal lines 2 and 3." & vbNewLine)
                    End If
                End If
                If udtName.Item(2, 2) = udtName.Item(3, 1) Or udtName.Item(2, 2) = udtName.Item(3, 2) Or udtName.Item(2, 2) = udtName.Item(3, 3) Or udtName.Item(2, 2) = udtName.intNormalDuo(3, 1) Or udtName.Item(2, 2) = udtName.intNormalDuo(3, 2) Then
                    If udtName.Item(2, 2) <> 0 Then
                        CheckLinesFarm = False
                        strError = strError & (udtPlayer(udtName.Item(2, 2)).strName & " is used twice in Normal lines 2 and 3." & vbNewLine)
                    End If
                End If

                If udtName.Item(2, 3) = udtName.Item(3, 1) Or udtName.Item(2, 3) = udtName.Item(3, 2) Or udtName.Item(2, 3) = udtName.Item(3, 3) Or udtName.Item(2, 3) = udtName.intNormalDuo(3, 1) Or udtName.Item(2, 3) = udtName.intNormalDuo(3, 2) Then
                    If udtName.Item(2, 3) <> 0 Then
                        CheckLinesFarm = False
                        strError = strError & (udtPlayer(udtName.Item(2, 3)).strName & " is used twice in Normal lines 2 and 3." & vbNewLine)
                    End If
                End If

                If udtName.intNormalDuo(2, 1) = udtName.Item(3, 1) Or udtName.intNormalDuo(2, 1) = udtName.Item(3, 2) Or udtName.intNormalDuo(2, 1) = udtName.Item(3, 3) Or udtName.intNormalDuo(2, 1) = udtName.intNormalDuo(3, 1) Or udtName.intNormalDuo(2, 1) = udtName.intNormalDuo(3, 2) Then
                    If udtName.intNormalDuo(2, 1) <> 0 Then
                        CheckLinesFarm = False
                        strError = strError & (udtPlayer(udtName.intNormalDuo(2, 1)).strName & " is used twice in Normal lines 2 and 3." & vbNewLine)
                    End If
                End If

                If udtName.intNormalDuo(2, 2) = udtName.Item(3, 1) Or udtName.intNormalDuo(2, 2) = udtName.Item(3, 2) Or udtName.intNormalDuo(2, 2) = udtName.Item(3, 3) Or udtName.intNormalDuo(2, 2) = udtName.intNormalDuo(3, 1) Or udtName.intNormalDuo(2, 2) = udtName.intNormalDuo(3, 2) Then
                    If udtName.intNormalDuo(2, 2) <> 0 Then
                        CheckLinesFarm = False
                        strError = strError & (udtPlayer(udtName.intNormalDuo(2, 2)).strName & " is used twice in Normal lines 2 and 3." & vbNewLine)
                    End If
                End If
            End If

            'no need to check for goaler in use twice
            For intLine = 1 To 2 'check the pp lines is ok
                ' Each of the two PP lines has three forward slots, and they are validated the
                ' same way as the normal forwards.
                For intPlayerPosition = 1 To 3
                    ' An empty PP forward slot is skipped before it is looked up in udtPlayer.
                    If udtName.intPPTrio(intLine, intPlayerPosition) = 0 Then Continue For
                    ' PP forwards get the same Dress and team test. A failure is recorded and the
                    ' loop goes on, so all PP problems appear together in the final message.
                    If udtPlayer(udtName.intPPTrio(intLine, intPlayerPosition)).intTeam <> intTeam Or udtPlayer(udtName.intPPTrio(intLine, intPlayerPosition)).intStatus(intDay) <> ePlayerStatus.Dress Then
                        CheckLinesFarm = False
                        strError = strError & (udtPlayer(udtName.intPPTrio(intLine, intPlayerPosition)).strName & " is not on Farm roster for this team." & vbNewLine)
                        WipePlayerFromTeamLines(intTeam, udtName.intPPTrio(intLine, intPlayerPosition), intDay, False, WipePlayerFromTeamLinesType.Farm)
                    ElseIf udtPlayer(udtName.intPPTrio(intLine, intPlayerPosition)).sngCondition + (sngLowestRecoveryRate * (intDay - 1)) < 95 Or udtPlayer(udtName.intPPTrio(intLine, intPlayerPosition)).intSuspension >= intDay Then
                        ' The fitness branch uses the same threshold of 95 on projected condition
                        ' and the same suspension comparison with intDay as the normal lines.
                        CheckLinesFarm = False
                        strError = strError & (udtPlayer(udtName.intPPTrio(intLine, intPlayerPosition)).strName & " is injured or suspended." & vbNewLine)
                        WipePlayerFromTeamLines(intTeam, udtName.intPPTrio(intLine, intPlayerPosition), intDay, False, WipePlayerFromTeamLinesType.Farm)
                    End If
                Next
                ' For PK, 4 vs 4 and PK3, only positions 1 and 2 are validated through this duo
                ' loop. PK3 trio position 1 is checked separately after the loop. The PP trio uses
                ' all three positions in the loop above.
                For intDuoPosition = 1 To 2
                    ' An empty Then branch followed by ElseIf skips slot 0 the same way Continue
                    ' For does above. Only nonzero ids are looked up in udtPlayer.
                    If udtName.intPPDuo(intLine, intDuoPosition) = 0 Then
                    ElseIf udtPlayer(udtName.intPPDuo(intLine, intDuoPosition)).intTeam <> intTeam Or udtPlayer(udtName.intPPDuo(intLine, intDuoPosition)).intStatus(intDay) <> ePlayerStatus.Dress Then
                        ' Each of the six groups inside this loop follows the same three-branch
                        ' pattern: skip when the slot is 0, then report a roster failure, then
                        ' report a fitness failure.
                        CheckLinesFarm = False
                        strError = strError & (udtPlayer(udtName.intPPDuo(intLine, intDuoPosition)).strName & " is not on Farm roster for this team." & vbNewLine)
                        WipePlayerFromTeamLines(intTeam, udtName.intPPDuo(intLine, intDuoPosition), intDay, False, WipePlayerFromTeamLinesType.Farm)
                    ElseIf udtPlayer(udtName.intPPDuo(intLine, intDuoPosition)).sngCondition + (sngLowestRecoveryRate * (intDay - 1)) < 95 Or udtPlayer(udtName.intPPDuo(intLine, intDuoPosition)).intSuspension >= intDay Then
                        CheckLinesFarm = False
                        strError = strError & (udtPlayer(udtName.intPPDuo(intLine, intDuoPosition)).strName & " is injured or suspended." & vbNewLine)
                        WipePlayerFromTeamLines(intTeam, udtName.intPPDuo(intLine, intDuoPosition), intDay, False, WipePlayerFromTeamLinesType.Farm)
                    End If
                    ' The PK forward group is read from intPKTrio with the duo index, so only its
                    ' slots 1 and 2 are validated for each of the two lines.
                    If udtName.intPKTrio(intLine, intDuoPosition) = 0 Then
                    ElseIf udtPlayer(udtName.intPKTrio(intLine, intDuoPosition)).intTeam <> intTeam Or udtPlayer(udtName.intPKTrio(intLine, intDuoPosition)).intStatus(intDay) <> ePlayerStatus.Dress Then
                        CheckLinesFarm = False
                        strError = strError & (udtPlayer(udtName.intPKTrio(intLine, intDuoPosition)).strName & " is not on Farm roster for this team." & vbNewLine)
                        WipePlayerFromTeamLines(intTeam, udtName.intPKTrio(intLine, intDuoPosition), intDay, False, WipePlayerFromTeamLinesType.Farm)
                    ElseIf udtPlayer(udtName.intPKTrio(intLine, intDuoPosition)).sngCondition + (sngLowestRecoveryRate * (intDay - 1)) < 95 Or udtPlayer(udtName.intPKTrio(intLine, intDuoPosition)).intSuspension >= intDay Then
                        CheckLinesFarm = False
                        strError = strError & (udtPlayer(udtName.intPKTrio(intLine, intDuoPosition)).strName & " is injured or suspended." & vbNewLine)
                        WipePlayerFromTeamLines(intTeam, udtName.intPKTrio(intLine, intDuoPosition), intDay, False, WipePlayerFromTeamLinesType.Farm)
                    End If
                    ' PK defense slots 1 and 2 of the current line go through the same two tests.
                    If udtName.intPKDuo(intLine, intDuoPosition) = 0 Then
                    ElseIf udtPlayer(udtName.intPKDuo(intLine, intDuoPosition)).intTeam <> intTeam Or udtPlayer(udtName.intPKDuo(intLine, intDuoPosition)).intStatus(intDay) <> ePlayerStatus.Dress Then
                        CheckLinesFarm = False
                        strError = strError & (udtPlayer(udtName.intPKDuo(intLine, intDuoPosition)).strName & " is not on Farm roster for this team." & vbNewLine)
                        WipePlayerFromTeamLines(intTeam, udtName.intPKDuo(intLine, intDuoPosition), intDay, False, WipePlayerFromTeamLinesType.Farm)
                    ElseIf udtPlayer(udtName.intPKDuo(intLine, intDuoPosition)).sngCondition + (sngLowestRecoveryRate * (intDay - 1)) < 95 Or udtPlayer(udtName.intPKDuo(intLine, intDuoPosition)).intSuspension >= intDay Then
                        CheckLinesFarm = False
                        strError = strError & (udtPlayer(udtName.intPKDuo(intLine, intDuoPosition)).strName & " is injured or suspended." & vbNewLine)
                        WipePlayerFromTeamLines(intTeam, udtName.intPKDuo(intLine, intDuoPosition), intDay, False, WipePlayerFromTeamLinesType.Farm)
                    End If
                    ' 4 vs 4 forward slots are read at the duo index, so two forwards per line are
                    ' validated.
                    If udtName.int44Trio(intLine, intDuoPosition) = 0 Then
                    ElseIf udtPlayer(udtName.int44Trio(intLine, intDuoPosition)).intTeam <> intTeam Or udtPlayer(udtName.int44Trio(intLine, intDuoPosition)).intStatus(intDay) <> ePlayerStatus.Dress Then
                        CheckLinesFarm = False
                        strError = strError & (udtPlayer(udtName.int44Trio(intLine, intDuoPosition)).strName & " is not on Farm roster for this team." & vbNewLine)
                        WipePlayerFromTeamLines(intTeam, udtName.int44Trio(intLine, intDuoPosition), intDay, False, WipePlayerFromTeamLinesType.Farm)
                    ElseIf udtPlayer(udtName.int44Trio(intLine, intDuoPosition)).sngCondition + (sngLowestRecoveryRate * (intDay - 1)) < 95 Or udtPlayer(udtName.int44Trio(intLine, intDuoPosition)).intSuspension >= intDay Then
                        CheckLinesFarm = False
                        strError = strError & (udtPlayer(udtName.int44Trio(intLine, intDuoPosition)).strName & " is injured or suspended." & vbNewLine)
                        WipePlayerFromTeamLines(intTeam, udtName.int44Trio(intLine, intDuoPosition), intDay, False, WipePlayerFromTeamLinesType.Farm)
                    End If
                    ' 4 vs 4 defense slots 1 and 2 are validated in the same pass as the 4 vs 4
                    ' forwards.
                    If udtName.int44Duo(intLine, intDuoPosition) = 0 Then
                    ElseIf udtPlayer(udtName.int44Duo(intLine, intDuoPosition)).intTeam <> intTeam Or udtPlayer(udtName.int44Duo(intLine, intDuoPosition)).intStatus(intDay) <> ePlayerStatus.Dress Then
                        CheckLinesFarm = False
                        strError = strError & (udtPlayer(udtName.int44Duo(intLine, intDuoPosition)).strName & " is not on Farm roster for this team." & vbNewLine)
                        WipePlayerFromTeamLines(intTeam, udtName.int44Duo(intLine, intDuoPosition), intDay, False, WipePlayerFromTeamLinesType.Farm)
                    ElseIf udtPlayer(udtName.int44Duo(intLine, intDuoPosition)).sngCondition + (sngLowestRecoveryRate * (intDay - 1)) < 95 Or udtPlayer(udtName.int44Duo(intLine, intDuoPosition)).intSuspension >= intDay Then
                        CheckLinesFarm = False
                        strError = strError & (udtPlayer(udtName.int44Duo(intLine, intDuoPosition)).strName & " is injured or suspended." & vbNewLine)
                        WipePlayerFromTeamLines(intTeam, udtName.int44Duo(intLine, intDuoPosition), intDay, False, WipePlayerFromTeamLinesType.Farm)
                    End If
                    ' PK3 defense slots 1 and 2 are validated here, and the single PK3 forward is
                    ' handled after the loop.
                    If udtName.intPK3Duo(intLine, intDuoPosition) = 0 Then
                    ElseIf udtPlayer(udtName.intPK3Duo(intLine, intDuoPosition)).intTeam <> intTeam Or udtPlayer(udtName.intPK3Duo(intLine, intDuoPosition)).intStatus(intDay) <> ePlayerStatus.Dress Then
                        CheckLinesFarm = False
                        strError = strError & (udtPlayer(udtName.intPK3Duo(intLine, intDuoPosition)).strName & " is not on Farm roster for this team." & vbNewLine)
                        WipePlayerFromTeamLines(intTeam, udtName.intPK3Duo(intLine, intDuoPosition), intDay, False, WipePlayerFromTeamLinesType.Farm)
                    ElseIf udtPlayer(udtName.intPK3Duo(intLine, intDuoPosition)).sngCondition + (sngLowestRecoveryRate * (intDay - 1)) < 95 Or udtPlayer(udtName.intPK3Duo(intLine, intDuoPosition)).intSuspension >= intDay Then
                        CheckLinesFarm = False
                        strError = strError & (udtPlayer(udtName.intPK3Duo(intLine, intDuoPosition)).strName & " is injured or suspended." & vbNewLine)
                        WipePlayerFromTeamLines(intTeam, udtName.intPK3Duo(intLine, intDuoPosition), intDay, False, WipePlayerFromTeamLinesType.Farm)
                    End If
                Next
                ' This block sits outside the duo loop because PK3 has one forward slot per line.
                ' It runs once for each of the two special-team lines.
                If udtName.intPK3Trio(intLine, 1) = 0 Then
                ElseIf udtPlayer(udtName.intPK3Trio(intLine, 1)).intTeam <> intTeam Or udtPlayer(udtName.intPK3Trio(intLine, 1)).intStatus(intDay) <> ePlayerStatus.Dress Then
                    CheckLinesFarm = False
                    strError = strError & (udtPlayer(udtName.intPK3Trio(intLine, 1)).strName & " is not on Farm roster for this team." & vbNewLine)
                    WipePlayerFromTeamLines(intTeam, udtName.intPK3Trio(intLine, 1), intDay, False, WipePlayerFromTeamLinesType.Farm)
                ElseIf udtPlayer(udtName.intPK3Trio(intLine, 1)).sngCondition + (sngLowestRecoveryRate * (intDay - 1)) < 95 Or udtPlayer(udtName.intPK3Trio(intLine, 1)).intSuspension >= intDay Then
                    CheckLinesFarm = False
                    strError = strError & (udtPlayer(udtName.intPK3Trio(intLine, 1)).strName & " is injured or suspended." & vbNewLine)
                    WipePlayerFromTeamLines(intTeam, udtName.intPK3Trio(intLine, 1), intDay, False, WipePlayerFromTeamLinesType.Farm)
                End If

                ' Each slot is compared only with the slots after it, so every pair is tested
                ' once. The nonzero guard keeps empty slots from being reported as duplicates.
                If udtName.intPPTrio(intLine, 1) <> 0 Then
                    ' A PP line has five skaters, so this block and the next three test ten pairs
                    ' in total, the same pattern used for the normal lines.
                    If udtName.intPPTrio(intLine, 1) = udtName.intPPTrio(intLine, 2) Or udtName.intPPTrio(intLine, 1) = udtName.intPPTrio(intLine, 3) Or udtName.intPPTrio(intLine, 1) = udtName.intPPDuo(intLine, 1) Or udtName.intPPTrio(intLine, 1) = udtName.intPPDuo(intLine, 2) Then
                        CheckLinesFarm = False
                        strError = strError & (udtPlayer(udtName.intPPTrio(intLine, 1)).strName & " is used twice in PP line#" & intLine & vbNewLine)
                    End If
                End If
                If udtName.intPPTrio(intLine, 2) <> 0 Then
                    If udtName.intPPTrio(intLine, 2) = udtName.intPPTrio(intLine, 3) Or udtName.intPPTrio(intLine, 2) = udtName.intPPDuo(intLine, 1) Or udtName.intPPTrio(intLine, 2) = udtName.intPPDuo(intLine, 2) Then
                        CheckLinesFarm = False
                        strError = strError & (udtPlayer(udtName.intPPTrio(intLine, 2)).strName & " is used twice in PP line#" & intLine & vbNewLine)
                    End If
                End If
                If udtName.intPPTrio(intLine, 3) <> 0 Then
                    If udtName.intPPTrio(intLine, 3) = udtName.intPPDuo(intLine, 1) Or udtName.intPPTrio(intLine, 3) = udtName.intPPDuo(intLine, 2) Then
                        CheckLinesFarm = False
                        strError = strError & (udtPlayer(udtName.intPPTrio(intLine, 3)).strName & " is used twice in PP line#" & intLine & vbNewLine)
                    End If
                End If
                ' The last PP pair is the two defense slots of the same line.
                If udtName.intPPDuo(intLine, 1) <> 0 Then
                    If udtName.intPPDuo(intLine, 1) = udtName.intPPDuo(intLine, 2) Then
                        CheckLinesFarm = False
                        strError = strError & (udtPlayer(udtName.intPPDuo(intLine, 1)).strName & " is used twice PP in line#" & intLine & vbNewLine)
                    End If
                End If

                ' PK and 4 vs 4 lines are compared as two forward slots and two defense slots, six
                ' pairs per line.
                If udtName.intPKTrio(intLine, 1) <> 0 Then
                    ' The first PK forward is compared with the second forward and with both
                    ' defensemen.
                    If udtName.intPKTrio(intLine, 1) = udtName.intPKTrio(intLine, 2) Or udtName.intPKTrio(intLine, 1) = udtName.intPKDuo(intLine, 1) Or udtName.intPKTrio(intLine, 1) = udtName.intPKDuo(intLine, 2) Then
                        CheckLinesFarm = False
                        strError = strError & (udtPlayer(udtName.intPKTrio(intLine, 1)).strName & " is used twice in PK line#" & intLine & vbNewLine)
                    End If
                End If
                ' The second PK forward only needs to be compared with the two defensemen.
                If udtName.intPKTrio(intLine, 2) <> 0 Then
                    If udtName.intPKTrio(intLine, 2) = udtName.intPKDuo(intLine, 1) Or udtName.intPKTrio(intLine, 2) = udtName.intPKDuo(intLine, 2) Then
                        CheckLinesFarm = False
                        strError = strError & (udtPlayer(udtName.intPKTrio(intLine, 2)).strName & " is used twice in PK line#" & intLine & vbNewLine)
                    End If
                End If
                ' The two PK defense slots are compared with each other. That makes six pairs for
                ' a four-skater PK line.
                If udtName.intPKDuo(intLine, 1) <> 0 Then
                    If udtName.intPKDuo(intLine, 1) = udtName.intPKDuo(intLine, 2) Then
                        CheckLinesFarm = False
                        strError = strError & (udtPlayer(udtName.intPKDuo(intLine, 1)).strName & " is used twice PK in line#" & intLine & vbNewLine)
                    End If
                End If

                ' The 4 vs 4 line uses the same six-pair pattern as the PK line: forward 1 against
                ' the other three slots, forward 2 against both defensemen, then the two
                ' defensemen.
                If udtName.int44Trio(intLine, 1) <> 0 Then
                    If udtName.int44Trio(intLine, 1) = udtName.int44Trio(intLine, 2) Or udtName.int44Trio(intLine, 1) = udtName.int44Duo(intLine, 1) Or udtName.int44Trio(intLine, 1) = udtName.int44Duo(intLine, 2) Then
                        CheckLinesFarm = False
                        strError = strError & (udtPlayer(udtName.int44Trio(intLine, 1)).strName & " is used twice in 4 vs 4 line#" & intLine & vbNewLine)
                    End If
                End If
                If udtName.int44Trio(intLine, 2) <> 0 Then
                    If udtName.int44Trio(intLine, 2) = udtName.int44Duo(intLine, 1) Or udtName.int44Trio(intLine, 2) = udtName.int44Duo(intLine, 2) Then
                        CheckLinesFarm = False
                        strError = strError & (udtPlayer(udtName.int44Trio(intLine, 2)).strName & " is used twice in 4 vs 4 line#" & intLine & vbNewLine)
                    End If
                End If
                If udtName.int44Duo(intLine, 1) <> 0 Then
                    If udtName.int44Duo(intLine, 1) = udtName.int44Duo(intLine, 2) Then
                        CheckLinesFarm = False
                        strError = strError & (udtPlayer(udtName.int44Duo(intLine, 1)).strName & " is used twice 4 vs 4 in line#" & intLine & vbNewLine)
                    End If
                End If


                ' PK3 lines have one forward slot and two defense slots, so three pairs are
                ' compared per line.
                If udtName.intPK3Trio(intLine, 1) <> 0 Then
                    ' The single PK3 forward is compared with both PK3 defense slots.
                    If udtName.intPK3Trio(intLine, 1) = udtName.intPK3Duo(intLine, 1) Or udtName.intPK3Trio(intLine, 1) = udtName.intPK3Duo(intLine, 2) Then
                        CheckLinesFarm = False
                        strError = strError & (udtPlayer(udtName.intPK3Trio(intLine, 1)).strName & " is used twice in PK3 line#" & intLine & vbNewLine)
                    End If
                End If

                ' The two PK3 defense slots are compared last. Ids 8 and 8 here report player 8
                ' once for this line.
                If udtName.intPK3Duo(intLine, 1) <> 0 Then
                    If udtName.intPK3Duo(intLine, 1) = udtName.intPK3Duo(intLine, 2) Then
                        CheckLinesFarm = False
                        strError = strError & (udtPlayer(udtName.intPK3Duo(intLine, 1)).strName & " is used twice PK3 in line#" & intLine & vbNewLine)
                    End If
                End If

            Next

            If udtLeague.booBlockPlayerFromPlayingLines1inPPPK = True Then 'if this is True we must check if there is dupicate in Lines 1 and 2 in PP and PK, if this is TRUE then the 2 forwards and 1 defenseman in extra line 1 should perhaps simular to lines 1 and 2 but if simulation they are in extra line 1 and 2,
                'they will have the same players on the ice
                'Check to see if the Lines 1 to 2 is OK     PP Check dup
                If udtName.intPPTrio(1, 1) <> 0 Then
                    If udtName.intPPTrio(1, 1) = udtName.intPPTrio(2, 1) Or udtName.intPPTrio(1, 1) = udtName.intPPTrio(2, 2) Or udtName.intPPTrio(1, 1) = udtName.intPPTrio(2, 3) Or udtName.intPPTrio(1, 1) = udtName.intPPDuo(2, 1) Or udtName.intPPTrio(1, 1) = udtName.intPPDuo(2, 2) Then
                        CheckLinesFarm = False
                        strError = strError & (udtPlayer(udtName.intPPTrio(1, 1)).strName & " is used twice in PP lines 1 and 2." & vbNewLine)
                    End If
                End If
                If udtName.intPPTrio(1, 2) <> 0 Then
                    If udtName.intPPTrio(1, 2) = udtName.intPPTrio(2, 1) Or udtName.intPPTrio(1, 2) = udtName.intPPTrio(2, 2) Or udtName.intPPTrio(1, 2) = udtName.intPPTrio(2, 3) Or udtName.intPPTrio(1, 2) = udtName.intPPDuo(2, 1) Or udtName.intPPTrio(1, 2) = udtName.intPPDuo(2, 2) Then
                        CheckLinesFarm = False
                        strError = strError & (udtPlayer(udtName.intPPTrio(1, 2)).strName & " is used twice in PP lines 1 and 2." & vbNewLine)
                    End If
                End If
                If udtName.intPPTrio(1, 3) <> 0 Then
                    If udtName.intPPTrio(1, 3) = udtName.intPPTrio(2, 1) Or udtName.intPPTrio(1, 3) = udtName.intPPTrio(2, 2) Or udtName.intPPTrio(1, 3) = udtName.intPPTrio(2, 3) Or udtName.intPPTrio(1, 3) = udtName.intPPDuo(2, 1) Or udtName.intPPTrio(1, 3) = udtName.intPPDuo(2, 2) Then
                        CheckLinesFarm = False
                        strError = strError & (udtPlayer(udtName.intPPTrio(1, 3)).strName & " is used twice in PP lines 1 and 2." & vbNewLine)
                    End If
                End If
                If udtName.intPPDuo(1, 1) <> 0 Then
                    If udtName.intPPDuo(1, 1) = udtName.intPPTrio(2, 1) Or udtName.intPPDuo(1, 1) = udtName.intPPTrio(2, 2) Or udtName.intPPDuo(1, 1) = udtName.intPPTrio(2, 3) Or udtName.intPPDuo(1, 1) = udtName.intPPDuo(2, 1) Or udtName.intPPDuo(1, 1) = udtName.intPPDuo(2, 2) Then
                        CheckLinesFarm = False
                        strError = strError & (udtPlayer(udtName.intPPDuo(1, 1)).strName & " is used twice in PP lines 1 and 2." & vbNewLine)
                    End If
                End If
                If udtName.intPPDuo(1, 2) <> 0 Then
                    If udtName.intPPDuo(1, 2) = udtName.intPPTrio(2, 1) Or udtName.intPPDuo(1, 2) = udtName.intPPTrio(2, 2) Or udtName.intPPDuo(1, 2) = udtName.intPPTrio(2, 3) Or udtName.intPPDuo(1, 2) = udtName.intPPDuo(2, 1) Or udtName.intPPDuo(1, 2) = udtName.intPPDuo(2, 2) Then
                        CheckLinesFarm = False
                        strError = strError & (udtPlayer(udtName.intPPDuo(1, 2)).strName & " is used twice in PP lines 1 and 2." & vbNewLine)
                    End If
                End If
                'PK check dup
                If udtName.intPKTrio(1, 1) <> 0 Then
                    If udtName.intPKTrio(1, 1) = udtName.intPKTrio(2, 1) Or udtName.intPKTrio(1, 1) = udtName.intPKTrio(2, 2) Or udtName.intPKTrio(1, 1) = udtName.intPKDuo(2, 1) Or udtName.intPKTrio(1, 1) = udtName.intPKDuo(2, 2) Then
                        CheckLinesFarm = False
                        strError = strError & (udtPlayer(udtName.intPKTrio(1, 1)).strName & " is used twice in PK lines 1 and 2." & vbNewLine)
                    End If
                End If
                If udtName.intPKTrio(1, 2) <> 0 Then
                    If udtName.intPKTrio(1, 2) = udtName.intPKTrio(2, 1) Or udtName.intPKTrio(1, 2) = udtName.intPKTrio(2, 2) Or udtName.intPKTrio(1, 2) = udtName.intPKDuo(2, 1) Or udtName.intPKTrio(1, 2) = udtName.intPKDuo(2, 2) Then
                        CheckLinesFarm = False
                        strError = strError & (udtPlayer(udtName.intPKTrio(1, 2)).strName & " is used twice in PK lines 1 and 2." & vbNewLine)
                    End If
                End If
                If udtName.intPKDuo(1, 1) <> 0 Then
                    If udtName.intPKDuo(1, 1) = udtName.intPKTrio(2, 1) Or udtName.intPKDuo(1, 1) = udtName.intPKTrio(2, 2) Or udtName.intPKDuo(1, 1) = udtName.intPKDuo(2, 1) Or udtName.intPKDuo(1, 1) = udtName.intPKDuo(2, 2) Then
                        CheckLinesFarm = False
                        strError = strError & (udtPlayer(udtName.intPKDuo(1, 1)).strName & " is used twice in PK lines 1 and 2." & vbNewLine)
                    End If
                End If
                If udtName.intPKDuo(1, 2) <> 0 Then
                    If udtName.intPKDuo(1, 2) = udtName.intPKTrio(2, 1) Or udtName.intPKDuo(1, 2) = udtName.intPKTrio(2, 2) Or udtName.intPKDuo(1, 2) = udtName.intPKDuo(2, 1) Or udtName.intPKDuo(1, 2) = udtName.intPKDuo(2, 2) Then
                        CheckLinesFarm = False
                        strError = strError & (udtPlayer(udtName.intPKDuo(1, 2)).strName & " is used twice in PK lines 1 and 2." & vbNewLine)
                    End If
                End If
                ' 4Vs4 Dup 
                If udtName.int44Trio(1, 1) <> 0 Then
                    If udtName.int44Trio(1, 1) = udtName.int44Trio(2, 1) Or udtName.int44Trio(1, 1) = udtName.int44Trio(2, 2) Or udtName.int44Trio(1, 1) = udtName.int44Duo(2, 1) Or udtName.int44Trio(1, 1) = udtName.int44Duo(2, 2) Then
                        CheckLinesFarm = False
                        strError = strError & (udtPlayer(udtName.int44Trio(1, 1)).strName & " is used twice in 4vs4 lines 1 and 2." & vbNewLine)
                    End If
                End If
                If udtName.int44Trio(1, 2) <> 0 Then
                    If udtName.int44Trio(1, 2) = udtName.int44Trio(2, 1) Or udtName.int44Trio(1, 2) = udtName.int44Trio(2, 2) Or udtName.int44Trio(1, 2) = udtName.int44Duo(2, 1) Or udtName.int44Trio(1, 2) = udtName.int44Duo(2, 2) Then
                        CheckLinesFarm = False
                        strError = strError & (udtPlayer(udtName.int44Trio(1, 2)).strName & " is used twice in 4vs4 lines 1 and 2." & vbNewLine)
                    End If
                End If
                If udtName.int44Duo(1, 1) <> 0 Then
                    If udtName.int44Duo(1, 1) = udtName.int44Trio(2, 1) Or udtName.int44Duo(1, 1) = udtName.int44Trio(2, 2) Or udtName.int44Duo(1, 1) = udtName.int44Duo(2, 1) Or udtName.int44Duo(1, 1) = udtName.int44Duo(2, 2) Then
                        CheckLinesFarm = False
                        strError = strError & (udtPlayer(udtName.int44Duo(1, 1)).strName & " is used twice in 4vs4 lines 1 and 2." & vbNewLine)
                    End If
                End If
                If udtName.int44Duo(1, 2) <> 0 Then
                    If udtName.int44Duo(1, 2) = udtName.int44Trio(2, 1) Or udtName.int44Duo(1, 2) = udtName.int44Trio(2, 2) Or udtName.int44Duo(1, 2) = udtName.int44Duo(2, 1) Or udtName.int44Duo(1, 2) = udtName.int44Duo(2, 2) Then
                        CheckLinesFarm = False
                        strError = strError & (udtPlayer(udtName.int44Duo(1, 2)).strName & " is used twice in 4vs4 lines 1 and 2." & vbNewLine)
                    End If
                End If
                'PK3 Dup
                If udtName.intPK3Trio(1, 1) <> 0 Then
                    If udtName.intPK3Trio(1, 1) = udtName.intPK3Trio(2, 1) Or udtName.intPK3Trio(1, 1) = udtName.intPK3Duo(2, 1) Or udtName.intPK3Trio(1, 1) = udtName.intPK3Duo(2, 2) Then
                        CheckLinesFarm = False
                        strError = strError & (udtPlayer(udtName.intPK3Trio(1, 1)).strName & " is used twice in PK3 lines 1 and 2." & vbNewLine)
                    End If
                End If
                If udtName.intPK3Duo(1, 1) <> 0 Then
                    If udtName.intPK3Duo(1, 1) = udtName.intPK3Trio(2, 1) Or udtName.intPK3Duo(1, 1) = udtName.intPK3Duo(2, 1) Or udtName.intPK3Duo(1, 1) = udtName.intPK3Duo(2, 2) Then
                        CheckLinesFarm = False
                        strError = strError & (udtPlayer(udtName.intPK3Duo(1, 1)).strName & " is used twice in PK3 lines 1 and 2." & vbNewLine)
                    End If
                End If
                If udtName.intPK3Duo(1, 2) <> 0 Then
                    If udtName.intPK3Duo(1, 2) = udtName.intPK3Trio(2, 1) Or udtName.intPK3Duo(1, 2) = udtName.intPK3Duo(2, 1) Or udtName.intPK3Duo(1, 2) = udtName.intPK3Duo(2, 2) Then
                        CheckLinesFarm = False
                        strError = strError & (udtPlayer(udtName.intPK3Duo(1, 2)).strName & " is used twice in PK3 lines 1 and 2." & vbNewLine)
                    End If
                End If
            End If

            ' Last-minute offensive and defensive slots get the same roster, condition and
            ' suspension checks as the regular lines.
            For intPlayerPosition = 1 To 3
                ' Empty last-minute slots are skipped through the empty Then branch. This test
                ' lists intStatus before intTeam. VB's Or evaluates both sides, so the outcome is
                ' the same as in the line checks above.
                If udtName.intLastMinOffTrio(intPlayerPosition) = 0 Then
                ElseIf udtPlayer(udtName.intLastMinOffTrio(intPlayerPosition)).intStatus(intDay) <> ePlayerStatus.Dress Or udtPlayer(udtName.intLastMinOffTrio(intPlayerPosition)).intTeam <> intTeam Then
                    CheckLinesFarm = False
                    strError = strError & (udtPlayer(udtName.intLastMinOffTrio(intPlayerPosition)).strName & " is not on Farm roster for this team." & vbNewLine)
                    WipePlayerFromTeamLines(intTeam, udtName.intLastMinOffTrio(intPlayerPosition), intDay, False, WipePlayerFromTeamLinesType.Farm)
                ElseIf udtPlayer(udtName.intLastMinOffTrio(intPlayerPosition)).sngCondition + (sngLowestRecoveryRate * (intDay - 1)) < 95 Or udtPlayer(udtName.intLastMinOffTrio(intPlayerPosition)).intSuspension >= intDay Then
                    CheckLinesFarm = False
                    strError = strError & (udtPlayer(udtName.intLastMinOffTrio(intPlayerPosition)).strName & " is injured or suspended." & vbNewLine)
                    WipePlayerFromTeamLines(intTeam, udtName.intLastMinOffTrio(intPlayerPosition), intDay, False, WipePlayerFromTeamLinesType.Farm)
                End If

                ' The defensive last-minute trio is validated in the same pass of the loop as the
                ' offensive trio, position by position.
                If udtName.intLastMinDefTrio(intPlayerPosition) = 0 Then
                ElseIf udtPlayer(udtName.intLastMinDefTrio(intPlayerPosition)).intStatus(intDay) <> ePlayerStatus.Dress Or udtPlayer(udtName.intLastMinDefTrio(intPlayerPosition)).intTeam <> intTeam Then
                    CheckLinesFarm = False
                    strError = strError & (udtPlayer(udtName.intLastMinDefTrio(intPlayerPosition)).strName & " is not on Farm roster for this team." & vbNewLine)
                    WipePlayerFromTeamLines(intTeam, udtName.intLastMinDefTrio(intPlayerPosition), intDay, False, WipePlayerFromTeamLinesType.Farm)
                ElseIf udtPlayer(udtName.intLastMinDefTrio(intPlayerPosition)).sngCondition + (sngLowestRecoveryRate * (intDay - 1)) < 95 Or udtPlayer(udtName.intLastMinDefTrio(intPlayerPosition)).intSuspension >= intDay Then
                    CheckLinesFarm = False
                    strError = strError & (udtPlayer(udtName.intLastMinDefTrio(intPlayerPosition)).strName & " is injured or suspended." & vbNewLine)
                    WipePlayerFromTeamLines(intTeam, udtName.intLastMinDefTrio(intPlayerPosition), intDay, False, WipePlayerFromTeamLinesType.Farm)
                End If
            Next

            ' Two-slot last-minute groups: the offensive and defensive duos are validated in one
            ' loop over positions 1 and 2.
            For intPlayerPosition = 1 To 2
                If udtName.intLastMinOffDuo(intPlayerPosition) = 0 Then
                ElseIf udtPlayer(udtName.intLastMinOffDuo(intPlayerPosition)).intStatus(intDay) <> ePlayerStatus.Dress Or udtPlayer(udtName.intLastMinOffDuo(intPlayerPosition)).intTeam <> intTeam Then
                    CheckLinesFarm = False
                    strError = strError & (udtPlayer(udtName.intLastMinOffDuo(intPlayerPosition)).strName & " is not on Farm roster for this team." & vbNewLine)
                    WipePlayerFromTeamLines(intTeam, udtName.intLastMinOffDuo(intPlayerPosition), intDay, False, WipePlayerFromTeamLinesType.Farm)
                ElseIf udtPlayer(udtName.intLastMinOffDuo(intPlayerPosition)).sngCondition + (sngLowestRecoveryRate * (intDay - 1)) < 95 Or udtPlayer(udtName.intLastMinOffDuo(intPlayerPosition)).intSuspension >= intDay Then
                    CheckLinesFarm = False
                    strError = strError & (udtPlayer(udtName.intLastMinOffDuo(intPlayerPosition)).strName & " is injured or suspended." & vbNewLine)
                    WipePlayerFromTeamLines(intTeam, udtName.intLastMinOffDuo(intPlayerPosition), intDay, False, WipePlayerFromTeamLinesType.Farm)
                End If
                If udtName.intLastMinDefDuo(intPlayerPosition) = 0 Then
                ElseIf udtPlayer(udtName.intLastMinDefDuo(intPlayerPosition)).intStatus(intDay) <> ePlayerStatus.Dress Or udtPlayer(udtName.intLastMinDefDuo(intPlayerPosition)).intTeam <> intTeam Then
                    CheckLinesFarm = False
                    strError = strError & (udtPlayer(udtName.intLastMinDefDuo(intPlayerPosition)).strName & " is not on Farm roster for this team." & vbNewLine)
                    WipePlayerFromTeamLines(intTeam, udtName.intLastMinDefDuo(intPlayerPosition), intDay, False, WipePlayerFromTeamLinesType.Farm)
                ElseIf udtPlayer(udtName.intLastMinDefDuo(intPlayerPosition)).sngCondition + (sngLowestRecoveryRate * (intDay - 1)) < 95 Or udtPlayer(udtName.intLastMinDefDuo(intPlayerPosition)).intSuspension >= intDay Then
                    CheckLinesFarm = False
                    strError = strError & (udtPlayer(udtName.intLastMinDefDuo(intPlayerPosition)).strName & " is injured or suspended." & vbNewLine)
                    WipePlayerFromTeamLines(intTeam, udtName.intLastMinDefDuo(intPlayerPosition), intDay, False, WipePlayerFromTeamLinesType.Farm)
                End If
            Next
            ' Here, as with the cross-line checks, equality is tested before the nonzero guard.
            If udtName.intLastMinOffTrio(1) = udtName.intLastMinOffTrio(2) Or udtName.intLastMinOffTrio(1) = udtName.intLastMinOffTrio(3) Or udtName.intLastMinOffTrio(1) = udtName.intLastMinOffDuo(1) Or udtName.intLastMinOffTrio(1) = udtName.intLastMinOffDuo(2) Then
                ' The offensive last-minute group has five slots, so this block and the next three
                ' test ten pairs. Trio ids 5, 9, 5 report player 5 here.
                If udtName.intLastMinOffTrio(1) <> 0 Then
                    CheckLinesFarm = False
                    strError = strError & (udtPlayer(udtName.intLastMinOffTrio(1)).strName & " is used twice in LastMinOff line" & vbNewLine)
                End If
            End If
            If udtName.intLastMinOffTrio(2) = udtName.intLastMinOffTrio(3) Or udtName.intLastMinOffTrio(2) = udtName.intLastMinOffDuo(1) Or udtName.intLastMinOffTrio(2) = udtName.intLastMinOffDuo(2) Then
                If udtName.intLastMinOffTrio(2) <> 0 Then
                    CheckLinesFarm = False
                    strError = strError & (udtPlayer(udtName.intLastMinOffTrio(2)).strName & " is used twice in LastMinOff line" & vbNewLine)
                End If
            End If
            If udtName.intLastMinOffTrio(3) = udtName.intLastMinOffDuo(1) Or udtName.intLastMinOffTrio(3) = udtName.intLastMinOffDuo(2) Then
                If udtName.intLastMinOffTrio(3) <> 0 Then
                    CheckLinesFarm = False
                    strError = strError & (udtPlayer(udtName.intLastMinOffTrio(3)).strName & " is used twice in LastMinOff line" & vbNewLine)
                End If
            End If
            If udtName.intLastMinOffDuo(1) = udtName.intLastMinOffDuo(2) Then
                If udtName.intLastMinOffDuo(1) <> 0 Then
                    CheckLinesFarm = False
                    strError = strError & (udtPlayer(udtName.intLastMinOffDuo(1)).strName & " is used twice in LastMinOff line" & vbNewLine)
                End If
            End If

            ' The defensive last-minute group is checked the same way but reported separately. No
            ' comparison is made between the offensive and defensive groups, so one player may
            ' appear in both.
            If udtName.intLastMinDefTrio(1) = udtName.intLastMinDefTrio(2) Or udtName.intLastMinDefTrio(1) = udtName.intLastMinDefTrio(3) Or udtName.intLastMinDefTrio(1) = udtName.intLastMinDefDuo(1) Or udtName.intLastMinDefTrio(1) = udtName.intLastMinDefDuo(2) Then
                If udtName.intLastMinDefTrio(1) <> 0 Then
                    CheckLinesFarm = False
                    strError = strError & (udtPlayer(udtName.intLastMinDefTrio(1)).strName & " is used twice in LastMinDef line" & vbNewLine)
                End If
            End If
            If udtName.intLastMinDefTrio(2) = udtName.intLastMinDefTrio(3) Or udtName.intLastMinDefTrio(2) = udtName.intLastMinDefDuo(1) Or udtName.intLastMinDefTrio(2) = udtName.intLastMinDefDuo(2) Then
                If udtName.intLastMinDefTrio(2) <> 0 Then
                    CheckLinesFarm = False
                    strError = strError & (udtPlayer(udtName.intLastMinDefTrio(2)).strName & " is used twice in LastMinDef line" & vbNewLine)
                End If
            End If
            If udtName.intLastMinDefTrio(3) = udtName.intLastMinDefDuo(1) Or udtName.intLastMinDefTrio(3) = udtName.intLastMinDefDuo(2) Then
                If udtName.intLastMinDefTrio(3) <> 0 Then
                    CheckLinesFarm = False
                    strError = strError & (udtPlayer(udtName.intLastMinDefTrio(3)).strName & " is used twice in LastMinDef line" & vbNewLine)
                End If
            End If
            If udtName.intLastMinDefDuo(1) = udtName.intLastMinDefDuo(2) Then
                If udtName.intLastMinDefDuo(1) <> 0 Then
                    CheckLinesFarm = False
                    strError = strError & (udtPlayer(udtName.intLastMinDefDuo(1)).strName & " is used twice in LastMinDef line" & vbNewLine)
                End If
            End If
            ' Extra forward and extra defense use indexes 0 to 5, six slots each. Penalty shot
            ' slots 1 to 5 share this loop.
            For intPlayerPosition = 0 To 5
                ' An empty extra forward slot is skipped, and the same two tests as the lines
                ' apply to a filled one.
                If udtName.intExtraForward(intPlayerPosition) = 0 Then
                ElseIf udtPlayer(udtName.intExtraForward(intPlayerPosition)).intTeam <> intTeam Or udtPlayer(udtName.intExtraForward(intPlayerPosition)).intStatus(intDay) <> ePlayerStatus.Dress Then
                    CheckLinesFarm = False
                    strError = strError & (udtPlayer(udtName.intExtraForward(intPlayerPosition)).strName & " is not on Farm roster for this team." & vbNewLine)
                    WipePlayerFromTeamLines(intTeam, udtName.intExtraForward(intPlayerPosition), intDay, False, WipePlayerFromTeamLinesType.Farm)
                ElseIf udtPlayer(udtName.intExtraForward(intPlayerPosition)).sngCondition + (sngLowestRecoveryRate * (intDay - 1)) < 95 Or udtPlayer(udtName.intExtraForward(intPlayerPosition)).intSuspension >= intDay Then
                    CheckLinesFarm = False
                    strError = strError & (udtPlayer(udtName.intExtraForward(intPlayerPosition)).strName & " is injured or suspended." & vbNewLine)
                    WipePlayerFromTeamLines(intTeam, udtName.intExtraForward(intPlayerPosition), intDay, False, WipePlayerFromTeamLinesType.Farm)
                End If
                ' Extra defense slots are validated in the same pass, whether or not the extra
                ' forward slot at this index was empty.
                If udtName.intExtraDefense(intPlayerPosition) = 0 Then
                ElseIf udtPlayer(udtName.intExtraDefense(intPlayerPosition)).intTeam <> intTeam Or udtPlayer(udtName.intExtraDefense(intPlayerPosition)).intStatus(intDay) <> ePlayerStatus.Dress Then
                    CheckLinesFarm = False
                    strError = strError & (udtPlayer(udtName.intExtraDefense(intPlayerPosition)).strName & " is not on Farm roster for this team." & vbNewLine)
                    WipePlayerFromTeamLines(intTeam, udtName.intExtraDefense(intPlayerPosition), intDay, False, WipePlayerFromTeamLinesType.Farm)
                ElseIf udtPlayer(udtName.intExtraDefense(intPlayerPosition)).sngCondition + (sngLowestRecoveryRate * (intDay - 1)) < 95 Or udtPlayer(udtName.intExtraDefense(intPlayerPosition)).intSuspension >= intDay Then
                    CheckLinesFarm = False
                    strError = strError & (udtPlayer(udtName.intExtraDefense(intPlayerPosition)).strName & " is injured or suspended." & vbNewLine)
                    WipePlayerFromTeamLines(intTeam, udtName.intExtraDefense(intPlayerPosition), intDay, False, WipePlayerFromTeamLinesType.Farm)
                End If
                ' Index 0 is validated for extra forward and extra defense only. Penalty shot
                ' positions start at 1.
                If intPlayerPosition = 0 Then Continue For
                ' An empty penalty shot slot ends the pass with Continue For. The penalty shot
                ' test is the last work in each pass, so nothing else is skipped.
                If udtName.intPenaltyShot(intPlayerPosition) = 0 Then Continue For
                ' Penalty shooters must pass the same roster test and then the same fitness test
                ' as every other skater slot.
                If udtPlayer(udtName.intPenaltyShot(intPlayerPosition)).intTeam <> intTeam Or udtPlayer(udtName.intPenaltyShot(intPlayerPosition)).intStatus(intDay) <> ePlayerStatus.Dress Then
                    CheckLinesFarm = False
                    strError = strError & (udtPlayer(udtName.intPenaltyShot(intPlayerPosition)).strName & " is not on Farm roster for this team." & vbNewLine)
                    WipePlayerFromTeamLines(intTeam, udtName.intPenaltyShot(intPlayerPosition), intDay, False, WipePlayerFromTeamLinesType.Farm)
                ElseIf udtPlayer(udtName.intPenaltyShot(intPlayerPosition)).sngCondition + (sngLowestRecoveryRate * (intDay - 1)) < 95 Or udtPlayer(udtName.intPenaltyShot(intPlayerPosition)).intSuspension >= intDay Then
                    CheckLinesFarm = False
                    strError = strError & (udtPlayer(udtName.intPenaltyShot(intPlayerPosition)).strName & " is injured or suspended." & vbNewLine)
                    WipePlayerFromTeamLines(intTeam, udtName.intPenaltyShot(intPlayerPosition), intDay, False, WipePlayerFromTeamLinesType.Farm)
                End If
            Next
            ' Extra forwards 1 to 3 form one group and 4 to 5 another, and duplicates are only
            ' checked inside each group. Extra forward 0 is not compared with any other slot.
            If udtName.intExtraForward(1) <> 0 Then
                ' Extra forwards 1, 2 and 3 form a group with three pairs, tested by this block
                ' and the next. If slots 2 and 3 both hold 18, only the next block reports it.
                If udtName.intExtraForward(1) = udtName.intExtraForward(2) Or udtName.intExtraForward(1) = udtName.intExtraForward(3) Then
                    CheckLinesFarm = False
                    strError = strError & (udtPlayer(udtName.intExtraForward(1)).strName & " is used twice in Extra Forward Normal" & vbNewLine)
                End If
            End If
            If udtName.intExtraForward(2) <> 0 Then
                If udtName.intExtraForward(2) = udtName.intExtraForward(3) Then
                    CheckLinesFarm = False
                    strError = strError & (udtPlayer(udtName.intExtraForward(2)).strName & " is used twice in Extra Forward Normal" & vbNewLine)
                End If
            End If
            ' Extra forwards 4 and 5 form a second group with a single pair.
            If udtName.intExtraForward(4) <> 0 Then
                If udtName.intExtraForward(4) = udtName.intExtraForward(5) Then
                    CheckLinesFarm = False
                    strError = strError & (udtPlayer(udtName.intExtraForward(4)).strName & " is used twice in Extra Forward PP" & vbNewLine)
                End If
            End If
            ' Extra defense 1 to 3 form one group, and slot 0 is paired with slot 5. Extra defense
            ' 4 is not compared with any other slot.
            If udtName.intExtraDefense(1) <> 0 Then
                ' Extra defense 1 is compared with 2 and 3, and the next block compares 2 with 3.
                If udtName.intExtraDefense(1) = udtName.intExtraDefense(2) Or udtName.intExtraDefense(1) = udtName.intExtraDefense(3) Then
                    CheckLinesFarm = False
                    strError = strError & (udtPlayer(udtName.intExtraDefense(1)).strName & " is used twice in Extra Defense Normal" & vbNewLine)
                End If
            End If
            If udtName.intExtraDefense(2) <> 0 Then
                If udtName.intExtraDefense(2) = udtName.intExtraDefense(3) Then
                    CheckLinesFarm = False
                    strError = strError & (udtPlayer(udtName.intExtraDefense(2)).strName & " is used twice in Extra Defense Normal" & vbNewLine)
                End If
            End If
            ' Extra defense slot 0 is compared only with slot 5. A nonzero id stored in both slots
            ' gives one message that names the PK group.
            If udtName.intExtraDefense(0) <> 0 Then
                If udtName.intExtraDefense(0) = udtName.intExtraDefense(5) Then
                    CheckLinesFarm = False
                    strError = strError & (udtPlayer(udtName.intExtraDefense(0)).strName & " is used twice in Extra Defense PK" & vbNewLine)
                End If
            End If
            ' All five penalty shooters must be different. Each slot is compared with every later
            ' slot, which gives ten pairs in total.
            If udtName.intPenaltyShot(1) <> 0 Then
                ' Penalty shooter 1 is compared with shooters 2 to 5. Shooters 1, 3 and 5 all
                ' holding id 4 give one message here and another from the shooter 3 block.
                If udtName.intPenaltyShot(1) = udtName.intPenaltyShot(2) Or udtName.intPenaltyShot(1) = udtName.intPenaltyShot(3) Or udtName.intPenaltyShot(1) = udtName.intPenaltyShot(4) Or udtName.intPenaltyShot(1) = udtName.intPenaltyShot(5) Then
                    CheckLinesFarm = False
                    strError = strError & (udtPlayer(udtName.intPenaltyShot(1)).strName & " is used twice in Extra Penalty Shot" & vbNewLine)
                End If
            End If
            If udtName.intPenaltyShot(2) <> 0 Then
                If udtName.intPenaltyShot(2) = udtName.intPenaltyShot(3) Or udtName.intPenaltyShot(2) = udtName.intPenaltyShot(4) Or udtName.intPenaltyShot(2) = udtName.intPenaltyShot(5) Then
                    CheckLinesFarm = False
                    strError = strError & (udtPlayer(udtName.intPenaltyShot(2)).strName & " is used twice in Extra Penalty Shot" & vbNewLine)
                End If
            End If
            If udtName.intPenaltyShot(3) <> 0 Then
                If udtName.intPenaltyShot(3) = udtName.intPenaltyShot(4) Or udtName.intPenaltyShot(3) = udtName.intPenaltyShot(5) Then
                    CheckLinesFarm = False
                    strError = strError & (udtPlayer(udtName.intPenaltyShot(3)).strName & " is used twice in Extra Penalty Shot" & vbNewLine)
                End If
            End If
            If udtName.intPenaltyShot(4) <> 0 Then
                If udtName.intPenaltyShot(4) = udtName.intPenaltyShot(5) Then
                    CheckLinesFarm = False
                    strError = strError & (udtPlayer(udtName.intPenaltyShot(4)).strName & " is used twice in Extra Penalty Shot" & vbNewLine)
                End If
            End If

            ' Custom OT lines are validated only when the league turns them on. Otherwise whatever
            ' is stored in intOTForward and intOTDefense is neither checked nor wiped.
            If udtLeague.booFarmCustomOTLines = True Then
                'Check to see if OT is OK
                For intPlayerPosition = 1 To 10
                    ' An empty OT forward slot is skipped before it is looked up. All ten OT
                    ' forward slots go through this loop whatever the league minimum is.
                    If udtName.intOTForward(intPlayerPosition) = 0 Then Continue For
                    ' OT forwards get the same roster and fitness tests as line players, and a
                    ' failure calls the same farm wipe.
                    If udtPlayer(udtName.intOTForward(intPlayerPosition)).intStatus(intDay) <> ePlayerStatus.Dress Or udtPlayer(udtName.intOTForward(intPlayerPosition)).intTeam <> intTeam Then
                        CheckLinesFarm = False
                        strError = strError & (udtPlayer(udtName.intOTForward(intPlayerPosition)).strName & " is not on Farm roster for this team." & vbNewLine)
                        WipePlayerFromTeamLines(intTeam, udtName.intOTForward(intPlayerPosition), intDay, False, WipePlayerFromTeamLinesType.Farm)
                    ElseIf udtPlayer(udtName.intOTForward(intPlayerPosition)).sngCondition + (sngLowestRecoveryRate * (intDay - 1)) < 95 Or udtPlayer(udtName.intOTForward(intPlayerPosition)).intSuspension >= intDay Then
                        CheckLinesFarm = False
                        strError = strError & (udtPlayer(udtName.intOTForward(intPlayerPosition)).strName & " is injured or suspended." & vbNewLine)
                        WipePlayerFromTeamLines(intTeam, udtName.intOTForward(intPlayerPosition), intDay, False, WipePlayerFromTeamLinesType.Farm)
                    End If
                Next

                ' OT forward slots 1 to 6 are compared pairwise across this block and the next
                ' four, fifteen pairs in all, each guarded by a nonzero test.
                If udtName.intOTForward(1) <> 0 Then
                    If udtName.intOTForward(1) = udtName.intOTForward(2) Or udtName.intOTForward(1) = udtName.intOTForward(3) Or udtName.intOTForward(1) = udtName.intOTForward(4) Or udtName.intOTForward(1) = udtName.intOTForward(5) Or udtName.intOTForward(1) = udtName.intOTForward(6) Then
                        CheckLinesFarm = False
                        strError = strError & (udtPlayer(udtName.intOTForward(1)).strName & " is used twice in OT Forward" & vbNewLine)
                    End If
                End If
                If udtName.intOTForward(2) <> 0 Then
                    If udtName.intOTForward(2) = udtName.intOTForward(3) Or udtName.intOTForward(2) = udtName.intOTForward(4) Or udtName.intOTForward(2) = udtName.intOTForward(5) Or udtName.intOTForward(2) = udtName.intOTForward(6) Then
                        CheckLinesFarm = False
                        strError = strError & (udtPlayer(udtName.intOTForward(2)).strName & " is used twice in OT Forward" & vbNewLine)
                    End If
                End If
                If udtName.intOTForward(3) <> 0 Then
                    If udtName.intOTForward(3) = udtName.intOTForward(4) Or udtName.intOTForward(3) = udtName.intOTForward(5) Or udtName.intOTForward(3) = udtName.intOTForward(6) Then
                        CheckLinesFarm = False
                        strError = strError & (udtPlayer(udtName.intOTForward(3)).strName & " is used twice in OT Forward" & vbNewLine)
                    End If
                End If
                If udtName.intOTForward(4) <> 0 Then
                    If udtName.intOTForward(4) = udtName.intOTForward(5) Or udtName.intOTForward(4) = udtName.intOTForward(6) Then
                        CheckLinesFarm = False
                        strError = strError & (udtPlayer(udtName.intOTForward(4)).strName & " is used twice in OT Forward" & vbNewLine)
                    End If
                End If
                If udtName.intOTForward(5) <> 0 Then
                    If udtName.intOTForward(5) = udtName.intOTForward(6) Then
                        CheckLinesFarm = False
                        strError = strError & (udtPlayer(udtName.intOTForward(5)).strName & " is used twice in OT Forward" & vbNewLine)
                    End If
                End If
                ' OT forward slots 7 to 10 are compared only when the league's minimum forward
                ' count reaches that slot or the slot is filled. Slots 1 to 6 are always compared
                ' among themselves whenever they are nonzero.
                If udtLeague.intFarmMinForward >= 7 Or udtName.intOTForward(7) <> 0 Then
                    ' Slot 7 is compared with all six earlier slots. For example, with
                    ' intFarmMinForward at 8, slots 7 and 8 are always compared, while slot 9 is
                    ' compared only if it holds a player.
                    If udtName.intOTForward(7) = udtName.intOTForward(1) Or udtName.intOTForward(7) = udtName.intOTForward(2) Or udtName.intOTForward(7) = udtName.intOTForward(3) Or udtName.intOTForward(7) = udtName.intOTForward(4) Or udtName.intOTForward(7) = udtName.intOTForward(5) Or udtName.intOTForward(7) = udtName.intOTForward(6) Then
                        CheckLinesFarm = False
                        strError = strError & (udtPlayer(udtName.intOTForward(7)).strName & " is used twice in OT Forward" & vbNewLine)
                    End If
                End If
                ' Slot 8 is compared with slots 1 to 7, including 7. Pairs among slots 7 to 10 are
                ' therefore covered by the block of the later slot.
                If udtLeague.intFarmMinForward >= 8 Or udtName.intOTForward(8) <> 0 Then
                    If udtName.intOTForward(8) = udtName.intOTForward(1) Or udtName.intOTForward(8) = udtName.intOTForward(2) Or udtName.intOTForward(8) = udtName.intOTForward(3) Or udtName.intOTForward(8) = udtName.intOTForward(4) _
                        Or udtName.intOTForward(8) = udtName.intOTForward(5) Or udtName.intOTForward(8) = udtName.intOTForward(6) Or udtName.intOTForward(8) = udtName.intOTForward(7) Then
                        CheckLinesFarm = False
                        strError = strError & (udtPlayer(udtName.intOTForward(8)).strName & " is used twice in OT Forward" & vbNewLine)
                    End If
                End If
                If udtLeague.intFarmMinForward >= 9 Or udtName.intOTForward(9) <> 0 Then
                    If udtName.intOTForward(9) = udtName.intOTForward(1) Or udtName.intOTForward(9) = udtName.intOTForward(2) Or udtName.intOTForward(9) = udtName.intOTForward(3) Or udtName.intOTForward(9) = udtName.intOTForward(4) Or udtName.intOTForward(9) = udtName.intOTForward(5) Or udtName.intOTForward(9) = udtName.intOTForward(6) Or udtName.intOTForward(9) = udtName.intOTForward(7) Or udtName.intOTForward(9) = udtName.intOTForward(8) Then
                        CheckLinesFarm = False
                        strError = strError & (udtPlayer(udtName.intOTForward(9)).strName & " is used twice in OT Forward" & vbNewLine)
                    End If
                End If
                ' Slot 10 is compared with all nine earlier slots, which completes every pair
                ' among the ten OT forward slots whose blocks run.
                If udtLeague.intFarmMinForward >= 10 Or udtName.intOTForward(10) <> 0 Then
                    If udtName.intOTForward(10) = udtName.intOTForward(1) Or udtName.intOTForward(10) = udtName.intOTForward(2) Or udtName.intOTForward(10) = udtName.intOTForward(3) Or udtName.intOTForward(10) = udtName.intOTForward(4) Or udtName.intOTForward(10) = udtName.intOTForward(5) Or udtName.intOTForward(10) = udtName.intOTForward(6) Or udtName.intOTForward(10) = udtName.intOTForward(7) Or udtName.intOTForward(10) = udtName.intOTForward(8) _
                        Or udtName.intOTForward(10) = udtName.intOTForward(9) Then
                        CheckLinesFarm = False
                        strError = strError & (udtPlayer(udtName.intOTForward(10)).strName & " is used twice in OT Forward" & vbNewLine)
                    End If
                End If

                ' OT defense has five slots, and all of them are checked whether or not the
                ' league's minimum forward count is set.
                For intPlayerPosition = 1 To 5
                    ' Each filled OT defense slot is validated, and an empty one is skipped before
                    ' the udtPlayer lookup.
                    If udtName.intOTDefense(intPlayerPosition) = 0 Then Continue For
                    If udtPlayer(udtName.intOTDefense(intPlayerPosition)).intStatus(intDay) <> ePlayerStatus.Dress Or udtPlayer(udtName.intOTDefense(intPlayerPosition)).intTeam <> intTeam Then
                        CheckLinesFarm = False
                        strError = strError & (udtPlayer(udtName.intOTDefense(intPlayerPosition)).strName & " is not on Farm roster for this team." & vbNewLine)
                        WipePlayerFromTeamLines(intTeam, udtName.intOTDefense(intPlayerPosition), intDay, False, WipePlayerFromTeamLinesType.Farm)
                    ElseIf udtPlayer(udtName.intOTDefense(intPlayerPosition)).sngCondition + (sngLowestRecoveryRate * (intDay - 1)) < 95 Or udtPlayer(udtName.intOTDefense(intPlayerPosition)).intSuspension >= intDay Then
                        CheckLinesFarm = False
                        strError = strError & (udtPlayer(udtName.intOTDefense(intPlayerPosition)).strName & " is injured or suspended." & vbNewLine)
                        WipePlayerFromTeamLines(intTeam, udtName.intOTDefense(intPlayerPosition), intDay, False, WipePlayerFromTeamLinesType.Farm)
                    End If
                Next
                ' OT defense duplicates are checked pairwise across all five slots, and only
                ' nonzero slots are compared.
                If udtName.intOTDefense(1) <> 0 Then
                    ' OT defense 1 is compared with slots 2 to 5. This block and the three below
                    ' test ten pairs.
                    If udtName.intOTDefense(1) = udtName.intOTDefense(2) Or udtName.intOTDefense(1) = udtName.intOTDefense(3) Or udtName.intOTDefense(1) = udtName.intOTDefense(4) Or udtName.intOTDefense(1) = udtName.intOTDefense(5) Then
                        CheckLinesFarm = False
                        strError = strError & (udtPlayer(udtName.intOTDefense(1)).strName & " is used twice in OT Defense" & vbNewLine)
                    End If
                End If
                If udtName.intOTDefense(2) <> 0 Then
                    If udtName.intOTDefense(2) = udtName.intOTDefense(3) Or udtName.intOTDefense(2) = udtName.intOTDefense(4) Or udtName.intOTDefense(2) = udtName.intOTDefense(5) Then
                        CheckLinesFarm = False
                        strError = strError & (udtPlayer(udtName.intOTDefense(2)).strName & " is used twice in OT Defense" & vbNewLine)
                    End If
                End If
                If udtName.intOTDefense(3) <> 0 Then
                    If udtName.intOTDefense(3) = udtName.intOTDefense(4) Or udtName.intOTDefense(3) = udtName.intOTDefense(5) Then
                        CheckLinesFarm = False
                        strError = strError & (udtPlayer(udtName.intOTDefense(3)).strName & " is used twice in OT Defense" & vbNewLine)
                    End If
                End If
                If udtName.intOTDefense(4) <> 0 Then
                    If udtName.intOTDefense(4) = udtName.intOTDefense(5) Then
                        CheckLinesFarm = False
                        strError = strError & (udtPlayer(udtName.intOTDefense(4)).strName & " is used twice in OT Defense" & vbNewLine)
                    End If
                End If
            End If

            ' A goalie who fails a check has only their slot set to 0. Skaters go through
            ' WipePlayerFromTeamLines instead.
            If udtName.intStartGoaler = 0 Then
                'do nothing
            ElseIf udtGoaler(udtName.intStartGoaler).intTeam <> intTeam Or udtGoaler(udtName.intStartGoaler).intStatus(intDay) <> ePlayerStatus.Dress Then
                ' Goalies are looked up in udtGoaler, not udtPlayer, using the same team and Dress
                ' test as skaters.
                CheckLinesFarm = False
                strError = strError & (udtGoaler(udtName.intStartGoaler).strName & " is not on Farm roster for this team." & vbNewLine)
                udtName.intStartGoaler = 0
            ElseIf udtGoaler(udtName.intStartGoaler).sngCondition + (sngLowestRecoveryRate * (intDay - 1)) < 95 Or udtGoaler(udtName.intStartGoaler).intSuspension >= intDay Then
                ' The goalie fitness test uses the same threshold of 95 on projected condition and
                ' the same suspension rule as skaters.
                CheckLinesFarm = False
                strError = strError & (udtGoaler(udtName.intStartGoaler).strName & " is injured or suspended." & vbNewLine)
                udtName.intStartGoaler = 0
            End If
            ' The backup goalie gets the same tests, and its slot is cleared the same way as the
            ' starter's.
            If udtName.intBackUpGoaler = 0 Then
                'do nothing
            ElseIf udtGoaler(udtName.intBackUpGoaler).intTeam <> intTeam Or udtGoaler(udtName.intBackUpGoaler).intStatus(intDay) <> ePlayerStatus.Dress Then
                CheckLinesFarm = False
                strError = strError & (udtGoaler(udtName.intBackUpGoaler).strName & " is not on Farm roster for this team." & vbNewLine)
                udtName.intBackUpGoaler = 0
            ElseIf udtGoaler(udtName.intBackUpGoaler).sngCondition + (sngLowestRecoveryRate * (intDay - 1)) < 95 Or udtGoaler(udtName.intBackUpGoaler).intSuspension >= intDay Then
                CheckLinesFarm = False
                strError = strError & (udtGoaler(udtName.intBackUpGoaler).strName & " is injured or suspended." & vbNewLine)
                udtName.intBackUpGoaler = 0
            End If

            ' When the league plays two goalies per game, the third goalie is cleared before it is
            ' validated. This produces no error message and does not set the result to False.
            If udtLeague.intFarmGoalerInGame = 2 Then If udtName.intThirdGoaler <> 0 Then udtName.intThirdGoaler = 0

            ' After the clearing above, a third goalie slot that still holds an id is validated
            ' like the other two goalies.
            If udtName.intThirdGoaler = 0 Then
                'do nothing
            ElseIf udtGoaler(udtName.intThirdGoaler).intTeam <> intTeam Or udtGoaler(udtName.intThirdGoaler).intStatus(intDay) <> ePlayerStatus.Dress Then
                CheckLinesFarm = False
                strError = strError & (udtGoaler(udtName.intThirdGoaler).strName & " is not on Farm roster for this team." & vbNewLine)
                udtName.intThirdGoaler = 0
            ElseIf udtGoaler(udtName.intThirdGoaler).sngCondition + (sngLowestRecoveryRate * (intDay - 1)) < 95 Or udtGoaler(udtName.intThirdGoaler).intSuspension >= intDay Then
                CheckLinesFarm = False
                strError = strError & (udtGoaler(udtName.intThirdGoaler).strName & " is injured or suspended." & vbNewLine)
                udtName.intThirdGoaler = 0
            End If

            ' The nonzero test keeps two empty goalie slots from being reported as the same
            ' goalie. These checks come after the slots that failed are cleared, so a cleared
            ' goalie is not compared again.
            If udtName.intStartGoaler = udtName.intBackUpGoaler And udtName.intStartGoaler <> 0 Then
                ' A starter equal to the backup, for example both 3, fails with a fixed text that
                ' names neither goalie.
                CheckLinesFarm = False
                strError = strError & ("Starting Goalie and BackUp Goalie are the same" & vbNewLine)
            End If
            ' A starter equal to the third goalie is reported the same way. When the third slot
            ' was cleared to 0, the nonzero starter never matches it.
            If udtName.intStartGoaler = udtName.intThirdGoaler And udtName.intStartGoaler <> 0 Then
                CheckLinesFarm = False
                strError = strError & ("Starting Goalie and Third Goalie are the same" & vbNewLine)
            End If
            ' The backup is compared with the third goalie last, so all three goalie pairs are
            ' tested.
            If udtName.intBackUpGoaler = udtName.intThirdGoaler And udtName.intBackUpGoaler <> 0 Then
                CheckLinesFarm = False
                strError = strError & ("BackUp Goalie and Third Goalie are the same" & vbNewLine)
            End If

            ' The ice-time shares for each group must add up to exactly 100. For example, 40 + 30
            ' + 20 + 10 for the four normal lines, or 60 + 40 for the two PP lines.
            If udtName.intNormalTrioTime(1) + udtName.intNormalTrioTime(2) + udtName.intNormalTrioTime(3) + udtName.intNormalTrioTime(4) <> 100 Then
                ' The four forward ice-time shares must total 100. For example, 30 + 30 + 30 + 5 =
                ' 95 fails, and 30 + 30 + 30 + 20 = 110 fails as well.
                CheckLinesFarm = False
                strError = strError & ("Total " & "Forward" & " Time Lines" & " is not equal to " & 100 & vbNewLine)
            End If
            If udtName.intNormalDuoTime(1) + udtName.intNormalDuoTime(2) + udtName.intNormalDuoTime(3) + udtName.intNormalDuoTime(4) <> 100 Then
                ' Defense pairs have their own total, separate from forwards, and it must also
                ' reach exactly 100.
                CheckLinesFarm = False
                strError = strError & ("Total " & "Defense" & " Time Lines" & " is not equal to " & 100 & vbNewLine)
            End If
            ' Each special-team group has two lines, and its two shares must also total 100, for
            ' example 70 + 30.
            If udtName.intPPTrioTime(1) + udtName.intPPTrioTime(2) <> 100 Then
                CheckLinesFarm = False
                strError = strError & ("Total PP " & "Forward" & " Time Lines" & " is not equal to " & 100 & vbNewLine)
            End If
            If udtName.intPPDuoTime(1) + udtName.intPPDuoTime(2) <> 100 Then
                CheckLinesFarm = False
                strError = strError & ("Total PP " & "Defense" & " Time Lines" & " is not equal to " & 100 & vbNewLine)
            End If
            ' PK shares follow the same rule, with forwards and defense checked separately.
            If udtName.intPKTrioTime(1) + udtName.intPKTrioTime(2) <> 100 Then
                CheckLinesFarm = False
                strError = strError & ("Total PK " & "Forward" & " Time Lines" & " is not equal to " & 100 & vbNewLine)
            End If
            If udtName.intPKDuoTime(1) + udtName.intPKDuoTime(2) <> 100 Then
                CheckLinesFarm = False
                strError = strError & ("Total PK " & "Defense" & " Time Lines" & " is not equal to " & 100 & vbNewLine)
            End If
            ' The 4 vs 4 forward and defense shares are each checked for a total of 100.
            If udtName.int44TrioTime(1) + udtName.int44TrioTime(2) <> 100 Then
                CheckLinesFarm = False
                strError = strError & ("Total 44 " & "Forward" & " Time Lines" & " is not equal to " & 100 & vbNewLine)
            End If
            If udtName.int44DuoTime(1) + udtName.int44DuoTime(2) <> 100 Then
                CheckLinesFarm = False
                strError = strError & ("Total 44 " & "Defense" & " Time Lines" & " is not equal to " & 100 & vbNewLine)
            End If
            ' PK3 shares follow the same rule. A PK3 group with both shares at 0 fails even when
            ' no PK3 player is set.
            If udtName.intPK3TrioTime(1) + udtName.intPK3TrioTime(2) <> 100 Then
                CheckLinesFarm = False
                strError = strError & ("Total PK3 " & "Forward" & " Time Lines" & " is not equal to " & 100 & vbNewLine)
            End If
            If udtName.intPK3DuoTime(1) + udtName.intPK3DuoTime(2) <> 100 Then
                CheckLinesFarm = False
                strError = strError & ("Total PK3 " & "Defense" & " Time Lines" & " is not equal to " & 100 & vbNewLine)
            End If
            ' When game strategies are not forced, each line's three strategy values may add up to
            ' at most 5, so 2 + 2 + 1 passes and 3 + 2 + 1 fails. When forced, they must add up to
            ' exactly 5, so 2 + 2 + 0 fails.
            If udtLeague.booFarmForceGameStrategiesAt5 = False Then
                ' The four normal lines each have three strategy values for the forward group and
                ' three for the defense group.
                For intLine = 1 To 4
                    ' The three values for forward line intLine are added up. For example, 0 + 3 +
                    ' 3 = 6 is over 5 and fails.
                    If (udtName.intNormalTrioPlan(intLine, 1) + udtName.intNormalTrioPlan(intLine, 2) + udtName.intNormalTrioPlan(intLine, 3)) > 5 Then CheckLinesFarm = False : strError = strError & ("Normal " & "Trio" & " Plan " & intLine & " is over " & 5 & vbNewLine)
                    If (udtName.intNormalDuoPlan(intLine, 1) + udtName.intNormalDuoPlan(intLine, 2) + udtName.intNormalDuoPlan(intLine, 3)) > 5 Then CheckLinesFarm = False : strError = strError & ("Normal " & "Duo" & " Plan " & intLine & " is over " & 5 & vbNewLine)
                Next
                For intLine = 1 To 2
                    If (udtName.intPPTrioPlan(intLine, 1) + udtName.intPPTrioPlan(intLine, 2) + udtName.intPPTrioPlan(intLine, 3)) > 5 Then CheckLinesFarm = False : strError = strError & ("PP " & "Trio" & " Plan " & intLine & " is over " & 5 & vbNewLine)
                    If (udtName.intPPDuoPlan(intLine, 1) + udtName.intPPDuoPlan(intLine, 2) + udtName.intPPDuoPlan(intLine, 3)) > 5 Then CheckLinesFarm = False : strError = strError & ("PP " & "Duo" & " Plan " & intLine & " is over " & 5 & vbNewLine)

                    If (udtName.intPKTrioPlan(intLine, 1) + udtName.intPKTrioPlan(intLine, 2) + udtName.intPKTrioPlan(intLine, 3)) > 5 Then CheckLinesFarm = False : strError = strError & ("PK " & "Trio" & " Plan " & intLine & " is over " & 5 & vbNewLine)
                    If (udtName.intPKDuoPlan(intLine, 1) + udtName.intPKDuoPlan(intLine, 2) + udtName.intPKDuoPlan(intLine, 3)) > 5 Then CheckLinesFarm = False : strError = strError & ("PK " & "Duo" & " Plan " & intLine & " is over " & 5 & vbNewLine)

                    If (udtName.int44TrioPlan(intLine, 1) + udtName.int44TrioPlan(intLine, 2) + udtName.int44TrioPlan(intLine, 3)) > 5 Then CheckLinesFarm = False : strError = strError & ("44 " & "Trio" & " Plan " & intLine & " is over " & 5 & vbNewLine)
                    If (udtName.int44DuoPlan(intLine, 1) + udtName.int44DuoPlan(intLine, 2) + udtName.int44DuoPlan(intLine, 3)) > 5 Then CheckLinesFarm = False : strError = strError & ("44 " & "Duo" & " Plan " & intLine & " is over " & 5 & vbNewLine)

                    If (udtName.intPK3TrioPlan(intLine, 1) + udtName.intPK3TrioPlan(intLine, 2) + udtName.intPK3TrioPlan(intLine, 3)) > 5 Then CheckLinesFarm = False : strError = strError & ("PK3 " & "Trio" & " Plan " & intLine & " is over " & 5 & vbNewLine)
                    If (udtName.intPK3DuoPlan(intLine, 1) + udtName.intPK3DuoPlan(intLine, 2) + udtName.intPK3DuoPlan(intLine, 3)) > 5 Then CheckLinesFarm = False : strError = strError & ("PK3 " & "Duo" & " Plan " & intLine & " is over " & 5 & vbNewLine)

                Next
                ' Team-wide strategy rows are stored from 0 to 4 but reported as 1 to 5.
                For intLine = 0 To 4
                    ' Each team-wide row adds indexes 0 to 2, while the line plans above use
                    ' indexes 1 to 3.
                    If (udtName.intCoach(intLine, 0) + udtName.intCoach(intLine, 1) + udtName.intCoach(intLine, 2)) > 5 Then
                        CheckLinesFarm = False
                        strError = strError & ("Team" & " Wide Strategies " & intLine + 1 & " is over " & 5 & vbNewLine)
                    End If
                Next
            Else
                ' In forced mode the same groups are checked, but the sum must be exactly 5, for
                ' example 1 + 1 + 3.
                For intLine = 1 To 4
                    If (udtName.intNormalTrioPlan(intLine, 1) + udtName.intNormalTrioPlan(intLine, 2) + udtName.intNormalTrioPlan(intLine, 3)) <> 5 Then CheckLinesFarm = False : strError = strError & ("Normal " & "Trio" & " Plan " & intLine & " is not equal to " & 5 & vbNewLine)
                    If (udtName.intNormalDuoPlan(intLine, 1) + udtName.intNormalDuoPlan(intLine, 2) + udtName.intNormalDuoPlan(intLine, 3)) <> 5 Then CheckLinesFarm = False : strError = strError & ("Normal " & "Duo" & " Plan " & intLine & " is not equal to " & 5 & vbNewLine)
                Next
                For intLine = 1 To 2
                    If (udtName.intPPTrioPlan(intLine, 1) + udtName.intPPTrioPlan(intLine, 2) + udtName.intPPTrioPlan(intLine, 3)) <> 5 Then CheckLinesFarm = False : strError = strError & ("PP " & "Trio" & " Plan " & intLine & " is not equal to " & 5 & vbNewLine)
                    If (udtName.intPPDuoPlan(intLine, 1) + udtName.intPPDuoPlan(intLine, 2) + udtName.intPPDuoPlan(intLine, 3)) <> 5 Then CheckLinesFarm = False : strError = strError & ("PP " & "Duo" & " Plan " & intLine & " is not equal to " & 5 & vbNewLine)

                    If (udtName.intPKTrioPlan(intLine, 1) + udtName.intPKTrioPlan(intLine, 2) + udtName.intPKTrioPlan(intLine, 3)) <> 5 Then CheckLinesFarm = False : strError = strError & ("PK " & "Trio" & " Plan " & intLine & " is not equal to " & 5 & vbNewLine)
                    If (udtName.intPKDuoPlan(intLine, 1) + udtName.intPKDuoPlan(intLine, 2) + udtName.intPKDuoPlan(intLine, 3)) <> 5 Then CheckLinesFarm = False : strError = strError & ("PK " & "Duo" & " Plan " & intLine & " is not equal to " & 5 & vbNewLine)

                    If (udtName.int44TrioPlan(intLine, 1) + udtName.int44TrioPlan(intLine, 2) + udtName.int44TrioPlan(intLine, 3)) <> 5 Then CheckLinesFarm = False : strError = strError & ("44 " & "Trio" & " Plan " & intLine & " is not equal to " & 5 & vbNewLine)
                    If (udtName.int44DuoPlan(intLine, 1) + udtName.int44DuoPlan(intLine, 2) + udtName.int44DuoPlan(intLine, 3)) <> 5 Then CheckLinesFarm = False : strError = strError & ("44 " & "Duo" & " Plan " & intLine & " is not equal to " & 5 & vbNewLine)

                    If (udtName.intPK3TrioPlan(intLine, 1) + udtName.intPK3TrioPlan(intLine, 2) + udtName.intPK3TrioPlan(intLine, 3)) <> 5 Then CheckLinesFarm = False : strError = strError & ("PK3 " & "Trio" & " Plan " & intLine & " is not equal to " & 5 & vbNewLine)
                    If (udtName.intPK3DuoPlan(intLine, 1) + udtName.intPK3DuoPlan(intLine, 2) + udtName.intPK3DuoPlan(intLine, 3)) <> 5 Then CheckLinesFarm = False : strError = strError & ("PK3 " & "Duo" & " Plan " & intLine & " is not equal to " & 5 & vbNewLine)

                Next
                ' The team-wide rows are also forced to 5, so a row of 0 + 0 + 0 fails in this
                ' mode.
                For intLine = 0 To 4
                    If (udtName.intCoach(intLine, 0) + udtName.intCoach(intLine, 1) + udtName.intCoach(intLine, 2)) <> 5 Then
                        CheckLinesFarm = False
                        strError = strError & ("Team" & " Wide Strategies " & intLine + 1 & " is not equal to " & 5 & vbNewLine)
                    End If
                Next
            End If
            ' This is an ElseIf chain, so at most one Winning/Losing By message is reported even
            ' when several values are out of order. The chain requires intCoachGoal(0) > (1) >
            ' (2), then (3) > (2) and (4) > (3).
            If udtName.intCoachGoal(0) <= udtName.intCoachGoal(1) Then
                ' The values 3, 2, 1, 2, 3 pass every branch. With 2 and 2 at indexes 0 and 1, the
                ' first branch fires and the later pairs are not examined.
                CheckLinesFarm = False
                strError = strError & ("Team Wide Strategies Winning By #1 is incorrect." & vbNewLine)
            ElseIf udtName.intCoachGoal(1) <= udtName.intCoachGoal(2) Then
                CheckLinesFarm = False
                strError = strError & ("Team Wide Strategies Winning By #2 is incorrect." & vbNewLine)
            ElseIf udtName.intCoachGoal(3) <= udtName.intCoachGoal(2) Then
                CheckLinesFarm = False
                strError = strError & ("Team Wide Strategies Losing By #1 is incorrect." & vbNewLine)
            ElseIf udtName.intCoachGoal(4) <= udtName.intCoachGoal(3) Then
                CheckLinesFarm = False
                strError = strError & ("Team Wide Strategies Losing By #2 is incorrect." & vbNewLine)
            End If
            ' Both of the next two checks can fail for the same value. A value of 0, for example,
            ' can produce both the league-minimum message and the 1 to 100 range message.
            If udtName.intPullGoalerMinGoal < udtLeague.intPullGoalerMinGoalEnforce Then CheckLinesFarm = False : strError = strError & ("Goalie " & "'Minimum # of Goals before Remove from Game'" & " is incorrect. It must be at least " & udtLeague.intPullGoalerMinGoalEnforce & "." & vbNewLine)
            ' The number of goals must be from 1 to 100 whatever the league minimum is.
            If udtName.intPullGoalerMinGoal < 1 Or udtName.intPullGoalerMinGoal > 100 Then CheckLinesFarm = False : strError = strError & ("Goalie " & "'Minimum # of Goals before Remove from Game'" & " is incorrect." & vbNewLine)
            ' The save percentage limit is a whole number from 1 to 100.
            If udtName.intPullGoalerMinPct < 1 Or udtName.intPullGoalerMinPct > 100 Then CheckLinesFarm = False : strError = strError & ("Goalie " & "'Save PCT Under before Remove from Game'" & " is incorrect." & vbNewLine)
            ' The upper bound comes from the league setting intPullGoalerMax and is not fixed.
            ' Values below 1 are always rejected.
            If udtName.intRemoveGoaliesSecond < 1 Or udtName.intRemoveGoaliesSecond > udtLeague.intPullGoalerMax Then CheckLinesFarm = False : strError = strError & ("Goalie " & "'When to remove the goalies from goal if trailing by 1 in third period (In second)'" & " is incorrect." & vbNewLine)

            ' The block from here to the end counts distinct player ids across the extra, penalty
            ' shot, normal, PP, PK, 4 vs 4 and PK3 slots, and reports an error once more than 24
            ' distinct ids are found. Goalies, last-minute lines and OT lines are not counted.
            ' Every tracking slot starts at -1, which no player id uses, so an unfilled slot never
            ' matches a real id or an empty line slot.
            For intPlayerPosition = 1 To 25
                ' Entries 1 to 25 are reset to -1. Entry 0 is left as it is, because the searches
                ' start at 1.
                CheckLinesPlayer(intPlayerPosition) = -1
            Next

            ' intCheckLinesPlayer is the number of distinct ids stored so far, and it only goes up
            ' to 24. Slot 25 of CheckLinesPlayer is initialised but never filled or searched, and
            ' slot 0 is never used.
            intCheckLinesPlayer = 0
            ' intPlayerPosition is reused as the index into the extra and penalty shot slots, and
            ' counting starts from slot 0.
            intPlayerPosition = 0
            ' This loop runs intPlayerPosition from 0 to 5. Extra forward and extra defense are
            ' counted for every index, and penalty shot only from index 1.
            Do
                ' Each search resets the cursor and the duplicate flag before it scans.
                intPosition = 0
                booDuplicate = False
                ' This is a linear search over all 24 tracking slots. It stops at the first match,
                ' so each id is stored at most once no matter how many lines list it.
                Do Until intPosition >= 24 Or booDuplicate = True
                    intPosition = intPosition + 1
                    ' Matching compares ids only, so a player listed both as an extra forward and
                    ' on a normal line counts once.
                    If CheckLinesPlayer(intPosition) = udtName.intExtraForward(intPlayerPosition) Then booDuplicate = True
                Loop
                ' An empty line slot holds 0, and 0 is stored like any other id the first time it
                ' is seen. It then takes up one of the 24 entries.
                If booDuplicate = False Then
                    ' Entries 1 to 24 are filled in order. Once 24 distinct ids are stored, the
                    ' next new id goes to the Else branch.
                    If intCheckLinesPlayer < 24 Then
                        intCheckLinesPlayer = intCheckLinesPlayer + 1
                        CheckLinesPlayer(intCheckLinesPlayer) = udtName.intExtraForward(intPlayerPosition)
                    Else
                        ' The overflow adds a single message and does not set CheckLinesFarm
                        ' itself. The final block sees the non-empty strError and returns False.
                        strError = strError & "More that 24 Players Found" & vbNewLine
                        ' GoTo leaves every counting loop at once, so at most one overflow message
                        ' is ever added.
                        GoTo LastLoop
                    End If
                End If
                ' Extra defense at the same index is counted right after extra forward.
                intPosition = 0
                booDuplicate = False
                Do Until intPosition >= 24 Or booDuplicate = True
                    intPosition = intPosition + 1
                    If CheckLinesPlayer(intPosition) = udtName.intExtraDefense(intPlayerPosition) Then booDuplicate = True
                Loop
                If booDuplicate = False Then
                    If intCheckLinesPlayer < 24 Then
                        intCheckLinesPlayer = intCheckLinesPlayer + 1
                        CheckLinesPlayer(intCheckLinesPlayer) = udtName.intExtraDefense(intPlayerPosition)
                    Else
                        strError = strError & "More that 24 Players Found" & vbNewLine
                        GoTo LastLoop
                    End If
                End If
                'penalty shots
                If intPlayerPosition <> 0 Then
                    ' Penalty shooters 1 to 5 are counted in the same pass as extra slots 1 to 5.
                    intPosition = 0
                    booDuplicate = False
                    Do Until intPosition >= 24 Or booDuplicate = True
                        intPosition = intPosition + 1
                        If CheckLinesPlayer(intPosition) = udtName.intPenaltyShot(intPlayerPosition) Then booDuplicate = True
                    Loop
                    If booDuplicate = False Then
                        If intCheckLinesPlayer < 24 Then
                            intCheckLinesPlayer = intCheckLinesPlayer + 1
                            CheckLinesPlayer(intCheckLinesPlayer) = udtName.intPenaltyShot(intPlayerPosition)
                        Else
                            strError = strError & "More that 24 Players Found" & vbNewLine
                            GoTo LastLoop
                        End If
                    End If
                End If
                ' The index is increased by hand, and the loop ends after slot 5, giving six
                ' passes for indexes 0 to 5.
                intPlayerPosition = intPlayerPosition + 1
            Loop Until intPlayerPosition > 5
            'Normal Lines
            For intLine = 1 To 4
                ' Normal forwards of all four lines are counted next, and the defense pairs are
                ' counted in the inner duo loop.
                For intPlayerPosition = 1 To 3
                    intPosition = 0
                    booDuplicate = False
                    Do Until intPosition >= 24 Or booDuplicate = True
                        intPosition = intPosition + 1
                        If CheckLinesPlayer(intPosition) = udtName.Item(intLine, intPlayerPosition) Then booDuplicate = True
                    Loop
                    If Not booDuplicate Then
                        If intCheckLinesPlayer < 24 Then
                            intCheckLinesPlayer = intCheckLinesPlayer + 1
                            CheckLinesPlayer(intCheckLinesPlayer) = udtName.Item(intLine, intPlayerPosition)
                        Else
                            strError = strError & "More that 24 Players Found" & vbNewLine
                            GoTo LastLoop
                        End If
                    End If
                Next
                ' Normal defense slots 1 and 2 of each line are counted after the forwards of the
                ' same line.
                For intDuoPosition = 1 To 2
                    intPosition = 0
                    booDuplicate = False
                    Do Until intPosition >= 24 Or booDuplicate = True
                        intPosition = intPosition + 1
                        If CheckLinesPlayer(intPosition) = udtName.intNormalDuo(intLine, intDuoPosition) Then booDuplicate = True
                    Loop
                    If Not booDuplicate Then
                        If intCheckLinesPlayer < 24 Then
                            intCheckLinesPlayer = intCheckLinesPlayer + 1
                            CheckLinesPlayer(intCheckLinesPlayer) = udtName.intNormalDuo(intLine, intDuoPosition)
                        Else
                            strError = strError & "More that 24 Players Found" & vbNewLine
                            GoTo LastLoop
                        End If
                    End If
                Next
            Next
            'PP PK
            For intLine = 1 To 2
                ' PP forwards are counted for both special-team lines, three slots per line.
                For intPlayerPosition = 1 To 3
                    intPosition = 0
                    booDuplicate = False
                    Do Until intPosition >= 24 Or booDuplicate = True
                        intPosition = intPosition + 1
                        If CheckLinesPlayer(intPosition) = udtName.intPPTrio(intLine, intPlayerPosition) Then booDuplicate = True
                    Loop
                    If Not booDuplicate Then
                        If intCheckLinesPlayer < 24 Then
                            intCheckLinesPlayer = intCheckLinesPlayer + 1
                            CheckLinesPlayer(intCheckLinesPlayer) = udtName.intPPTrio(intLine, intPlayerPosition)
                        Else
                            strError = strError & "More that 24 Players Found" & vbNewLine
                            GoTo LastLoop
                        End If
                    End If
                Next
                ' Inside this loop the duo index also drives the 4 vs 4 forward, PK forward and
                ' PK3 defense slots, so only positions 1 and 2 of each are counted.
                For intDuoPosition = 1 To 2
                    intPosition = 0
                    booDuplicate = False
                    Do Until intPosition >= 24 Or booDuplicate = True
                        intPosition = intPosition + 1
                        If CheckLinesPlayer(intPosition) = udtName.intPPDuo(intLine, intDuoPosition) Then booDuplicate = True
                    Loop
                    If Not booDuplicate Then
                        If intCheckLinesPlayer < 24 Then
                            intCheckLinesPlayer = intCheckLinesPlayer + 1
                            CheckLinesPlayer(intCheckLinesPlayer) = udtName.intPPDuo(intLine, intDuoPosition)
                        Else
                            strError = strError & "More that 24 Players Found" & vbNewLine
                            GoTo LastLoop
                        End If
                    End If

                    ' 4 vs 4 forward slots are read at the duo index, in the same order in which
                    ' they were validated.
                    intPosition = 0
                    booDuplicate = False
                    Do Until intPosition >= 24 Or booDuplicate = True
                        intPosition = intPosition + 1
                        If CheckLinesPlayer(intPosition) = udtName.int44Trio(intLine, intDuoPosition) Then booDuplicate = True
                    Loop
                    If Not booDuplicate Then
                        If intCheckLinesPlayer < 24 Then
                            intCheckLinesPlayer = intCheckLinesPlayer + 1
                            CheckLinesPlayer(intCheckLinesPlayer) = udtName.int44Trio(intLine, intDuoPosition)
                        Else
                            strError = strError & "More that 24 Players Found" & vbNewLine
                            GoTo LastLoop
                        End If
                    End If
                    ' 4 vs 4 defense slots are counted right after the 4 vs 4 forwards.
                    intPosition = 0
                    booDuplicate = False
                    Do Until intPosition >= 24 Or booDuplicate = True
                        intPosition = intPosition + 1
                        If CheckLinesPlayer(intPosition) = udtName.int44Duo(intLine, intDuoPosition) Then booDuplicate = True
                    Loop
                    If Not booDuplicate Then
                        If intCheckLinesPlayer < 24 Then
                            intCheckLinesPlayer = intCheckLinesPlayer + 1
                            CheckLinesPlayer(intCheckLinesPlayer) = udtName.int44Duo(intLine, intDuoPosition)
                        Else
                            strError = strError & "More that 24 Players Found" & vbNewLine
                            GoTo LastLoop
                        End If
                    End If

                    ' PK forward slots 1 and 2 are counted here.
                    intPosition = 0
                    booDuplicate = False
                    Do Until intPosition >= 24 Or booDuplicate = True
                        intPosition = intPosition + 1
                        If CheckLinesPlayer(intPosition) = udtName.intPKTrio(intLine, intDuoPosition) Then booDuplicate = True
                    Loop
                    If Not booDuplicate Then
                        If intCheckLinesPlayer < 24 Then
                            intCheckLinesPlayer = intCheckLinesPlayer + 1
                            CheckLinesPlayer(intCheckLinesPlayer) = udtName.intPKTrio(intLine, intDuoPosition)
                        Else
                            strError = strError & "More that 24 Players Found" & vbNewLine
                            GoTo LastLoop
                        End If
                    End If
                    ' PK defense slots are counted next.
                    intPosition = 0
                    booDuplicate = False
                    Do Until intPosition >= 24 Or booDuplicate = True
                        intPosition = intPosition + 1
                        If CheckLinesPlayer(intPosition) = udtName.intPKDuo(intLine, intDuoPosition) Then booDuplicate = True
                    Loop
                    If booDuplicate = False Then
                        If intCheckLinesPlayer < 24 Then
                            intCheckLinesPlayer = intCheckLinesPlayer + 1
                            CheckLinesPlayer(intCheckLinesPlayer) = udtName.intPKDuo(intLine, intDuoPosition)
                        Else
                            strError = strError & "More that 24 Players Found" & vbNewLine
                            GoTo LastLoop
                        End If
                    End If

                    ' PK3 defense slots are the last group counted inside the duo loop.
                    intPosition = 0
                    booDuplicate = False
                    Do Until intPosition >= 24 Or booDuplicate = True
                        intPosition = intPosition + 1
                        If CheckLinesPlayer(intPosition) = udtName.intPK3Duo(intLine, intDuoPosition) Then booDuplicate = True
                    Loop
                    If booDuplicate = False Then
                        If intCheckLinesPlayer < 24 Then
                            intCheckLinesPlayer = intCheckLinesPlayer + 1
                            CheckLinesPlayer(intCheckLinesPlayer) = udtName.intPK3Duo(intLine, intDuoPosition)
                        Else
                            strError = strError & "More that 24 Players Found" & vbNewLine
                            GoTo LastLoop
                        End If
                    End If
                Next
                ' PK3 trio position 1 is the only PK3 forward slot counted, which matches the
                ' single slot validated above.
                intPosition = 0
                ' This runs once per special-team line after the duo loop, so each line adds at
                ' most one PK3 forward id.
                booDuplicate = False
                Do Until intPosition >= 24 Or booDuplicate = True
                    intPosition = intPosition + 1
                    If CheckLinesPlayer(intPosition) = udtName.intPK3Trio(intLine, 1) Then booDuplicate = True
                Loop
                If booDuplicate = False Then
                    If intCheckLinesPlayer < 24 Then
                        intCheckLinesPlayer = intCheckLinesPlayer + 1
                        CheckLinesPlayer(intCheckLinesPlayer) = udtName.intPK3Trio(intLine, 1)
                    Else
                        strError = strError & "More that 24 Players Found" & vbNewLine
                        GoTo LastLoop
                    End If
                End If
            Next
            ' This line is skipped when an overflow jumps straight to LastLoop.
            udtName = Nothing
' This label is reached either by normal flow after counting or by GoTo on overflow. From here the
' result depends only on whether strError has any text.
LastLoop:
            ' An empty strError means no message was added. It is replaced with a success text, so
            ' a verbose call always shows a message.
            If strError = "" Then
                ' With no message, CheckLinesFarm keeps the True value it was given before the
                ' checks, because every check that sets False also adds a message.
                strError = "Lines are perfect!"
            Else
                ' Any text in strError forces False at this point, including the overflow message,
                ' which does not set the result itself.
                CheckLinesFarm = False
                ' The transaction log is written only when there are errors and the caller asks
                ' for it. The log entry names the farm team and its parent team.
                If booVerboseTransaction = True Then ClientVariable.Transaction(udtTeam(intTeam).udtFarm.strName & " (" & udtTeam(intTeam).strName & ") lines errors : " & strError, TransactionType.RosterLineError)
            End If
            ' The message box appears on success as well as on failure whenever booVerbose is set.
            If booVerbose = True Then MsgE(strError, MessageBoxIcon.Exclamation)
        Catch ex As Exception
            ' Any exception, for example an index outside an array's bounds, skips the final
            ' block. The messages gathered so far are never shown or logged by this function.
            CatchError(ex)
            ' An exception always yields False, whatever checks had passed before it was raised.
            Return False
        End Try
    End Function
#End Region
End Module
