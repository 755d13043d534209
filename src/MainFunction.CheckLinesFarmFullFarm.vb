Partial Module MainFunction
    ''' <summary>
    ''' Validates one farm team's lines for game day intDay and returns True only when no problem is
    ''' recorded. It also changes the stored lines. Skaters who fail the roster or fitness test are
    ''' removed through WipePlayerFromTeamLines, and failing goalies are zeroed in their slot,
    ''' whatever the final result. Empty slots, duplicates, ice-time totals and strategy values are
    ''' only reported, never corrected. booVerbose shows the collected text in a message box.
    ''' booVerboseTransaction also writes it to the transaction log when errors exist.
    ''' </summary>
    Public Function CheckLinesFarmFullFarm(ByVal intTeam As Short, ByVal booVerbose As Boolean, ByVal intDay As Short, Optional ByVal booVerboseTransaction As Boolean = False) As Boolean
        ' Every statement of the body runs inside this Try, including each index into udtTeam,
        ' udtPlayer and udtGoaler. An exception thrown anywhere, for example by an index outside
        ' an array's bounds, skips all remaining checks, the transaction log and the message box,
        ' and ends in the Catch at the bottom.
        Try
            ' Team numbers run 1 to 100; anything outside is rejected before udtTeam is indexed.
            If intTeam < 1 Or intTeam > 100 Then
                ' GeneralError takes no text, so the caller gets no detail about which guard
                ' failed. These early exits never use strT, so neither booVerbose nor
                ' booVerboseTransaction produces any output for a rejected team number.
                GeneralError()
                ' This return comes before the result is first set True and before any slot is
                ' read, so an out-of-range team never changes any line data. A team number of 0 or
                ' 101 ends here.
                Return False
            End If
            ' A team slot with booUse False is not in use, so its lines are not checked and the
            ' call fails.
            If udtTeam(intTeam).booUse = False Then
                ' This guard runs second because it indexes udtTeam, which is only safe to reach
                ' once the test above has confined intTeam to 1 to 100.
                GeneralError()
                ' As with the range check, no lines are read or changed for an unused team, and
                ' the early return skips both the message box and the log.
                Return False
            End If
            ' Days run 1 to 10. The day indexes udtLine here and each player's intStatus below.
            If intDay < 1 Or intDay > 10 Then
                ' The day is tested after both team guards, so when both the team and the day are
                ' bad, only the first failing guard runs. Either way GeneralError is called once
                ' and False is returned.
                GeneralError()
                ' Rejecting day 0 here also keeps the fitness term sngLowestRecoveryRate * (intDay
                ' - 1) below from going negative, where day 0 would subtract one day of recovery.
                Return False
            End If

            ' strT gathers one line per problem, each ended with vbCrLf, so every problem found is
            ' listed together.
            Dim i, j As Short, strT As String = ""

            ' The result starts True. Each failed check sets it False without leaving, so one pass
            ' collects every problem instead of stopping at the first.
            CheckLinesFarmFullFarm = True

            ' Every slot read below, and every goalie slot reset below, belongs to this team's
            ' farm lines for intDay.
            With udtTeam(intTeam).udtFarm.udtLine(intDay)
                ' Four even-strength lines, each with three Trio slots named by strPosition and
                ' two Duo slots reported as Defense.
                For i = 1 To 4
                    ' i is the even-strength line number, used both as the first index into each
                    ' slot array and in the messages. j is the column, and for Trio slots it also
                    ' picks the position name from strPosition.
                    For j = 1 To 3
                        ' Zero marks an empty slot and is tested first, so udtPlayer is only
                        ' indexed with a nonzero number in the tests that follow. The roster test
                        ' comes before the fitness test, so a player failing both gets only the
                        ' roster message and is wiped once.
                        If .intNormalTrio(i, j) = 0 Then
                            ' The result is set False without any early exit, and every later
                            ' failing check does the same. Once any check has failed, the value
                            ' cannot return to True within this call.
                            CheckLinesFarmFullFarm = False
                            ' The position wording comes from strPosition(j), so the text for
                            ' columns 1 to 3 depends on what that array holds. The line number i
                            ' is printed as it stands, from 1 to 4.
                            strT = strT & "Normal line # " & i & " " & strPosition(j) & " is empty." & vbCrLf
                        ElseIf udtPlayer(.intNormalTrio(i, j)).intStatus(intDay) <> 1 Or udtPlayer(.intNormalTrio(i, j)).intTeam <> intTeam Then
                            ' Either half of the roster test fails the slot on its own. A player
                            ' whose intStatus for intDay is any value other than 1 fails even when
                            ' intTeam matches, and a player with status 1 fails when intTeam names
                            ' another team.
                            CheckLinesFarmFullFarm = False
                            ' The name is read before the wipe that follows, so the message shows
                            ' the player who was in the slot when the test failed.
                            strT = strT & udtPlayer(.intNormalTrio(i, j)).strName & " is not on Farm roster for this team." & vbCrLf
                            ' Only roster and fitness failures remove a player. Slots checked
                            ' after this call are read in whatever state the wipe leaves them.
                            WipePlayerFromTeamLines(intTeam, .intNormalTrio(i, j), intDay, False, WipePlayerFromTeamLinesType.Farm)
                        ElseIf udtPlayer(.intNormalTrio(i, j)).sngCondition + sngLowestRecoveryRate * (intDay - 1) < 95 Or udtPlayer(.intNormalTrio(i, j)).intSuspension >= intDay Then
                            ' Fitness projects condition forward to game day. Current condition
                            ' plus sngLowestRecoveryRate for each day before intDay must reach 95.
                            ' With condition 90 and a rate of 2, day 3 gives 90 + 2*2 = 94 and
                            ' fails, while day 4 gives 96 and passes. On day 1 no recovery is
                            ' added. A suspension of n blocks days 1 to n, because intSuspension
                            ' >= intDay fails.
                            CheckLinesFarmFullFarm = False
                            ' Injury and suspension share one condition, so the message cannot say
                            ' which applied. A player with enough projected condition but a
                            ' suspension reaching intDay gets this same text.
                            strT = strT & udtPlayer(.intNormalTrio(i, j)).strName & " is injured or suspended." & vbCrLf
                            ' The wipe uses the same arguments as the roster branch, so a player
                            ' who fails fitness is removed the same way as one who is off the
                            ' roster. Only the message differs.
                            WipePlayerFromTeamLines(intTeam, .intNormalTrio(i, j), intDay, False, WipePlayerFromTeamLinesType.Farm)
                        End If
                    Next
                    ' Same zero, roster and fitness sequence for the two Duo slots of the line.
                    For j = 1 To 2
                        ' The Duo columns run 1 to 2 and have their own empty message, which names
                        ' the column as a Defense number rather than taking a position from
                        ' strPosition.
                        If .intNormalDuo(i, j) = 0 Then
                            CheckLinesFarmFullFarm = False
                            strT = strT & "Normal line # " & i & " Defense #" & j & " is empty." & vbCrLf
                        ElseIf udtPlayer(.intNormalDuo(i, j)).intStatus(intDay) <> 1 Or udtPlayer(.intNormalDuo(i, j)).intTeam <> intTeam Then
                            ' This is the same two-part roster test as for the Trio slots: a
                            ' status for intDay other than 1, or a different intTeam, fails on its
                            ' own.
                            CheckLinesFarmFullFarm = False
                            strT = strT & udtPlayer(.intNormalDuo(i, j)).strName & " is not on Farm roster for this team." & vbCrLf
                            ' This Duo wipe happens before the duplicate comparisons later in the
                            ' same pass of i, so those comparisons see this line after any
                            ' removals.
                            WipePlayerFromTeamLines(intTeam, .intNormalDuo(i, j), intDay, False, WipePlayerFromTeamLinesType.Farm)
                        ElseIf udtPlayer(.intNormalDuo(i, j)).sngCondition + sngLowestRecoveryRate * (intDay - 1) < 95 Or udtPlayer(.intNormalDuo(i, j)).intSuspension >= intDay Then
                            ' The projected-condition test is the same as the Trio one. With
                            ' sngLowestRecoveryRate at 1.5 and condition 92, day 3 gives 92 +
                            ' 1.5*2 = 95, which is not below 95 and passes.
                            CheckLinesFarmFullFarm = False
                            strT = strT & udtPlayer(.intNormalDuo(i, j)).strName & " is injured or suspended." & vbCrLf
                            WipePlayerFromTeamLines(intTeam, .intNormalDuo(i, j), intDay, False, WipePlayerFromTeamLinesType.Farm)
                        End If
                    Next
                    ' Duplicates within a line are compared pairwise, each pair once. Slot 1 is
                    ' tested against the four slots after it, slot 2 against the three after it,
                    ' and so on: ten comparisons for five slots. A duplicate is reported, but no
                    ' slot is cleared.
                    If .intNormalTrio(i, 1) = .intNormalTrio(i, 2) Or .intNormalTrio(i, 1) = .intNormalTrio(i, 3) Or .intNormalTrio(i, 1) = .intNormalDuo(i, 1) Or .intNormalTrio(i, 1) = .intNormalDuo(i, 2) Then
                        ' Slot values are compared directly, so two slots that are both 0 also
                        ' compare equal. Two empty slots in one line therefore add a duplicate
                        ' message on top of their empty-slot messages, though the result is
                        ' already False from the empty checks.
                        CheckLinesFarmFullFarm = False
                        ' One message is written per left-hand slot, however many later slots it
                        ' matches. If slots 1, 2 and 3 all hold the same player, this check gives
                        ' one message and the slot-2 check below gives another, so that player is
                        ' named twice.
                        strT = strT & udtPlayer(.intNormalTrio(i, 1)).strName & " is used twice in Normal line #" & i & vbCrLf
                    End If
                    ' Slot 2 is not compared with slot 1 again, because the statement above
                    ' already tested that pair.
                    If .intNormalTrio(i, 2) = .intNormalTrio(i, 3) Or .intNormalTrio(i, 2) = .intNormalDuo(i, 1) Or .intNormalTrio(i, 2) = .intNormalDuo(i, 2) Then
                        CheckLinesFarmFullFarm = False
                        strT = strT & udtPlayer(.intNormalTrio(i, 2)).strName & " is used twice in Normal line #" & i & vbCrLf
                    End If
                    ' Only the two Duo slots remain to compare with slot 3.
                    If .intNormalTrio(i, 3) = .intNormalDuo(i, 1) Or .intNormalTrio(i, 3) = .intNormalDuo(i, 2) Then
                        CheckLinesFarmFullFarm = False
                        strT = strT & udtPlayer(.intNormalTrio(i, 3)).strName & " is used twice in Normal line #" & i & vbCrLf
                    End If
                    ' This is the last of the ten pairs. A match between the two Duo slots is
                    ' reported under the first Duo player's name.
                    If .intNormalDuo(i, 1) = .intNormalDuo(i, 2) Then
                        CheckLinesFarmFullFarm = False
                        strT = strT & udtPlayer(.intNormalDuo(i, 1)).strName & " is used twice in Normal line #" & i & vbCrLf
                    End If
                Next
                If udtLeague.booBlockPlayerFromPlayingLines12 = True Or udtLeague.booBlockPlayerFromPlayingLines123 = True Then
                    If .intNormalTrio(1, 1) = .intNormalTrio(2, 1) Or .intNormalTrio(1, 1) = .intNormalTrio(2, 2) Or .intNormalTrio(1, 1) = .intNormalTrio(2, 3) Or .intNormalTrio(1, 1) = .intNormalDuo(2, 1) Or .intNormalTrio(1, 1) = .intNormalDuo(2, 2) Then
                        CheckLinesFarmFullFarm = False
                        strT = strT & udtPlayer(.intNormalTrio(1, 1)).strName & " is used twice in Normal lines 1 and 2." & vbCrLf
                    End If
                    If .intNormalTrio(1, 2) = .intNormalTrio(2, 1) Or .intNormalTrio(1, 2) = .intNormalTrio(2, 2) Or .intNormalTrio(1, 2) = .intNormalTrio(2, 3) Or .intNormalTrio(1, 2) = .intNormalDuo(2, 1) Or .intNormalTrio(1, 2) = .intNormalDuo(2, 2) Then
                        CheckLinesFarmFullFarm = False
                        strT = strT & udtPlayer(.intNormalTrio(1, 2)).strName & " is used twice in Normal lines 1 and 2." & vbCrLf
                    End If
                    If .intNormalTrio(1, 3) = .intNormalTrio(2, 1) Or .intNormalTrio(1, 3) = .intNormalTrio(2, 2) Or .intNormalTrio(1, 3) = .intNormalTrio(2, 3) Or .intNormalTrio(1, 3) = .intNormalDuo(2, 1) Or .intNormalTrio(1, 3) = .intNormalDuo(2, 2) Then
                        CheckLinesFarmFullFarm = False
                        strT = strT & udtPlayer(.intNormalTrio(1, 3)).strName & " is used twice in Normal lines 1 and 2." & vbCrLf
                    End If
                    If .intNormalDuo(1, 1) = .intNormalTrio(2, 1) Or .intNormalDuo(1, 1) = .intNormalTrio(2, 2) Or .intNormalDuo(1, 1) = .intNormalTrio(2, 3) Or .intNormalDuo(1, 1) = .intNormalDuo(2, 1) Or .intNormalDuo(1, 1) = .intNormalDuo(2, 2) Then
                        CheckLinesFarmFullFarm = False
                        strT = strT & udtPlayer(.intNormalDuo(1, 1)).strName & " is used twice in Normal lines 1 and 2." & vbCrLf
                    End If
                    If .intNormalDuo(1, 2) = .intNormalTrio(2, 1) Or .intNormalDuo(1, 2) = .intNormalTrio(2, 2) Or .intNormalDuo(1, 2) = .intNormalTrio(2, 3) Or .intNormalDuo(1, 2) = .intNormalDuo(2, 1) Or .intNormalDuo(1, 2) = .intNormalDuo(2, 2) Then
                        CheckLinesFarmFullFarm = False
                        strT = strT & udtPlayer(.intNormalDuo(1, 2)).strName & " is used twice in Normal lines 1 and 2." & vbCrLf
                    End If
                End If
                If udtLeague.booBlockPlayerFromPlayingLines123 = True Then
                    If .intNormalTrio(1, 1) = .intNormalTrio(3, 1) Or .intNormalTrio(1, 1) = .intNormalTrio(3, 2) Or .intNormalTrio(1, 1) = .intNormalTrio(3, 3) Or .intNormalTrio(1, 1) = .intNormalDuo(3, 1) Or .intNormalTrio(1, 1) = .intNormalDuo(3, 2) Then
                        CheckLinesFarmFullFarm = False
                        strT = strT & udtPlayer(.intNormalTrio(1, 1)).strName & " is used twice in normal lines 1 and 3." & vbCrLf
                    End If
                    If .intNormalTrio(1, 2) = .intNormalTrio(3, 1) Or .intNormalTrio(1, 2) = .intNormalTrio(3, 2) Or .intNormalTrio(1, 2) = .intNormalTrio(3, 3) Or .intNormalTrio(1, 2) = .intNormalDuo(3, 1) Or .intNormalTrio(1, 2) = .intNormalDuo(3, 2) Then
                        CheckLinesFarmFullFarm = False
                        strT = strT & udtPlayer(.intNormalTrio(1, 2)).strName & " is used twice in normal lines 1 and 3." & vbCrLf
                    End If
                    If .intNormalTrio(1, 3) = .intNormalTrio(3, 1) Or .intNormalTrio(1, 3) = .intNormalTrio(3, 2) Or .intNormalTrio(1, 3) = .intNormalTrio(3, 3) Or .intNormalTrio(1, 3) = .intNormalDuo(3, 1) Or .intNormalTrio(1, 3) = .intNormalDuo(3, 2) Then
                        CheckLinesFarmFullFarm = False
                        strT = strT & udtPlayer(.intNormalTrio(1, 3)).strName & " is used twice in normal lines 1 and 3." & vbCrLf
                    End If
                    If .intNormalDuo(1, 1) = .intNormalTrio(3, 1) Or .intNormalDuo(1, 1) = .intNormalTrio(3, 2) Or .intNormalDuo(1, 1) = .intNormalTrio(3, 3) Or .intNormalDuo(1, 1) = .intNormalDuo(3, 1) Or .intNormalDuo(1, 1) = .intNormalDuo(3, 2) Then
                        CheckLinesFarmFullFarm = False
                        strT = strT & udtPlayer(.intNormalDuo(1, 1)).strName & " is used twice in normal lines 1 and 3." & vbCrLf
                    End If
                    If .intNormalDuo(1, 2) = .intNormalTrio(3, 1) Or .intNormalDuo(1, 2) = .intNormalTrio(3, 2) Or .intNormalDuo(1, 2) = .intNormalTrio(3, 3) Or .intNormalDuo(1, 2) = .intNormalDuo(3, 1) Or .intNormalDuo(1, 2) = .intNormalDuo(3, 2) Then
                        CheckLinesFarmFullFarm = False
                        strT = strT & udtPlayer(.intNormalDuo(1, 2)).strName & " is used twice in normal lines 1 and 3." & vbCrLf
                    End If
                    If .intNormalTrio(2, 1) = .intNormalTrio(3, 1) Or .intNormalTrio(2, 1) = .intNormalTrio(3, 2) Or .intNormalTrio(2, 1) = .intNormalTrio(3, 3) Or .intNormalTrio(2, 1) = .intNormalDuo(3, 1) Or .intNormalTrio(2, 1) = .intNormalDuo(3, 2) Then
                        CheckLinesFarmFullFarm = False
                        strT = strT & udtPlayer(.intNormalTrio(2, 1)).strName & " is used twice in normal lines 2 and 3." & vbCrLf
                    End If
                    If .intNormalTrio(2, 2) = .intNormalTrio(3, 1) Or .intNormalTrio(2, 2) = .intNormalTrio(3, 2) Or .intNormalTrio(2, 2) = .intNormalTrio(3, 3) Or .intNormalTrio(2, 2) = .intNormalDuo(3, 1) Or .intNormalTrio(2, 2) = .intNormalDuo(3, 2) Then
                        CheckLinesFarmFullFarm = False
                        strT = strT & udtPlayer(.intNormalTrio(2, 2)).strName & " is used twice in normal lines 2 and 3." & vbCrLf
                    End If
                    If .intNormalTrio(2, 3) = .intNormalTrio(3, 1) Or .intNormalTrio(2, 3) = .intNormalTrio(3, 2) Or .intNormalTrio(2, 3) = .intNormalTrio(3, 3) Or .intNormalTrio(2, 3) = .intNormalDuo(3, 1) Or .intNormalTrio(2, 3) = .intNormalDuo(3, 2) Then
                        CheckLinesFarmFullFarm = False
                        strT = strT & udtPlayer(.intNormalTrio(2, 3)).strName & " is used twice in normal lines 2 and 3." & vbCrLf
                    End If
                    If .intNormalDuo(2, 1) = .intNormalTrio(3, 1) Or .intNormalDuo(2, 1) = .intNormalTrio(3, 2) Or .intNormalDuo(2, 1) = .intNormalTrio(3, 3) Or .intNormalDuo(2, 1) = .intNormalDuo(3, 1) Or .intNormalDuo(2, 1) = .intNormalDuo(3, 2) Then
                        CheckLinesFarmFullFarm = False
                        strT = strT & udtPlayer(.intNormalDuo(2, 1)).strName & " is used twice in normal lines 2 and 3." & vbCrLf
                    End If
                    If .intNormalDuo(2, 2) = .intNormalTrio(3, 1) Or .intNormalDuo(2, 2) = .intNormalTrio(3, 2) Or .intNormalDuo(2, 2) = .intNormalTrio(3, 3) Or .intNormalDuo(2, 2) = .intNormalDuo(3, 1) Or .intNormalDuo(2, 2) = .intNormalDuo(3, 2) Then
                        CheckLinesFarmFullFarm = False
                        strT = strT & udtPlayer(.intNormalDuo(2, 2)).strName & " is used twice in normal lines 2 and 3." & vbCrLf
                    End If
                End If

                ' Special-team units come in pairs, i = 1 and 2. The PP unit has three Trio slots.
                ' PK, 4 vs 4 and the PK3 defense have two slots each, handled in the j loop below.
                ' The single PK3 Trio slot is checked after that loop.
                For i = 1 To 2
                    ' The PP unit is the only special-team unit with three Trio columns, so it
                    ' gets its own loop before the shared two-column loop.
                    For j = 1 To 3
                        ' Same zero, roster and fitness sequence as the even-strength slots, here
                        ' for the PP Trio.
                        If .intPPTrio(i, j) = 0 Then
                            ' As in the even-strength lines, an empty PP slot fails without a
                            ' wipe, since there is no player to remove.
                            CheckLinesFarmFullFarm = False
                            strT = strT & "PP line" & i & " " & strPosition(j) & " is empty." & vbCrLf
                        ElseIf udtPlayer(.intPPTrio(i, j)).intStatus(intDay) <> 1 Or udtPlayer(.intPPTrio(i, j)).intTeam <> intTeam Then
                            CheckLinesFarmFullFarm = False
                            ' The roster test reads intStatus at intDay, so a player can pass for
                            ' one game day and fail for another, depending on the day being
                            ' checked.
                            strT = strT & udtPlayer(.intPPTrio(i, j)).strName & " is not on Farm roster for this team." & vbCrLf
                            WipePlayerFromTeamLines(intTeam, .intPPTrio(i, j), intDay, False, WipePlayerFromTeamLinesType.Farm)
                        ElseIf udtPlayer(.intPPTrio(i, j)).sngCondition + sngLowestRecoveryRate * (intDay - 1) < 95 Or udtPlayer(.intPPTrio(i, j)).intSuspension >= intDay Then
                            CheckLinesFarmFullFarm = False
                            strT = strT & udtPlayer(.intPPTrio(i, j)).strName & " is injured or suspended." & vbCrLf
                            WipePlayerFromTeamLines(intTeam, .intPPTrio(i, j), intDay, False, WipePlayerFromTeamLinesType.Farm)
                        End If
                    Next

                    ' One loop over j = 1 to 2 serves six slot groups: PP defense, PK Trio, PK
                    ' defense, 4 vs 4 Trio, 4 vs 4 defense and PK3 defense.
                    For j = 1 To 2
                        ' The PP Duo check sits inside the shared j loop, so for each unit i the
                        ' six groups are checked column by column: column 1 of every group first,
                        ' then column 2.
                        If .intPPDuo(i, j) = 0 Then
                            CheckLinesFarmFullFarm = False
                            strT = strT & "PP line " & i & " Defense #" & j & " is empty." & vbCrLf
                        ElseIf udtPlayer(.intPPDuo(i, j)).intStatus(intDay) <> 1 Or udtPlayer(.intPPDuo(i, j)).intTeam <> intTeam Then
                            ' This is the same roster test as every skater slot. A PP Duo player
                            ' failing here is wiped before the PK slots of the same column are
                            ' read.
                            CheckLinesFarmFullFarm = False
                            strT = strT & udtPlayer(.intPPDuo(i, j)).strName & " is not on Farm roster for this team." & vbCrLf
                            WipePlayerFromTeamLines(intTeam, .intPPDuo(i, j), intDay, False, WipePlayerFromTeamLinesType.Farm)
                        ElseIf udtPlayer(.intPPDuo(i, j)).sngCondition + sngLowestRecoveryRate * (intDay - 1) < 95 Or udtPlayer(.intPPDuo(i, j)).intSuspension >= intDay Then
                            CheckLinesFarmFullFarm = False
                            strT = strT & udtPlayer(.intPPDuo(i, j)).strName & " is injured or suspended." & vbCrLf
                            WipePlayerFromTeamLines(intTeam, .intPPDuo(i, j), intDay, False, WipePlayerFromTeamLinesType.Farm)
                        End If

                        ' PK Trio has two slots per unit, so it shares the j = 1 to 2 loop.
                        If .intPKTrio(i, j) = 0 Then
                            CheckLinesFarmFullFarm = False
                            ' j only reaches 2 here, so only the first two entries of strPosition
                            ' ever appear in PK empty messages, and likewise for 4 vs 4.
                            strT = strT & "PK line " & i & " " & strPosition(j) & " is empty." & vbCrLf
                        ElseIf udtPlayer(.intPKTrio(i, j)).intStatus(intDay) <> 1 Or udtPlayer(.intPKTrio(i, j)).intTeam <> intTeam Then
                            ' PK Trio slots must pass the same status and team test as every other
                            ' slot. There is no separate rule for penalty-kill players.
                            CheckLinesFarmFullFarm = False
                            strT = strT & udtPlayer(.intPKTrio(i, j)).strName & " is not on Farm roster for this team." & vbCrLf
                            WipePlayerFromTeamLines(intTeam, .intPKTrio(i, j), intDay, False, WipePlayerFromTeamLinesType.Farm)
                        ElseIf udtPlayer(.intPKTrio(i, j)).sngCondition + sngLowestRecoveryRate * (intDay - 1) < 95 Or udtPlayer(.intPKTrio(i, j)).intSuspension >= intDay Then
                            CheckLinesFarmFullFarm = False
                            strT = strT & udtPlayer(.intPKTrio(i, j)).strName & " is injured or suspended." & vbCrLf
                            WipePlayerFromTeamLines(intTeam, .intPKTrio(i, j), intDay, False, WipePlayerFromTeamLinesType.Farm)
                        End If
                        ' The PK defense pair is checked right after the PK forwards for the same
                        ' column.
                        If .intPKDuo(i, j) = 0 Then
                            CheckLinesFarmFullFarm = False
                            strT = strT & "PK line " & i & " Defense #" & j & " is empty." & vbCrLf
                        ElseIf udtPlayer(.intPKDuo(i, j)).intStatus(intDay) <> 1 Or udtPlayer(.intPKDuo(i, j)).intTeam <> intTeam Then
                            CheckLinesFarmFullFarm = False
                            strT = strT & udtPlayer(.intPKDuo(i, j)).strName & " is not on Farm roster for this team." & vbCrLf
                            WipePlayerFromTeamLines(intTeam, .intPKDuo(i, j), intDay, False, WipePlayerFromTeamLinesType.Farm)
                        ElseIf udtPlayer(.intPKDuo(i, j)).sngCondition + sngLowestRecoveryRate * (intDay - 1) < 95 Or udtPlayer(.intPKDuo(i, j)).intSuspension >= intDay Then
                            CheckLinesFarmFullFarm = False
                            strT = strT & udtPlayer(.intPKDuo(i, j)).strName & " is injured or suspended." & vbCrLf
                            WipePlayerFromTeamLines(intTeam, .intPKDuo(i, j), intDay, False, WipePlayerFromTeamLinesType.Farm)
                        End If
                        ' 4 vs 4 Trio also has two slots per unit.
                        If .int44Trio(i, j) = 0 Then
                            CheckLinesFarmFullFarm = False
                            strT = strT & "4 vs 4 line " & i & " " & strPosition(j) & " is empty." & vbCrLf
                        ElseIf udtPlayer(.int44Trio(i, j)).intStatus(intDay) <> 1 Or udtPlayer(.int44Trio(i, j)).intTeam <> intTeam Then
                            ' 4 vs 4 forwards go through the same roster test.
                            CheckLinesFarmFullFarm = False
                            strT = strT & udtPlayer(.int44Trio(i, j)).strName & " is not on Farm roster for this team." & vbCrLf
                            WipePlayerFromTeamLines(intTeam, .int44Trio(i, j), intDay, False, WipePlayerFromTeamLinesType.Farm)
                        ElseIf udtPlayer(.int44Trio(i, j)).sngCondition + sngLowestRecoveryRate * (intDay - 1) < 95 Or udtPlayer(.int44Trio(i, j)).intSuspension >= intDay Then
                            CheckLinesFarmFullFarm = False
                            strT = strT & udtPlayer(.int44Trio(i, j)).strName & " is injured or suspended." & vbCrLf
                            WipePlayerFromTeamLines(intTeam, .int44Trio(i, j), intDay, False, WipePlayerFromTeamLinesType.Farm)
                        End If
                        ' The 4 vs 4 defense pair follows the 4 vs 4 forwards for each column.
                        If .int44Duo(i, j) = 0 Then
                            CheckLinesFarmFullFarm = False
                            strT = strT & "4 vs 4 line " & i & " Defense #" & j & " is empty." & vbCrLf
                        ElseIf udtPlayer(.int44Duo(i, j)).intStatus(intDay) <> 1 Or udtPlayer(.int44Duo(i, j)).intTeam <> intTeam Then
                            CheckLinesFarmFullFarm = False
                            strT = strT & udtPlayer(.int44Duo(i, j)).strName & " is not on Farm roster for this team." & vbCrLf
                            WipePlayerFromTeamLines(intTeam, .int44Duo(i, j), intDay, False, WipePlayerFromTeamLinesType.Farm)
                        ElseIf udtPlayer(.int44Duo(i, j)).sngCondition + sngLowestRecoveryRate * (intDay - 1) < 95 Or udtPlayer(.int44Duo(i, j)).intSuspension >= intDay Then
                            CheckLinesFarmFullFarm = False
                            strT = strT & udtPlayer(.int44Duo(i, j)).strName & " is injured or suspended." & vbCrLf
                            WipePlayerFromTeamLines(intTeam, .int44Duo(i, j), intDay, False, WipePlayerFromTeamLinesType.Farm)
                        End If
                        ' PK3 defense has two slots per unit; its single Trio slot follows the
                        ' loop.
                        If .intPK3Duo(i, j) = 0 Then
                            CheckLinesFarmFullFarm = False
                            strT = strT & "PK3 line " & i & " Defense #" & j & " is empty." & vbCrLf
                        ElseIf udtPlayer(.intPK3Duo(i, j)).intStatus(intDay) <> 1 Or udtPlayer(.intPK3Duo(i, j)).intTeam <> intTeam Then
                            ' Same two-part roster test for the PK3 defense columns.
                            CheckLinesFarmFullFarm = False
                            strT = strT & udtPlayer(.intPK3Duo(i, j)).strName & " is not on Farm roster for this team." & vbCrLf
                            WipePlayerFromTeamLines(intTeam, .intPK3Duo(i, j), intDay, False, WipePlayerFromTeamLinesType.Farm)
                        ElseIf udtPlayer(.intPK3Duo(i, j)).sngCondition + sngLowestRecoveryRate * (intDay - 1) < 95 Or udtPlayer(.intPK3Duo(i, j)).intSuspension >= intDay Then
                            CheckLinesFarmFullFarm = False
                            strT = strT & udtPlayer(.intPK3Duo(i, j)).strName & " is injured or suspended." & vbCrLf
                            WipePlayerFromTeamLines(intTeam, .intPK3Duo(i, j), intDay, False, WipePlayerFromTeamLinesType.Farm)
                        End If
                    Next

                    ' PK3 has one Trio slot per unit, so it is checked once per i, outside the j
                    ' loop.
                    If .intPK3Trio(i, 1) = 0 Then
                        ' The single PK3 forward slot is column 1, so its empty message always
                        ' uses strPosition(1).
                        CheckLinesFarmFullFarm = False
                        strT = strT & "PK3 line " & i & " " & strPosition(1) & " is empty." & vbCrLf
                    ElseIf udtPlayer(.intPK3Trio(i, 1)).intStatus(intDay) <> 1 Or udtPlayer(.intPK3Trio(i, 1)).intTeam <> intTeam Then
                        CheckLinesFarmFullFarm = False
                        strT = strT & udtPlayer(.intPK3Trio(i, 1)).strName & " is not on Farm roster for this team." & vbCrLf
                        ' The wipe for this slot runs after the whole j loop, so it follows every
                        ' other slot check of unit i.
                        WipePlayerFromTeamLines(intTeam, .intPK3Trio(i, 1), intDay, False, WipePlayerFromTeamLinesType.Farm)
                    ElseIf udtPlayer(.intPK3Trio(i, 1)).sngCondition + sngLowestRecoveryRate * (intDay - 1) < 95 Or udtPlayer(.intPK3Trio(i, 1)).intSuspension >= intDay Then
                        CheckLinesFarmFullFarm = False
                        strT = strT & udtPlayer(.intPK3Trio(i, 1)).strName & " is injured or suspended." & vbCrLf
                        WipePlayerFromTeamLines(intTeam, .intPK3Trio(i, 1), intDay, False, WipePlayerFromTeamLinesType.Farm)
                    End If

                    ' Pairwise duplicate checks inside each special-team unit: five slots for PP,
                    ' four for PK and 4 vs 4, three for PK3.
                    If .intPPTrio(i, 1) = .intPPTrio(i, 2) Or .intPPTrio(i, 1) = .intPPTrio(i, 3) Or .intPPTrio(i, 1) = .intPPDuo(i, 1) Or .intPPTrio(i, 1) = .intPPDuo(i, 2) Then
                        ' These unit comparisons run after all slot checks for unit i, so they
                        ' read the unit after any wipes above. PP has five slots and ten
                        ' comparisons, in the same pattern as the even-strength lines.
                        CheckLinesFarmFullFarm = False
                        strT = strT & udtPlayer(.intPPTrio(i, 1)).strName & " is used twice in PP line#" & i & vbCrLf
                    End If
                    If .intPPTrio(i, 2) = .intPPTrio(i, 3) Or .intPPTrio(i, 2) = .intPPDuo(i, 1) Or .intPPTrio(i, 2) = .intPPDuo(i, 2) Then
                        CheckLinesFarmFullFarm = False
                        strT = strT & udtPlayer(.intPPTrio(i, 2)).strName & " is used twice in PP line#" & i & vbCrLf
                    End If
                    If .intPPTrio(i, 3) = .intPPDuo(i, 1) Or .intPPTrio(i, 3) = .intPPDuo(i, 2) Then
                        CheckLinesFarmFullFarm = False
                        strT = strT & udtPlayer(.intPPTrio(i, 3)).strName & " is used twice in PP line#" & i & vbCrLf
                    End If
                    If .intPPDuo(i, 1) = .intPPDuo(i, 2) Then
                        CheckLinesFarmFullFarm = False
                        strT = strT & udtPlayer(.intPPDuo(i, 1)).strName & " is used twice PP in line#" & i & vbCrLf
                    End If

                    ' PK has two Trio and two Duo slots, so six comparisons cover the unit: three
                    ' here, two in the next statement and one in the last.
                    If .intPKTrio(i, 1) = .intPKTrio(i, 2) Or .intPKTrio(i, 1) = .intPKDuo(i, 1) Or .intPKTrio(i, 1) = .intPKDuo(i, 2) Then
                        CheckLinesFarmFullFarm = False
                        strT = strT & udtPlayer(.intPKTrio(i, 1)).strName & " is used twice in PK line#" & i & vbCrLf
                    End If
                    If .intPKTrio(i, 2) = .intPKDuo(i, 1) Or .intPKTrio(i, 2) = .intPKDuo(i, 2) Then
                        CheckLinesFarmFullFarm = False
                        strT = strT & udtPlayer(.intPKTrio(i, 2)).strName & " is used twice in PK line#" & i & vbCrLf
                    End If
                    If .intPKDuo(i, 1) = .intPKDuo(i, 2) Then
                        CheckLinesFarmFullFarm = False
                        strT = strT & udtPlayer(.intPKDuo(i, 1)).strName & " is used twice PK in line#" & i & vbCrLf
                    End If

                    ' 4 vs 4 has the same four-slot shape as PK and the same six comparisons.
                    If .int44Trio(i, 1) = .int44Trio(i, 2) Or .int44Trio(i, 1) = .int44Duo(i, 1) Or .int44Trio(i, 1) = .int44Duo(i, 2) Then
                        CheckLinesFarmFullFarm = False
                        strT = strT & udtPlayer(.int44Trio(i, 1)).strName & " is used twice in 4 vs 4 line#" & i & vbCrLf
                    End If
                    If .int44Trio(i, 2) = .int44Duo(i, 1) Or .int44Trio(i, 2) = .int44Duo(i, 2) Then
                        CheckLinesFarmFullFarm = False
                        strT = strT & udtPlayer(.int44Trio(i, 2)).strName & " is used twice in 4 vs 4 line#" & i & vbCrLf
                    End If
                    If .int44Duo(i, 1) = .int44Duo(i, 2) Then
                        CheckLinesFarmFullFarm = False
                        strT = strT & udtPlayer(.int44Duo(i, 1)).strName & " is used twice 4 vs 4 in line#" & i & vbCrLf
                    End If

                    ' PK3 has three slots, one forward and two defense, giving three comparisons
                    ' across these two statements.
                    If .intPK3Trio(i, 1) = .intPK3Duo(i, 1) Or .intPK3Trio(i, 1) = .intPK3Duo(i, 2) Then
                        CheckLinesFarmFullFarm = False
                        strT = strT & udtPlayer(.intPK3Trio(i, 1)).strName & " is used twice in PK3 line#" & i & vbCrLf
                    End If
                    If .intPK3Duo(i, 1) = .intPK3Duo(i, 2) Then
                        CheckLinesFarmFullFarm = False
                        strT = strT & udtPlayer(.intPK3Duo(i, 1)).strName & " is used twice PK3 in line#" & i & vbCrLf
                    End If
                Next

                ' A single option covers unit 1 against unit 2 for PP, PK, 4 vs 4 and PK3 alike.
                ' When it is off, a player may appear in both units of any of them.
                If udtLeague.booBlockPlayerFromPlayingLines1inPPPK = True Then
                    ' Each of the five PP slots of unit 1 is compared with all five slots of unit
                    ' 2, 25 comparisons in all. They run after both units have gone through their
                    ' slot and in-unit checks in the loop above.
                    If .intPPTrio(1, 1) = .intPPTrio(2, 1) Or .intPPTrio(1, 1) = .intPPTrio(2, 2) Or .intPPTrio(1, 1) = .intPPTrio(2, 3) Or .intPPTrio(1, 1) = .intPPDuo(2, 1) Or .intPPTrio(1, 1) = .intPPDuo(2, 2) Then
                        CheckLinesFarmFullFarm = False
                        strT = strT & udtPlayer(.intPPTrio(1, 1)).strName & " is used twice in PP lines 1 and 2." & vbCrLf
                    End If
                    If .intPPTrio(1, 2) = .intPPTrio(2, 1) Or .intPPTrio(1, 2) = .intPPTrio(2, 2) Or .intPPTrio(1, 2) = .intPPTrio(2, 3) Or .intPPTrio(1, 2) = .intPPDuo(2, 1) Or .intPPTrio(1, 2) = .intPPDuo(2, 2) Then
                        CheckLinesFarmFullFarm = False
                        strT = strT & udtPlayer(.intPPTrio(1, 2)).strName & " is used twice in PP lines 1 and 2." & vbCrLf
                    End If
                    If .intPPTrio(1, 3) = .intPPTrio(2, 1) Or .intPPTrio(1, 3) = .intPPTrio(2, 2) Or .intPPTrio(1, 3) = .intPPTrio(2, 3) Or .intPPTrio(1, 3) = .intPPDuo(2, 1) Or .intPPTrio(1, 3) = .intPPDuo(2, 2) Then
                        CheckLinesFarmFullFarm = False
                        strT = strT & udtPlayer(.intPPTrio(1, 3)).strName & " is used twice in PP lines 1 and 2." & vbCrLf
                    End If
                    If .intPPDuo(1, 1) = .intPPTrio(2, 1) Or .intPPDuo(1, 1) = .intPPTrio(2, 2) Or .intPPDuo(1, 1) = .intPPTrio(2, 3) Or .intPPDuo(1, 1) = .intPPDuo(2, 1) Or .intPPDuo(1, 1) = .intPPDuo(2, 2) Then
                        CheckLinesFarmFullFarm = False
                        strT = strT & udtPlayer(.intPPDuo(1, 1)).strName & " is used twice in PP lines 1 and 2." & vbCrLf
                    End If
                    If .intPPDuo(1, 2) = .intPPTrio(2, 1) Or .intPPDuo(1, 2) = .intPPTrio(2, 2) Or .intPPDuo(1, 2) = .intPPTrio(2, 3) Or .intPPDuo(1, 2) = .intPPDuo(2, 1) Or .intPPDuo(1, 2) = .intPPDuo(2, 2) Then
                        CheckLinesFarmFullFarm = False
                        strT = strT & udtPlayer(.intPPDuo(1, 2)).strName & " is used twice in PP lines 1 and 2." & vbCrLf
                    End If

                    ' PK units have four slots each, so unit 1 against unit 2 takes 16 comparisons
                    ' over these four statements.
                    If .intPKTrio(1, 1) = .intPKTrio(2, 1) Or .intPKTrio(1, 1) = .intPKTrio(2, 2) Or .intPKTrio(1, 1) = .intPKDuo(2, 1) Or .intPKTrio(1, 1) = .intPKDuo(2, 2) Then
                        CheckLinesFarmFullFarm = False
                        strT = strT & udtPlayer(.intPKTrio(1, 1)).strName & " is used twice in PK lines 1 and 2." & vbCrLf
                    End If
                    If .intPKTrio(1, 2) = .intPKTrio(2, 1) Or .intPKTrio(1, 2) = .intPKTrio(2, 2) Or .intPKTrio(1, 2) = .intPKDuo(2, 1) Or .intPKTrio(1, 2) = .intPKDuo(2, 2) Then
                        CheckLinesFarmFullFarm = False
                        strT = strT & udtPlayer(.intPKTrio(1, 2)).strName & " is used twice in PK lines 1 and 2." & vbCrLf
                    End If

                    If .intPKDuo(1, 1) = .intPKTrio(2, 1) Or .intPKDuo(1, 1) = .intPKTrio(2, 2) Or .intPKDuo(1, 1) = .intPKDuo(2, 1) Or .intPKDuo(1, 1) = .intPKDuo(2, 2) Then
                        CheckLinesFarmFullFarm = False
                        strT = strT & udtPlayer(.intPKDuo(1, 1)).strName & " is used twice in PK lines 1 and 2." & vbCrLf
                    End If
                    If .intPKDuo(1, 2) = .intPKTrio(2, 1) Or .intPKDuo(1, 2) = .intPKTrio(2, 2) Or .intPKDuo(1, 2) = .intPKDuo(2, 1) Or .intPKDuo(1, 2) = .intPKDuo(2, 2) Then
                        CheckLinesFarmFullFarm = False
                        strT = strT & udtPlayer(.intPKDuo(1, 2)).strName & " is used twice in PK lines 1 and 2." & vbCrLf
                    End If

                    ' 4 vs 4 follows the same 16-comparison pattern as PK.
                    If .int44Trio(1, 1) = .int44Trio(2, 1) Or .int44Trio(1, 1) = .int44Trio(2, 2) Or .int44Trio(1, 1) = .int44Duo(2, 1) Or .int44Trio(1, 1) = .int44Duo(2, 2) Then
                        CheckLinesFarmFullFarm = False
                        strT = strT & udtPlayer(.int44Trio(1, 1)).strName & " is used twice in 4vs4 lines 1 and 2." & vbCrLf
                    End If
                    If .int44Trio(1, 2) = .int44Trio(2, 1) Or .int44Trio(1, 2) = .int44Trio(2, 2) Or .int44Trio(1, 2) = .int44Duo(2, 1) Or .int44Trio(1, 2) = .int44Duo(2, 2) Then
                        CheckLinesFarmFullFarm = False
                        strT = strT & udtPlayer(.int44Trio(1, 2)).strName & " is used twice in 4vs4 lines 1 and 2." & vbCrLf
                    End If

                    If .int44Duo(1, 1) = .int44Trio(2, 1) Or .int44Duo(1, 1) = .int44Trio(2, 2) Or .int44Duo(1, 1) = .int44Duo(2, 1) Or .int44Duo(1, 1) = .int44Duo(2, 2) Then
                        CheckLinesFarmFullFarm = False
                        strT = strT & udtPlayer(.int44Duo(1, 1)).strName & " is used twice in 4vs4 lines 1 and 2." & vbCrLf
                    End If
                    If .int44Duo(1, 2) = .int44Trio(2, 1) Or .int44Duo(1, 2) = .int44Trio(2, 2) Or .int44Duo(1, 2) = .int44Duo(2, 1) Or .int44Duo(1, 2) = .int44Duo(2, 2) Then
                        CheckLinesFarmFullFarm = False
                        strT = strT & udtPlayer(.int44Duo(1, 2)).strName & " is used twice in 4vs4 lines 1 and 2." & vbCrLf
                    End If

                    ' PK3 units have three slots each, giving nine comparisons. The single forward
                    ' slot is column 1 in both units.
                    If .intPK3Trio(1, 1) = .intPK3Trio(2, 1) Or .intPK3Trio(1, 1) = .intPK3Duo(2, 1) Or .intPK3Trio(1, 1) = .intPK3Duo(2, 2) Then
                        CheckLinesFarmFullFarm = False
                        strT = strT & udtPlayer(.intPK3Trio(1, 1)).strName & " is used twice in PK3 lines 1 and 2." & vbCrLf
                    End If
                    If .intPK3Duo(1, 1) = .intPK3Trio(2, 1) Or .intPK3Duo(1, 1) = .intPK3Duo(2, 1) Or .intPK3Duo(1, 1) = .intPK3Duo(2, 2) Then
                        CheckLinesFarmFullFarm = False
                        strT = strT & udtPlayer(.intPK3Duo(1, 1)).strName & " is used twice in PK3 lines 1 and 2." & vbCrLf
                    End If
                    If .intPK3Duo(1, 2) = .intPK3Trio(2, 1) Or .intPK3Duo(1, 2) = .intPK3Duo(2, 1) Or .intPK3Duo(1, 2) = .intPK3Duo(2, 2) Then
                        CheckLinesFarmFullFarm = False
                        strT = strT & udtPlayer(.intPK3Duo(1, 2)).strName & " is used twice in PK3 lines 1 and 2." & vbCrLf
                    End If
                End If

                ' The last-minute offensive and defensive lines each have three Trio and two Duo
                ' slots. They are never compared with each other or with the regular lines, so one
                ' player may appear in both.
                For j = 1 To 3
                    ' The offensive and defensive last-minute Trio slots are checked side by side
                    ' in one loop, offensive first for each column j.
                    If .intLastMinOffTrio(j) = 0 Then
                        CheckLinesFarmFullFarm = False
                        ' The message has no line number because there is only one last-minute
                        ' offensive line. j only picks the position name.
                        strT = strT & "LastMinOff line " & strPosition(j) & " is empty." & vbCrLf
                    ElseIf udtPlayer(.intLastMinOffTrio(j)).intStatus(intDay) <> 1 Or udtPlayer(.intLastMinOffTrio(j)).intTeam <> intTeam Then
                        CheckLinesFarmFullFarm = False
                        strT = strT & udtPlayer(.intLastMinOffTrio(j)).strName & " is not on Farm roster for this team." & vbCrLf
                        ' A last-minute player who fails is wiped with the Farm type, like any
                        ' other slot. The offensive and defensive lines are treated alike.
                        WipePlayerFromTeamLines(intTeam, .intLastMinOffTrio(j), intDay, False, WipePlayerFromTeamLinesType.Farm)
                    ElseIf udtPlayer(.intLastMinOffTrio(j)).sngCondition + sngLowestRecoveryRate * (intDay - 1) < 95 Or udtPlayer(.intLastMinOffTrio(j)).intSuspension >= intDay Then
                        CheckLinesFarmFullFarm = False
                        strT = strT & udtPlayer(.intLastMinOffTrio(j)).strName & " is injured or suspended." & vbCrLf
                        WipePlayerFromTeamLines(intTeam, .intLastMinOffTrio(j), intDay, False, WipePlayerFromTeamLinesType.Farm)
                    End If
                    If .intLastMinDefTrio(j) = 0 Then
                        CheckLinesFarmFullFarm = False
                        strT = strT & "LastMinDef line " & strPosition(j) & " is empty." & vbCrLf
                    ElseIf udtPlayer(.intLastMinDefTrio(j)).intStatus(intDay) <> 1 Or udtPlayer(.intLastMinDefTrio(j)).intTeam <> intTeam Then
                        CheckLinesFarmFullFarm = False
                        strT = strT & udtPlayer(.intLastMinDefTrio(j)).strName & " is not on Farm roster for this team." & vbCrLf
                        WipePlayerFromTeamLines(intTeam, .intLastMinDefTrio(j), intDay, False, WipePlayerFromTeamLinesType.Farm)
                    ElseIf udtPlayer(.intLastMinDefTrio(j)).sngCondition + sngLowestRecoveryRate * (intDay - 1) < 95 Or udtPlayer(.intLastMinDefTrio(j)).intSuspension >= intDay Then
                        CheckLinesFarmFullFarm = False
                        strT = strT & udtPlayer(.intLastMinDefTrio(j)).strName & " is injured or suspended." & vbCrLf
                        WipePlayerFromTeamLines(intTeam, .intLastMinDefTrio(j), intDay, False, WipePlayerFromTeamLinesType.Farm)
                    End If
                Next
                ' The two Duo columns, offensive and defensive, share one loop like the Trio
                ' columns above.
                For j = 1 To 2
                    If .intLastMinOffDuo(j) = 0 Then
                        CheckLinesFarmFullFarm = False
                        ' Neither Duo empty message includes j, so two empty last-minute Duo slots
                        ' give two identical lines in strT.
                        strT &= "LastMinOff line Defense is empty." & vbCrLf
                    ElseIf udtPlayer(.intLastMinOffDuo(j)).intStatus(intDay) <> 1 Or udtPlayer(.intLastMinOffDuo(j)).intTeam <> intTeam Then
                        CheckLinesFarmFullFarm = False
                        strT = strT & udtPlayer(.intLastMinOffDuo(j)).strName & " is not on Farm roster for this team." & vbCrLf
                        WipePlayerFromTeamLines(intTeam, .intLastMinOffDuo(j), intDay, False, WipePlayerFromTeamLinesType.Farm)
                    ElseIf udtPlayer(.intLastMinOffDuo(j)).sngCondition + sngLowestRecoveryRate * (intDay - 1) < 95 Or udtPlayer(.intLastMinOffDuo(j)).intSuspension >= intDay Then
                        CheckLinesFarmFullFarm = False
                        strT = strT & udtPlayer(.intLastMinOffDuo(j)).strName & " is injured or suspended." & vbCrLf
                        WipePlayerFromTeamLines(intTeam, .intLastMinOffDuo(j), intDay, False, WipePlayerFromTeamLinesType.Farm)
                    End If
                    If .intLastMinDefDuo(j) = 0 Then
                        CheckLinesFarmFullFarm = False
                        strT &= "LastMinDef line Defense is empty." & vbCrLf
                    ElseIf udtPlayer(.intLastMinDefDuo(j)).intStatus(intDay) <> 1 Or udtPlayer(.intLastMinDefDuo(j)).intTeam <> intTeam Then
                        CheckLinesFarmFullFarm = False
                        strT = strT & udtPlayer(.intLastMinDefDuo(j)).strName & " is not on Farm roster for this team." & vbCrLf
                        WipePlayerFromTeamLines(intTeam, .intLastMinDefDuo(j), intDay, False, WipePlayerFromTeamLinesType.Farm)
                    ElseIf udtPlayer(.intLastMinDefDuo(j)).sngCondition + sngLowestRecoveryRate * (intDay - 1) < 95 Or udtPlayer(.intLastMinDefDuo(j)).intSuspension >= intDay Then
                        CheckLinesFarmFullFarm = False
                        strT = strT & udtPlayer(.intLastMinDefDuo(j)).strName & " is injured or suspended." & vbCrLf
                        WipePlayerFromTeamLines(intTeam, .intLastMinDefDuo(j), intDay, False, WipePlayerFromTeamLinesType.Farm)
                    End If
                Next

                ' Pairwise duplicates inside the last-minute offensive line: ten comparisons for
                ' five slots.
                If .intLastMinOffTrio(1) = .intLastMinOffTrio(2) Or .intLastMinOffTrio(1) = .intLastMinOffTrio(3) Or .intLastMinOffTrio(1) = .intLastMinOffDuo(1) Or .intLastMinOffTrio(1) = .intLastMinOffDuo(2) Then
                    ' These comparisons run after every last-minute slot check and wipe, so they
                    ' see the line after any removals.
                    CheckLinesFarmFullFarm = False
                    strT = strT & udtPlayer(.intLastMinOffTrio(1)).strName & " is used twice in LastMinOff line" & vbCrLf
                End If
                If .intLastMinOffTrio(2) = .intLastMinOffTrio(3) Or .intLastMinOffTrio(2) = .intLastMinOffDuo(1) Or .intLastMinOffTrio(2) = .intLastMinOffDuo(2) Then
                    CheckLinesFarmFullFarm = False
                    strT = strT & udtPlayer(.intLastMinOffTrio(2)).strName & " is used twice in LastMinOff line" & vbCrLf
                End If
                If .intLastMinOffTrio(3) = .intLastMinOffDuo(1) Or .intLastMinOffTrio(3) = .intLastMinOffDuo(2) Then
                    CheckLinesFarmFullFarm = False
                    strT = strT & udtPlayer(.intLastMinOffTrio(3)).strName & " is used twice in LastMinOff line" & vbCrLf
                End If
                If .intLastMinOffDuo(1) = .intLastMinOffDuo(2) Then
                    CheckLinesFarmFullFarm = False
                    strT = strT & udtPlayer(.intLastMinOffDuo(1)).strName & " is used twice in LastMinOff line" & vbCrLf
                End If

                ' Same pairwise comparison for the last-minute defensive line.
                If .intLastMinDefTrio(1) = .intLastMinDefTrio(2) Or .intLastMinDefTrio(1) = .intLastMinDefTrio(3) Or .intLastMinDefTrio(1) = .intLastMinDefDuo(1) Or .intLastMinDefTrio(1) = .intLastMinDefDuo(2) Then
                    ' The defensive line gets the same ten comparisons as the offensive line,
                    ' reported under its own name.
                    CheckLinesFarmFullFarm = False
                    strT = strT & udtPlayer(.intLastMinDefTrio(1)).strName & " is used twice in LastMinDef line" & vbCrLf
                End If
                If .intLastMinDefTrio(2) = .intLastMinDefTrio(3) Or .intLastMinDefTrio(2) = .intLastMinDefDuo(1) Or .intLastMinDefTrio(2) = .intLastMinDefDuo(2) Then
                    CheckLinesFarmFullFarm = False
                    strT = strT & udtPlayer(.intLastMinDefTrio(2)).strName & " is used twice in LastMinDef line" & vbCrLf
                End If
                If .intLastMinDefTrio(3) = .intLastMinDefDuo(1) Or .intLastMinDefTrio(3) = .intLastMinDefDuo(2) Then
                    CheckLinesFarmFullFarm = False
                    strT = strT & udtPlayer(.intLastMinDefTrio(3)).strName & " is used twice in LastMinDef line" & vbCrLf
                End If
                If .intLastMinDefDuo(1) = .intLastMinDefDuo(2) Then
                    CheckLinesFarmFullFarm = False
                    strT = strT & udtPlayer(.intLastMinDefDuo(1)).strName & " is used twice in LastMinDef line" & vbCrLf
                End If

                ' Extra forward and extra defense slots run 0 to 5, and every one is required.
                For i = 0 To 5
                    ' Index 0 is included, so six extra forwards are required. An empty slot 0
                    ' fails with "Extra Forward #0 is empty."
                    If .intExtraForward(i) = 0 Then
                        CheckLinesFarmFullFarm = False
                        strT = strT & "Extra Forward #" & i & " is empty." & vbCrLf
                    ElseIf udtPlayer(.intExtraForward(i)).intStatus(intDay) <> 1 Or udtPlayer(.intExtraForward(i)).intTeam <> intTeam Then
                        CheckLinesFarmFullFarm = False
                        strT = strT & udtPlayer(.intExtraForward(i)).strName & " is not on Farm roster for this team." & vbCrLf
                        ' Extra slots are wiped on failure just like line slots.
                        WipePlayerFromTeamLines(intTeam, .intExtraForward(i), intDay, False, WipePlayerFromTeamLinesType.Farm)
                    ElseIf udtPlayer(.intExtraForward(i)).sngCondition + sngLowestRecoveryRate * (intDay - 1) < 95 Or udtPlayer(.intExtraForward(i)).intSuspension >= intDay Then
                        CheckLinesFarmFullFarm = False
                        strT = strT & udtPlayer(.intExtraForward(i)).strName & " is injured or suspended." & vbCrLf
                        WipePlayerFromTeamLines(intTeam, .intExtraForward(i), intDay, False, WipePlayerFromTeamLinesType.Farm)
                    End If
                    ' The six extra defense slots, also indexes 0 to 5, are required the same way.
                    If .intExtraDefense(i) = 0 Then
                        CheckLinesFarmFullFarm = False
                        strT = strT & "Extra Defense #" & i & " is empty." & vbCrLf
                    ElseIf udtPlayer(.intExtraDefense(i)).intStatus(intDay) <> 1 Or udtPlayer(.intExtraDefense(i)).intTeam <> intTeam Then
                        CheckLinesFarmFullFarm = False
                        strT = strT & udtPlayer(.intExtraDefense(i)).strName & " is not on Farm roster for this team." & vbCrLf
                        WipePlayerFromTeamLines(intTeam, .intExtraDefense(i), intDay, False, WipePlayerFromTeamLinesType.Farm)
                    ElseIf udtPlayer(.intExtraDefense(i)).sngCondition + sngLowestRecoveryRate * (intDay - 1) < 95 Or udtPlayer(.intExtraDefense(i)).intSuspension >= intDay Then
                        CheckLinesFarmFullFarm = False
                        strT = strT & udtPlayer(.intExtraDefense(i)).strName & " is injured or suspended." & vbCrLf
                        WipePlayerFromTeamLines(intTeam, .intExtraDefense(i), intDay, False, WipePlayerFromTeamLinesType.Farm)
                    End If
                    ' Penalty shot slots run 1 to 5, so index 0 is skipped for them.
                    If i <> 0 Then
                        ' For each i from 1 to 5, the penalty shot slot is checked in the same
                        ' pass as the extra forward and extra defense of that index.
                        If .intPenaltyShot(i) = 0 Then
                            CheckLinesFarmFullFarm = False
                            strT = strT & "Penalty Shot Player #" & i & " is empty." & vbCrLf
                        ElseIf udtPlayer(.intPenaltyShot(i)).intStatus(intDay) <> 1 Or udtPlayer(.intPenaltyShot(i)).intTeam <> intTeam Then
                            CheckLinesFarmFullFarm = False
                            strT = strT & udtPlayer(.intPenaltyShot(i)).strName & " is not on Farm roster for this team." & vbCrLf
                            ' Penalty shooters are wiped on failure too, like every skater slot in
                            ' this function.
                            WipePlayerFromTeamLines(intTeam, .intPenaltyShot(i), intDay, False, WipePlayerFromTeamLinesType.Farm)
                        ElseIf udtPlayer(.intPenaltyShot(i)).sngCondition + sngLowestRecoveryRate * (intDay - 1) < 95 Or udtPlayer(.intPenaltyShot(i)).intSuspension >= intDay Then
                            CheckLinesFarmFullFarm = False
                            strT = strT & udtPlayer(.intPenaltyShot(i)).strName & " is injured or suspended." & vbCrLf
                            WipePlayerFromTeamLines(intTeam, .intPenaltyShot(i), intDay, False, WipePlayerFromTeamLinesType.Farm)
                        End If
                    End If
                Next
                ' Extra forwards are compared in two groups: slots 1 to 3, reported as Normal, and
                ' slots 4 and 5, reported as PP. Slot 0 takes part in neither comparison.
                If .intExtraForward(1) = .intExtraForward(2) Or .intExtraForward(1) = .intExtraForward(3) Then
                    ' Only slots 1, 2 and 3 are compared here: slot 1 with 2 and 3, then slot 2
                    ' with 3 below, three comparisons. A player may fill slot 0 and also one of
                    ' slots 1 to 5 without any duplicate message.
                    CheckLinesFarmFullFarm = False
                    strT = strT & udtPlayer(.intExtraForward(1)).strName & " is used twice in Extra Forward Normal" & vbCrLf
                End If
                If .intExtraForward(2) = .intExtraForward(3) Then
                    CheckLinesFarmFullFarm = False
                    strT = strT & udtPlayer(.intExtraForward(2)).strName & " is used twice in Extra Forward Normal" & vbCrLf
                End If
                ' Slots 4 and 5 form a separate pair. A player may sit in slot 1 and slot 4
                ' without any message, since the two groups are never compared with each other.
                If .intExtraForward(4) = .intExtraForward(5) Then
                    CheckLinesFarmFullFarm = False
                    strT = strT & udtPlayer(.intExtraForward(4)).strName & " is used twice in Extra Forward PP" & vbCrLf
                End If
                ' Extra defense slots 1 to 3 form the Normal group, and slots 0 and 5 form the PK
                ' pair. Slot 4 takes part in neither comparison.
                If .intExtraDefense(1) = .intExtraDefense(2) Or .intExtraDefense(1) = .intExtraDefense(3) Then
                    ' The extra defense slots 1 to 3 get the same three comparisons as the extra
                    ' forwards.
                    CheckLinesFarmFullFarm = False
                    strT = strT & udtPlayer(.intExtraDefense(1)).strName & " is used twice in Extra Defense Normal" & vbCrLf
                End If
                If .intExtraDefense(2) = .intExtraDefense(3) Then
                    CheckLinesFarmFullFarm = False
                    strT = strT & udtPlayer(.intExtraDefense(2)).strName & " is used twice in Extra Defense Normal" & vbCrLf
                End If
                ' Here slot 0 is paired with slot 5, unlike the extra forwards, where slot 0 takes
                ' no part.
                If .intExtraDefense(0) = .intExtraDefense(5) Then
                    CheckLinesFarmFullFarm = False
                    strT = strT & udtPlayer(.intExtraDefense(0)).strName & " is used twice in Extra Defense PK" & vbCrLf
                End If

                ' All five penalty shooters must differ, compared pairwise.
                If .intPenaltyShot(1) = .intPenaltyShot(2) Or .intPenaltyShot(1) = .intPenaltyShot(3) Or .intPenaltyShot(1) = .intPenaltyShot(4) Or .intPenaltyShot(1) = .intPenaltyShot(5) Then
                    ' Ten comparisons cover the five slots. Penalty shooters are never compared
                    ' with any other group, so one player may also appear in a line or an extra
                    ' slot.
                    CheckLinesFarmFullFarm = False
                    strT = strT & udtPlayer(.intPenaltyShot(1)).strName & " is used twice in Extra Penalty Shot" & vbCrLf
                End If
                If .intPenaltyShot(2) = .intPenaltyShot(3) Or .intPenaltyShot(2) = .intPenaltyShot(4) Or .intPenaltyShot(2) = .intPenaltyShot(5) Then
                    CheckLinesFarmFullFarm = False
                    strT = strT & udtPlayer(.intPenaltyShot(2)).strName & " is used twice in Extra Penalty Shot" & vbCrLf
                End If
                If .intPenaltyShot(3) = .intPenaltyShot(4) Or .intPenaltyShot(3) = .intPenaltyShot(5) Then
                    CheckLinesFarmFullFarm = False
                    strT = strT & udtPlayer(.intPenaltyShot(3)).strName & " is used twice in Extra Penalty Shot" & vbCrLf
                End If
                If .intPenaltyShot(4) = .intPenaltyShot(5) Then
                    CheckLinesFarmFullFarm = False
                    strT = strT & udtPlayer(.intPenaltyShot(4)).strName & " is used twice in Extra Penalty Shot" & vbCrLf
                End If

                ' Overtime lines are checked only when the league uses custom farm OT lines.
                ' Otherwise the OT slots are ignored, whatever they hold.
                If udtLeague.booFarmCustomOTLines = True Then
                    ' All ten forward slots are visited whatever intFarmMinForward is. The minimum
                    ' only decides whether an empty slot counts as an error.
                    For i = 1 To 10
                        ' Because of the ElseIf chain, a zero slot never reaches the roster or
                        ' fitness tests. An optional empty slot produces no message and no wipe.
                        If .intOTForward(i) = 0 Then
                            ' Forward slots up to intFarmMinForward are required, and slots beyond
                            ' it may stay empty without error. With intFarmMinForward = 8, slots 9
                            ' and 10 are optional.
                            If i <= udtLeague.intFarmMinForward Then
                                ' With intFarmMinForward at 10, every slot is required. At 0 none
                                ' is, and an all-empty set adds no empty-slot message here.
                                CheckLinesFarmFullFarm = False
                                strT = strT & "OT Forward #" & i & " is empty." & vbCrLf
                            End If
                        ElseIf udtPlayer(.intOTForward(i)).intStatus(intDay) <> 1 Or udtPlayer(.intOTForward(i)).intTeam <> intTeam Then
                            CheckLinesFarmFullFarm = False
                            strT = strT & udtPlayer(.intOTForward(i)).strName & " is not on Farm roster for this team." & vbCrLf
                            ' A filled slot beyond the minimum is tested like a required one: it
                            ' must still hold a fit player on this team's farm roster.
                            WipePlayerFromTeamLines(intTeam, .intOTForward(i), intDay, False, WipePlayerFromTeamLinesType.Farm)
                        ElseIf udtPlayer(.intOTForward(i)).sngCondition + sngLowestRecoveryRate * (intDay - 1) < 95 Or udtPlayer(.intOTForward(i)).intSuspension >= intDay Then
                            CheckLinesFarmFullFarm = False
                            strT = strT & udtPlayer(.intOTForward(i)).strName & " is injured or suspended." & vbCrLf
                            ' Only filled OT slots reach this fitness test, required or not.
                            WipePlayerFromTeamLines(intTeam, .intOTForward(i), intDay, False, WipePlayerFromTeamLinesType.Farm)
                        End If
                    Next
                    ' Slots 1 to 6 are always compared with each other.
                    If .intOTForward(1) = .intOTForward(2) Or .intOTForward(1) = .intOTForward(3) Or .intOTForward(1) = .intOTForward(4) Or .intOTForward(1) = .intOTForward(5) Or .intOTForward(1) = .intOTForward(6) Then
                        CheckLinesFarmFullFarm = False
                        strT = strT & udtPlayer(.intOTForward(1)).strName & " is used twice in OT Forward" & vbCrLf
                    End If
                    If .intOTForward(2) = .intOTForward(3) Or .intOTForward(2) = .intOTForward(4) Or .intOTForward(2) = .intOTForward(5) Or .intOTForward(2) = .intOTForward(6) Then
                        CheckLinesFarmFullFarm = False
                        strT = strT & udtPlayer(.intOTForward(2)).strName & " is used twice in OT Forward" & vbCrLf
                    End If
                    If .intOTForward(3) = .intOTForward(4) Or .intOTForward(3) = .intOTForward(5) Or .intOTForward(3) = .intOTForward(6) Then
                        CheckLinesFarmFullFarm = False
                        strT = strT & udtPlayer(.intOTForward(3)).strName & " is used twice in OT Forward" & vbCrLf
                    End If
                    If .intOTForward(4) = .intOTForward(5) Or .intOTForward(4) = .intOTForward(6) Then
                        CheckLinesFarmFullFarm = False
                        strT = strT & udtPlayer(.intOTForward(4)).strName & " is used twice in OT Forward" & vbCrLf
                    End If
                    If .intOTForward(5) = .intOTForward(6) Then
                        CheckLinesFarmFullFarm = False
                        strT = strT & udtPlayer(.intOTForward(5)).strName & " is used twice in OT Forward" & vbCrLf
                    End If
                    ' An OT slot above 6 joins the duplicate check only when the league requires
                    ' it or when it holds a player. Empty optional slots therefore never match
                    ' each other. Each such slot is compared with every slot below it.
                    If udtLeague.intFarmMinForward >= 7 Or .intOTForward(7) <> 0 Then
                        ' Slot 7 is compared with every slot from 1 to 6. When it is included only
                        ' because it holds a player, it is nonzero, so an empty lower slot cannot
                        ' match it.
                        If .intOTForward(7) = .intOTForward(1) Or .intOTForward(7) = .intOTForward(2) Or .intOTForward(7) = .intOTForward(3) Or .intOTForward(7) = .intOTForward(4) Or .intOTForward(7) = .intOTForward(5) Or .intOTForward(7) = .intOTForward(6) Then
                            CheckLinesFarmFullFarm = False
                            strT = strT & udtPlayer(.intOTForward(7)).strName & " is used twice in OT Forward" & vbCrLf
                        End If
                    End If
                    ' With intFarmMinForward at 7, slot 8 is skipped while empty. If it holds a
                    ' player, it is compared with slots 1 to 7.
                    If udtLeague.intFarmMinForward >= 8 Or .intOTForward(8) <> 0 Then
                        If .intOTForward(8) = .intOTForward(1) Or .intOTForward(8) = .intOTForward(2) Or .intOTForward(8) = .intOTForward(3) Or .intOTForward(8) = .intOTForward(4) Or .intOTForward(8) = .intOTForward(5) Or .intOTForward(8) = .intOTForward(6) Or .intOTForward(8) = .intOTForward(7) Then
                            CheckLinesFarmFullFarm = False
                            strT = strT & udtPlayer(.intOTForward(8)).strName & " is used twice in OT Forward" & vbCrLf
                        End If
                    End If
                    ' Slot 9, under the same rule, is compared with the eight slots below it.
                    If udtLeague.intFarmMinForward >= 9 Or .intOTForward(9) <> 0 Then
                        If .intOTForward(9) = .intOTForward(1) Or .intOTForward(9) = .intOTForward(2) Or .intOTForward(9) = .intOTForward(3) Or .intOTForward(9) = .intOTForward(4) Or .intOTForward(9) = .intOTForward(5) Or .intOTForward(9) = .intOTForward(6) Or .intOTForward(9) = .intOTForward(7) Or .intOTForward(9) = .intOTForward(8) Then
                            CheckLinesFarmFullFarm = False
                            strT = strT & udtPlayer(.intOTForward(9)).strName & " is used twice in OT Forward" & vbCrLf
                        End If
                    End If
                    ' Slot 10 is compared with all nine slots below it, the most comparisons of
                    ' any OT slot.
                    If udtLeague.intFarmMinForward >= 10 Or .intOTForward(10) <> 0 Then
                        If .intOTForward(10) = .intOTForward(1) Or .intOTForward(10) = .intOTForward(2) Or .intOTForward(10) = .intOTForward(3) Or .intOTForward(10) = .intOTForward(4) Or .intOTForward(10) = .intOTForward(5) Or .intOTForward(10) = .intOTForward(6) Or .intOTForward(10) = .intOTForward(7) Or .intOTForward(10) = .intOTForward(8) Or .intOTForward(10) = .intOTForward(9) Then
                            CheckLinesFarmFullFarm = False
                            strT = strT & udtPlayer(.intOTForward(10)).strName & " is used twice in OT Forward" & vbCrLf
                        End If
                    End If

                    ' All five OT defense slots are required, independent of intFarmMinForward.
                    For i = 1 To 5
                        ' The empty test here applies no minimum, unlike the OT forwards, so every
                        ' empty defense slot is an error.
                        If .intOTDefense(i) = 0 Then
                            CheckLinesFarmFullFarm = False
                            strT = strT & "OT Defense #" & i & " is empty." & vbCrLf
                        ElseIf udtPlayer(.intOTDefense(i)).intStatus(intDay) <> 1 Or udtPlayer(.intOTDefense(i)).intTeam <> intTeam Then
                            CheckLinesFarmFullFarm = False
                            strT = strT & udtPlayer(.intOTDefense(i)).strName & " is not on Farm roster for this team." & vbCrLf
                            ' OT defense failures are wiped like the forwards.
                            WipePlayerFromTeamLines(intTeam, .intOTDefense(i), intDay, False, WipePlayerFromTeamLinesType.Farm)
                        ElseIf udtPlayer(.intOTDefense(i)).sngCondition + sngLowestRecoveryRate * (intDay - 1) < 95 Or udtPlayer(.intOTDefense(i)).intSuspension >= intDay Then
                            CheckLinesFarmFullFarm = False
                            strT = strT & udtPlayer(.intOTDefense(i)).strName & " is injured or suspended." & vbCrLf
                            WipePlayerFromTeamLines(intTeam, .intOTDefense(i), intDay, False, WipePlayerFromTeamLinesType.Farm)
                        End If
                    Next
                    ' Pairwise duplicate check across the five OT defense slots.
                    If .intOTDefense(1) = .intOTDefense(2) Or .intOTDefense(1) = .intOTDefense(3) Or .intOTDefense(1) = .intOTDefense(4) Or .intOTDefense(1) = .intOTDefense(5) Then
                        ' These are ten comparisons over five slots. As in the other required
                        ' groups, two empty slots compare equal here.
                        CheckLinesFarmFullFarm = False
                        strT = strT & udtPlayer(.intOTDefense(1)).strName & " is used twice in OT Defense" & vbCrLf
                    End If
                    If .intOTDefense(2) = .intOTDefense(3) Or .intOTDefense(2) = .intOTDefense(4) Or .intOTDefense(2) = .intOTDefense(5) Then
                        CheckLinesFarmFullFarm = False
                        strT = strT & udtPlayer(.intOTDefense(2)).strName & " is used twice in OT Defense" & vbCrLf
                    End If
                    If .intOTDefense(3) = .intOTDefense(4) Or .intOTDefense(3) = .intOTDefense(5) Then
                        CheckLinesFarmFullFarm = False
                        strT = strT & udtPlayer(.intOTDefense(3)).strName & " is used twice in OT Defense" & vbCrLf
                    End If
                    If .intOTDefense(4) = .intOTDefense(5) Then
                        CheckLinesFarmFullFarm = False
                        strT = strT & udtPlayer(.intOTDefense(4)).strName & " is used twice in OT Defense" & vbCrLf
                    End If
                End If

                ' Goalies are looked up in udtGoaler, not udtPlayer. They are cleared by setting
                ' the slot to zero in place, not through WipePlayerFromTeamLines. The same zero,
                ' roster, fitness order applies.
                If .intStartGoaler = 0 Then
                    ' Goalie checks run last among the roster slots, after all skater wipes. Their
                    ' slot values are indexes into udtGoaler.
                    CheckLinesFarmFullFarm = False
                    strT = strT & "Starting Goalie is empty." & vbCrLf
                ElseIf udtGoaler(.intStartGoaler).intStatus(intDay) <> 1 Or udtGoaler(.intStartGoaler).intTeam <> intTeam Then
                    ' The goalie roster and fitness tests read intStatus, intTeam, sngCondition
                    ' and intSuspension from udtGoaler, using the same formula and the same
                    ' threshold of 95 as the skaters.
                    CheckLinesFarmFullFarm = False
                    ' The name is read before the slot is zeroed by the statement that follows.
                    strT = strT & udtGoaler(.intStartGoaler).strName & " is not on Farm roster for this team." & vbCrLf
                    ' A zeroed slot here is what the goalie comparisons below see.
                    .intStartGoaler = 0
                ElseIf udtGoaler(.intStartGoaler).sngCondition + sngLowestRecoveryRate * (intDay - 1) < 95 Or udtGoaler(.intStartGoaler).intSuspension >= intDay Then
                    ' The fitness projection matches the skaters'. With condition 93 and
                    ' sngLowestRecoveryRate at 1, day 2 gives 94 and fails, while day 3 gives 95
                    ' and passes.
                    CheckLinesFarmFullFarm = False
                    strT = strT & udtGoaler(.intStartGoaler).strName & " is injured or suspended." & vbCrLf
                    ' Zeroing changes only this slot, unlike the wipe used for skaters. Any other
                    ' goalie slot holding the same number is judged by its own check below.
                    .intStartGoaler = 0
                End If
                ' The backup goes through the same three-way test, and an empty backup is an error
                ' just like an empty starter.
                If .intBackUpGoaler = 0 Then
                    CheckLinesFarmFullFarm = False
                    strT = strT & "Backup Goalie is empty." & vbCrLf
                ElseIf udtGoaler(.intBackUpGoaler).intStatus(intDay) <> 1 Or udtGoaler(.intBackUpGoaler).intTeam <> intTeam Then
                    CheckLinesFarmFullFarm = False
                    strT = strT & udtGoaler(.intBackUpGoaler).strName & " is not on Farm roster for this team." & vbCrLf
                    ' The backup is zeroed in place, like the starter.
                    .intBackUpGoaler = 0
                ElseIf udtGoaler(.intBackUpGoaler).sngCondition + sngLowestRecoveryRate * (intDay - 1) < 95 Or udtGoaler(.intBackUpGoaler).intSuspension >= intDay Then
                    CheckLinesFarmFullFarm = False
                    strT = strT & udtGoaler(.intBackUpGoaler).strName & " is injured or suspended." & vbCrLf
                    .intBackUpGoaler = 0
                End If
                ' Under a two-goalie farm setting, any third goalie is dropped before the
                ' third-goalie checks, so it raises no error.
                If udtLeague.intFarmGoalerInGame = 2 And .intThirdGoaler <> 0 Then
                    ' With intFarmGoalerInGame at 2, a third goalie is cleared whatever its roster
                    ' or fitness state, and the comparisons below then see 0.
                    .intThirdGoaler = 0
                End If
                ' An empty third goalie slot is allowed; this branch does nothing.
                If .intThirdGoaler = 0 Then
                ElseIf udtGoaler(.intThirdGoaler).intStatus(intDay) <> 1 Or udtGoaler(.intThirdGoaler).intTeam <> intTeam Then
                    ' A third goalie that is set and fails the roster test is an error, even
                    ' though an empty third slot is not.
                    CheckLinesFarmFullFarm = False
                    strT = strT & udtGoaler(.intThirdGoaler).strName & " is not on Farm roster for this team." & vbCrLf
                    ' The third goalie is zeroed in place, as for the starter and backup.
                    .intThirdGoaler = 0
                ElseIf udtGoaler(.intThirdGoaler).sngCondition + sngLowestRecoveryRate * (intDay - 1) < 95 Or udtGoaler(.intThirdGoaler).intSuspension >= intDay Then
                    CheckLinesFarmFullFarm = False
                    strT = strT & udtGoaler(.intThirdGoaler).strName & " is injured or suspended." & vbCrLf
                    ' Zeroing here means the third-goalie duplicate checks below cannot fire for
                    ' this slot.
                    .intThirdGoaler = 0
                End If
                ' This comparison runs after the zeroing above, so if both slots end at 0, whether
                ' empty or cleared after a failed test, they are equal and this message is added.
                ' For example, a starter off the roster is zeroed, and an empty backup then
                ' matches it.
                If .intStartGoaler = .intBackUpGoaler Then
                    CheckLinesFarmFullFarm = False
                    strT = strT & "Starting Goalie and BackUp Goalie are the same" & vbCrLf
                End If
                ' The third-goalie comparisons require a nonzero third slot, so an empty third
                ' goalie never counts as a duplicate.
                If .intStartGoaler = .intThirdGoaler And .intThirdGoaler <> 0 Then
                    ' When the third slot is 0, empty from the start or zeroed above, neither
                    ' third-goalie comparison can fail.
                    CheckLinesFarmFullFarm = False
                    strT = strT & "Starting Goalie and Third Goalie are the same" & vbCrLf
                End If
                If .intBackUpGoaler = .intThirdGoaler And .intThirdGoaler <> 0 Then
                    CheckLinesFarmFullFarm = False
                    strT = strT & "BackUp Goalie and Third Goalie are the same" & vbCrLf
                End If

                ' Each adjacent pair must not increase: a line may get the same share as the next
                ' line but not less. 30, 30, 20, 20 passes both the order checks and the total of
                ' 100.
                If .intNormalTrioTime(1) < .intNormalTrioTime(2) Then
                    CheckLinesFarmFullFarm = False
                    strT = strT & "Normal Forward Time Lines 1 is smaller than Normal Forward Time Lines 2." & vbCrLf
                End If
                ' Adjacent comparisons chain into a full non-increasing order. 40, 20, 30, 10
                ' fails here because 20 is less than 30.
                If .intNormalTrioTime(2) < .intNormalTrioTime(3) Then
                    CheckLinesFarmFullFarm = False
                    strT = strT & "Normal Forward Time Lines 1 is smaller than Normal Forward Time Lines 3." & vbCrLf
                End If
                ' 40, 30, 10, 20 passes the first two order checks and fails here.
                If .intNormalTrioTime(3) < .intNormalTrioTime(4) Then
                    CheckLinesFarmFullFarm = False
                    strT = strT & "Normal Forward Time Lines 1 is smaller than Normal Forward Time Lines 4." & vbCrLf
                End If
                ' Defense shares follow the same non-increasing rule across the four lines.
                If .intNormalDuoTime(1) < .intNormalDuoTime(2) Then
                    CheckLinesFarmFullFarm = False
                    strT = strT & "Normal Defense Time Lines 1 is smaller than Normal Defense Time Lines 2." & vbCrLf
                End If
                If .intNormalDuoTime(2) < .intNormalDuoTime(3) Then
                    CheckLinesFarmFullFarm = False
                    strT = strT & "Normal Defense Time Lines 1 is smaller than Normal Defense Time Lines 3." & vbCrLf
                End If
                If .intNormalDuoTime(3) < .intNormalDuoTime(4) Then
                    CheckLinesFarmFullFarm = False
                    strT = strT & "Normal Defense Time Lines 1 is smaller than Normal Defense Time Lines 4." & vbCrLf
                End If
                ' The four shares must total exactly 100. 40, 30, 20, 10 passes; 40, 30, 20, 5
                ' fails.
                If .intNormalTrioTime(1) + .intNormalTrioTime(2) + .intNormalTrioTime(3) + .intNormalTrioTime(4) <> 100 Then
                    ' Order and total are separate checks. 10, 20, 30, 40 fails all three order
                    ' checks and passes the total, giving three messages.
                    CheckLinesFarmFullFarm = False
                    strT = strT & "Total Forward Time Lines is not equal to " & 100 & vbCrLf
                End If
                ' Defense shares follow the same total of 100.
                If .intNormalDuoTime(1) + .intNormalDuoTime(2) + .intNormalDuoTime(3) + .intNormalDuoTime(4) <> 100 Then
                    CheckLinesFarmFullFarm = False
                    strT = strT & "Total Defense Time Lines is not equal to " & 100 & vbCrLf
                End If

                ' Each special-team pair must total 100, for example 60 and 40. No order is
                ' enforced here, so the second unit may get more time than the first.
                If .intPPTrioTime(1) + .intPPTrioTime(2) <> 100 Then
                    ' Only the sum is tested, so 100 and 0 passes, as does 50 and 50.
                    CheckLinesFarmFullFarm = False
                    strT = strT & "Total PP Forward Time Lines is not equal to " & 100 & vbCrLf
                End If
                If .intPPDuoTime(1) + .intPPDuoTime(2) <> 100 Then
                    CheckLinesFarmFullFarm = False
                    ' Each of the eight pair totals is checked separately, so a team can get up to
                    ' eight total messages here.
                    strT = strT & "Total PP Defense Time Lines is not equal to " & 100 & vbCrLf
                End If
                If .intPKTrioTime(1) + .intPKTrioTime(2) <> 100 Then
                    CheckLinesFarmFullFarm = False
                    strT = strT & "Total PK Forward Time Lines is not equal to " & 100 & vbCrLf
                End If
                If .intPKDuoTime(1) + .intPKDuoTime(2) <> 100 Then
                    CheckLinesFarmFullFarm = False
                    strT = strT & "Total PK Defense Time Lines is not equal to " & 100 & vbCrLf
                End If
                If .int44TrioTime(1) + .int44TrioTime(2) <> 100 Then
                    CheckLinesFarmFullFarm = False
                    strT = strT & "Total 44 Forward Time Lines is not equal to " & 100 & vbCrLf
                End If
                If .int44DuoTime(1) + .int44DuoTime(2) <> 100 Then
                    CheckLinesFarmFullFarm = False
                    strT = strT & "Total 44 Defense Time Lines is not equal to " & 100 & vbCrLf
                End If
                If .intPK3TrioTime(1) + .intPK3TrioTime(2) <> 100 Then
                    CheckLinesFarmFullFarm = False
                    strT = strT & "Total PK3 Forward Time Lines is not equal to " & 100 & vbCrLf
                End If
                If .intPK3DuoTime(1) + .intPK3DuoTime(2) <> 100 Then
                    CheckLinesFarmFullFarm = False
                    strT = strT & "Total PK3 Defense Time Lines is not equal to " & 100 & vbCrLf
                End If

                ' Each strategy row holds three values. Normally a row may total at most 5. When
                ' booFarmForceGameStrategiesAt5 is set, it must total exactly 5. 2, 2, 1 passes
                ' both rules; 2, 1, 1 passes only the first.
                If udtLeague.booFarmForceGameStrategiesAt5 = False Then
                    ' The loops are split by row count: four rows for the even-strength plans, two
                    ' rows for each special-team plan, and five team-wide rows.
                    For i = 1 To 4
                        ' Each row sums columns 1 to 3 of the plan array. In this mode a row of 0,
                        ' 0, 0 passes, since only totals over 5 fail.
                        If .intNormalTrioPlan(i, 1) + .intNormalTrioPlan(i, 2) + .intNormalTrioPlan(i, 3) > 5 Then
                            CheckLinesFarmFullFarm = False
                            strT = strT & "Normal Trio Plan " & i & " is over " & 5 & vbCrLf
                        End If
                        If .intNormalDuoPlan(i, 1) + .intNormalDuoPlan(i, 2) + .intNormalDuoPlan(i, 3) > 5 Then
                            CheckLinesFarmFullFarm = False
                            strT = strT & "Normal Duo Plan " & i & " is over " & 5 & vbCrLf
                        End If
                    Next
                    For i = 1 To 2
                        If .intPPTrioPlan(i, 1) + .intPPTrioPlan(i, 2) + .intPPTrioPlan(i, 3) > 5 Then
                            CheckLinesFarmFullFarm = False
                            strT = strT & "PP Trio Plan " & i & " is over " & 5 & vbCrLf
                        End If
                        If .intPPDuoPlan(i, 1) + .intPPDuoPlan(i, 2) + .intPPDuoPlan(i, 3) > 5 Then
                            CheckLinesFarmFullFarm = False
                            strT = strT & "PP Duo Plan " & i & " is over " & 5 & vbCrLf
                        End If
                        If .intPKTrioPlan(i, 1) + .intPKTrioPlan(i, 2) + .intPKTrioPlan(i, 3) > 5 Then
                            CheckLinesFarmFullFarm = False
                            strT = strT & "PK Trio Plan " & i & " is over " & 5 & vbCrLf
                        End If
                        If .intPKDuoPlan(i, 1) + .intPKDuoPlan(i, 2) + .intPKDuoPlan(i, 3) > 5 Then
                            CheckLinesFarmFullFarm = False
                            strT = strT & "PK Duo Plan " & i & " is over " & 5 & vbCrLf
                        End If
                        If .int44TrioPlan(i, 1) + .int44TrioPlan(i, 2) + .int44TrioPlan(i, 3) > 5 Then
                            CheckLinesFarmFullFarm = False
                            strT = strT & "44 Trio Plan " & i & " is over " & 5 & vbCrLf
                        End If
                        If .int44DuoPlan(i, 1) + .int44DuoPlan(i, 2) + .int44DuoPlan(i, 3) > 5 Then
                            CheckLinesFarmFullFarm = False
                            strT = strT & "44 Duo Plan " & i & " is over " & 5 & vbCrLf
                        End If
                        If .intPK3TrioPlan(i, 1) + .intPK3TrioPlan(i, 2) + .intPK3TrioPlan(i, 3) > 5 Then
                            CheckLinesFarmFullFarm = False
                            strT = strT & "PK3 Trio Plan " & i & " is over " & 5 & vbCrLf
                        End If
                        If .intPK3DuoPlan(i, 1) + .intPK3DuoPlan(i, 2) + .intPK3DuoPlan(i, 3) > 5 Then
                            CheckLinesFarmFullFarm = False
                            strT = strT & "PK3 Duo Plan " & i & " is over " & 5 & vbCrLf
                        End If
                    Next
                    ' Team-wide strategy rows are indexed from 0 in intCoach but numbered from 1
                    ' in the message.
                    For i = 0 To 4
                        ' intCoach rows and columns both start at 0, so columns 0 to 2 are summed
                        ' here, while the plan arrays above sum columns 1 to 3.
                        If .intCoach(i, 0) + .intCoach(i, 1) + .intCoach(i, 2) > 5 Then
                            CheckLinesFarmFullFarm = False
                            ' i + 1 makes row 0 appear as strategy 1.
                            strT = strT & "Team Wide Strategies " & i + 1 & " is over " & 5 & vbCrLf
                        End If
                    Next
                Else
                    ' Forced mode: every row must total exactly 5, so a row of zeros fails.
                    For i = 1 To 4
                        ' The total must be exactly 5: 3, 1, 1 passes, while 3, 1, 0 and 3, 2, 1
                        ' both fail.
                        If .intNormalTrioPlan(i, 1) + .intNormalTrioPlan(i, 2) + .intNormalTrioPlan(i, 3) <> 5 Then
                            CheckLinesFarmFullFarm = False
                            strT = strT & "Normal Trio Plan " & i & " is not equal to " & 5 & vbCrLf
                        End If
                        If .intNormalDuoPlan(i, 1) + .intNormalDuoPlan(i, 2) + .intNormalDuoPlan(i, 3) <> 5 Then
                            CheckLinesFarmFullFarm = False
                            strT = strT & "Normal Duo Plan " & i & " is not equal to " & 5 & vbCrLf
                        End If
                    Next
                    For i = 1 To 2
                        If .intPPTrioPlan(i, 1) + .intPPTrioPlan(i, 2) + .intPPTrioPlan(i, 3) <> 5 Then
                            CheckLinesFarmFullFarm = False
                            strT = strT & "PP Trio Plan " & i & " is not equal to " & 5 & vbCrLf
                        End If
                        If .intPPDuoPlan(i, 1) + .intPPDuoPlan(i, 2) + .intPPDuoPlan(i, 3) <> 5 Then
                            CheckLinesFarmFullFarm = False
                            strT = strT & "PP Duo Plan " & i & " is not equal to " & 5 & vbCrLf
                        End If
                        If .intPKTrioPlan(i, 1) + .intPKTrioPlan(i, 2) + .intPKTrioPlan(i, 3) <> 5 Then
                            CheckLinesFarmFullFarm = False
                            strT = strT & "PK Trio Plan " & i & " is not equal to " & 5 & vbCrLf
                        End If
                        If .intPKDuoPlan(i, 1) + .intPKDuoPlan(i, 2) + .intPKDuoPlan(i, 3) <> 5 Then
                            CheckLinesFarmFullFarm = False
                            strT = strT & "PK Duo Plan " & i & " is not equal to " & 5 & vbCrLf
                        End If
                        If .int44TrioPlan(i, 1) + .int44TrioPlan(i, 2) + .int44TrioPlan(i, 3) <> 5 Then
                            CheckLinesFarmFullFarm = False
                            strT = strT & "44 Trio Plan " & i & " is not equal to " & 5 & vbCrLf
                        End If
                        If .int44DuoPlan(i, 1) + .int44DuoPlan(i, 2) + .int44DuoPlan(i, 3) <> 5 Then
                            CheckLinesFarmFullFarm = False
                            strT = strT & "44 Duo Plan " & i & " is not equal to " & 5 & vbCrLf
                        End If
                        If .intPK3TrioPlan(i, 1) + .intPK3TrioPlan(i, 2) + .intPK3TrioPlan(i, 3) <> 5 Then
                            CheckLinesFarmFullFarm = False
                            strT = strT & "PK3 Trio Plan " & i & " is not equal to " & 5 & vbCrLf
                        End If
                        If .intPK3DuoPlan(i, 1) + .intPK3DuoPlan(i, 2) + .intPK3DuoPlan(i, 3) <> 5 Then
                            CheckLinesFarmFullFarm = False
                            strT = strT & "PK3 Duo Plan " & i & " is not equal to " & 5 & vbCrLf
                        End If
                    Next
                    ' Same exact-5 rule for the five team-wide rows.
                    For i = 0 To 4
                        ' Row 0 is again reported as 1 through i + 1.
                        If .intCoach(i, 0) + .intCoach(i, 1) + .intCoach(i, 2) <> 5 Then
                            CheckLinesFarmFullFarm = False
                            strT = strT & "Team Wide Strategies " & i + 1 & " is not equal to " & 5 & vbCrLf
                        End If
                    Next
                End If

                ' The goal thresholds must satisfy intCoachGoal(0) > (1) > (2), with (3) > (2) and
                ' (4) > (3). The values fall toward index 2 and rise after it; for example 3, 2,
                ' 0, 2, 3 passes. The ElseIf chain stops at the first failure, so at most one
                ' threshold message appears per call.
                If .intCoachGoal(0) <= .intCoachGoal(1) Then
                    ' 2, 2, 0, 1, 2 fails here because (0) is not greater than (1), and no later
                    ' threshold is tested.
                    CheckLinesFarmFullFarm = False
                    strT = strT & "Team Wide Strategies Winning By #1 is incorrect." & vbCrLf
                ' This is reached only when (0) is greater than (1). 3, 1, 1, 2, 3 fails here.
                ElseIf .intCoachGoal(1) <= .intCoachGoal(2) Then
                    CheckLinesFarmFullFarm = False
                    strT = strT & "Team Wide Strategies Winning By #2 is incorrect." & vbCrLf
                ' (3) is compared with (2), not with (1), so (3) may be smaller than (1): 3, 2, 0,
                ' 1, 2 passes every step.
                ElseIf .intCoachGoal(3) <= .intCoachGoal(2) Then
                    CheckLinesFarmFullFarm = False
                    strT = strT & "Team Wide Strategies Losing By #1 is incorrect." & vbCrLf
                ' 3, 2, 0, 2, 2 fails here because (4) equals (3).
                ElseIf .intCoachGoal(4) <= .intCoachGoal(3) Then
                    CheckLinesFarmFullFarm = False
                    strT = strT & "Team Wide Strategies Losing By #2 is incorrect." & vbCrLf
                End If

                ' Two independent tests on the same value: the league minimum, then the 1 to 100
                ' range. A value that fails both produces two messages.
                If .intPullGoalerMinGoal < udtLeague.intPullGoalerMinGoalEnforce Then
                    ' With intPullGoalerMinGoalEnforce at 3, a value of 2 fails here but passes
                    ' the range test below, while a value of 0 fails both.
                    CheckLinesFarmFullFarm = False
                    strT = strT & "Goalie 'Minimum # of Goals before Remove from Game' is incorrect. It must be at least " & udtLeague.intPullGoalerMinGoalEnforce & "." & vbCrLf
                End If
                ' The upper bound is separate from the league minimum, so 101 fails here even when
                ' that minimum is met.
                If .intPullGoalerMinGoal < 1 Or .intPullGoalerMinGoal > 100 Then
                    CheckLinesFarmFullFarm = False
                    strT = strT & "Goalie 'Minimum # of Goals before Remove from Game' is incorrect." & vbCrLf
                End If
                ' Save percentage threshold is a whole number from 1 to 100.
                If .intPullGoalerMinPct < 1 Or .intPullGoalerMinPct > 100 Then
                    ' 0 and 101 fail. No league minimum applies to this value.
                    CheckLinesFarmFullFarm = False
                    strT = strT & "Goalie 'Save PCT Under before Remove from Game' is incorrect." & vbCrLf
                End If
                ' Seconds must be at least 1 and no more than the league's intPullGoalerMax.
                If .intRemoveGoaliesSecond < 1 Or .intRemoveGoaliesSecond > udtLeague.intPullGoalerMax Then
                    ' With intPullGoalerMax at 60, values 1 to 60 pass and 0 and 61 fail. If
                    ' intPullGoalerMax is below 1, no value can pass.
                    CheckLinesFarmFullFarm = False
                    strT = strT & "Goalie 'When to remove the goalies from goal if trailing by 1 in third period (In second)' is incorrect." & vbCrLf
                End If
            End With
            ' An empty strT means no check failed. It is replaced by a success message so a
            ' verbose call still has text to show.
            If strT = "" Then
                ' Every failing check above both sets the result False and appends text. strT is
                ' therefore empty exactly when no check failed, and the result is still True here.
                strT = "Lines are perfect!"
            Else
                ' Keeps the result False whenever any problem text was recorded.
                CheckLinesFarmFullFarm = False
                ' Only failures are logged, as RosterLineError, naming the farm team and its
                ' parent team.
                If booVerboseTransaction = True Then
                    ' The log entry puts the farm team's name first, the parent team's name in
                    ' parentheses next, and then every collected problem line with its vbCrLf
                    ' ending. A clean result is never logged.
                    Transaction(udtTeam(intTeam).udtFarm.strName & " (" & udtTeam(intTeam).strName & ") lines errors : " & strT, TransactionType.RosterLineError)
                End If
            End If

            ' The message box appears for success and failure alike when booVerbose is set.
            If booVerbose = True Then
                ' The text shown is either the success line or the full problem list, both with
                ' the exclamation icon. The result is already settled before this point, so
                ' showing the box does not change it.
                MsgE(strT, MessageBoxIcon.Exclamation)
            End If
        Catch ex As Exception
            ' Any exception is reported through CatchError and makes the result False. Slots
            ' already wiped or zeroed before the exception stay changed.
            CatchError(ex)
            ' Returning False here replaces any True set earlier, so a call that had passed every
            ' check before the exception still reports failure.
            Return False
        End Try
    End Function


End Module
