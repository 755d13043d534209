Option Strict Off
Option Explicit On

Partial Module MainFunction
    ''' <summary>
    ''' Validates the line-up that team intTeam will use on game day intDay, and returns True only
    ''' when no rule below fails. It is not read-only. A skater who is off the roster, injured or
    ''' suspended is passed to WipePlayerFromTeamLines, and an ineligible goalie's slot is set to 0.
    ''' Callers should expect the line-up to have changed even when the result is False. booVerbose
    ''' shows the collected text in a message box, including the success text. booVerboseTransaction
    ''' logs the errors as a transaction, and only when there are errors.
    ''' </summary>
    Public Function CheckLines(intTeam As Short, booVerbose As Boolean, intDay As Short, Optional booVerboseTransaction As Boolean = False) As Boolean
        ' The three guards below return before the With block opens. A bad team number, an unused
        ' team or a bad day therefore leaves every line-up untouched, and no slot is read or
        ' wiped.
        Try

            ' strError is only filled once the guards have passed. For the three early returns it
            ' is never shown or logged, so booVerbose and booVerboseTransaction have no effect on
            ' those failures.
            Dim strError As String

            ' Only team numbers 1 to 100 are accepted. This check must stay ahead of the udtTeam
            ' lookup below, so that an out-of-range number never reaches it.
            If intTeam < 1 Or intTeam > 100 Then
                ' Guard failures go to VelleRio.GeneralError and not into strError, so the caller
                ' gets False without any text naming which rule failed.
                Call VelleRio.GeneralError()
                Return False
            End If

            ' A team slot that is not in use fails at once, and its lines are not examined.
            If udtTeam(intTeam).booUse = False Then
                ' A team number inside 1 to 100 still fails here when its slot has booUse False.
                ' From the result alone, the caller cannot tell this case apart from the range
                ' failure above.
                Call VelleRio.GeneralError()
                Return False
            End If

            ' Only days 1 to 10 are accepted. intDay then indexes udtLine, the player status
            ' arrays and the recovery term.
            If intDay < 1 Or intDay > 10 Then
                ' Example: intDay 10 is checked, while 11 returns False here. Day 1 makes the
                ' recovery term in every fitness test zero, so on day 1 a player's present
                ' sngCondition must reach 95 by itself.
                Call VelleRio.GeneralError()
                Return False
            End If

            ' intX and intY are shared by every loop below, and each For sets them afresh, so no
            ' value carries from one loop to the next. intX also serves as the extra-slot index 0
            ' to 5 and as the OT slot number 1 to 10.
            Dim intX, intY As Short

            ' booAnswer and strError move together. Each rule below that sets booAnswer False also
            ' appends a message, and the test after the With block relies on that pairing.
            Dim booAnswer As Boolean
            ' strError collects every message, each ending in vbNewLine, so all problems are
            ' reported in one pass.
            strError = ""

            ' booAnswer starts True. Each failed rule sets it False, and nothing below sets it
            ' back.
            booAnswer = True

            ' Every slot read and every goalie clear below refers to this team's line-up for
            ' intDay.
            With udtTeam(intTeam).udtLine(intDay)

                ' There are four normal lines, each with three forwards (intNormalTrio) and two
                ' defensemen (intNormalDuo).
                For intX = 1 To 4
                    ' intY picks the forward slot, 1 to 3, and strPosition(intY) supplies that
                    ' slot's label in the empty message. The same labels are reused for the
                    ' two-forward units later, where only indexes 1 and 2 are read.
                    For intY = 1 To 3

                        ' Each slot goes through an ElseIf chain: empty, then roster, then
                        ' fitness. The later branches therefore only run for a non-zero id. A
                        ' player who is off the roster gets a single message and a single wipe,
                        ' even if also injured. The same chain is repeated for every skater slot
                        ' below.
                        If .intNormalTrio(intX, intY) = 0 Then
                            ' An empty slot ends the chain here. udtPlayer is therefore never
                            ' indexed with 0 for a roster or fitness test, and no wipe is made for
                            ' an empty slot.
                            booAnswer = False
                            strError = strError & "Normal line # " & intX & " " & strPosition(intY) & " is empty." & vbNewLine
                        ElseIf udtPlayer(.intNormalTrio(intX, intY)).intStatus(intDay) <> 3 Or udtPlayer(.intNormalTrio(intX, intY)).intTeam <> intTeam Then
                            ' This branch fires for any intStatus other than 3 on intDay, or when
                            ' the player's intTeam is another team. Status is kept per day, so the
                            ' same player can pass for one day and fail for another. An id beyond
                            ' the bounds of udtPlayer throws on this lookup instead, and the Catch
                            ' then returns False with the line-up only partly checked.
                            booAnswer = False
                            strError = strError & udtPlayer(.intNormalTrio(intX, intY)).strName & " is not on Pro roster for this team." & vbNewLine
                            ' The wipe runs while the With block is still open on the same
                            ' line-up, so every later slot is read as it stands after this call.
                            ' Whether the same player is reported again in another slot depends on
                            ' what WipePlayerFromTeamLines changed.
                            WipePlayerFromTeamLines(intTeam, .intNormalTrio(intX, intY), intDay, False, WipePlayerFromTeamLinesType.Pro)
                        ElseIf udtPlayer(.intNormalTrio(intX, intY)).sngCondition + (sngLowestRecoveryRate * (intDay - 1)) < 95 Or udtPlayer(.intNormalTrio(intX, intY)).intSuspension >= intDay Then
                            ' Either half of the test fails the slot on its own. Example:
                            ' sngCondition 90 and sngLowestRecoveryRate 2 give 90 + 2 × 2 = 94 on
                            ' day 3, which fails, and 96 on day 4, which passes. A suspension of 2
                            ' fails days 1 and 2 and passes from day 3. A player who is both unfit
                            ' and suspended gets a single message.
                            booAnswer = False
                            strError = strError & udtPlayer(.intNormalTrio(intX, intY)).strName & " is injured or suspended." & vbNewLine
                            ' The call is the same as the roster branch's, so only the message
                            ' text tells the two reasons apart.
                            WipePlayerFromTeamLines(intTeam, .intNormalTrio(intX, intY), intDay, False, WipePlayerFromTeamLinesType.Pro)
                        End If

                    Next

                    ' The two defensemen of each normal line get the same empty, roster and
                    ' fitness chain as the forwards.
                    For intY = 1 To 2

                        ' Defense slots are named "Defense #1" or "Defense #2" instead of through
                        ' strPosition. Otherwise they follow the forward chain word for word,
                        ' including the wipe arguments.
                        If .intNormalDuo(intX, intY) = 0 Then
                            booAnswer = False
                            strError = strError & "Normal line # " & intX & " Defense #" & intY & " is empty." & vbNewLine
                        ElseIf udtPlayer(.intNormalDuo(intX, intY)).intStatus(intDay) <> 3 Or udtPlayer(.intNormalDuo(intX, intY)).intTeam <> intTeam Then
                            booAnswer = False
                            ' Once an earlier slot has been wiped, a later slot holding the same
                            ' player is read as it stands after that wipe, because these defense
                            ' checks run after the three forward slots of the same line.
                            strError = strError & udtPlayer(.intNormalDuo(intX, intY)).strName & " is not on Pro roster for this team." & vbNewLine
                            WipePlayerFromTeamLines(intTeam, .intNormalDuo(intX, intY), intDay, False, WipePlayerFromTeamLinesType.Pro)
                        ElseIf udtPlayer(.intNormalDuo(intX, intY)).sngCondition + (sngLowestRecoveryRate * (intDay - 1)) < 95 Or udtPlayer(.intNormalDuo(intX, intY)).intSuspension >= intDay Then
                            booAnswer = False
                            strError = strError & udtPlayer(.intNormalDuo(intX, intY)).strName & " is injured or suspended." & vbNewLine
                            WipePlayerFromTeamLines(intTeam, .intNormalDuo(intX, intY), intDay, False, WipePlayerFromTeamLinesType.Pro)
                        End If

                    Next

                    ' Within one line, the five slots must hold five different players. Each of
                    ' the ten pairs is compared once, spread over the four tests, and the message
                    ' names the player in the lower slot.
                    If .intNormalTrio(intX, 1) = .intNormalTrio(intX, 2) Or .intNormalTrio(intX, 1) = .intNormalTrio(intX, 3) Or .intNormalTrio(intX, 1) = .intNormalDuo(intX, 1) Or .intNormalTrio(intX, 1) = .intNormalDuo(intX, 2) Then
                        ' Empty slots also compare equal here, so a line with two empty slots gets
                        ' a repeat message as well as the two empty messages. These tests run
                        ' after the slot checks above, so they compare whatever the slots hold
                        ' after any wipe.
                        booAnswer = False
                        strError = strError & udtPlayer(.intNormalTrio(intX, 1)).strName & " is used twice in Normal line #" & intX & vbNewLine
                    End If

                    ' A player placed in several slots is reported once for each test that
                    ' matches. Example: the same id in forward slots 1, 2 and 3 fires the test
                    ' above (1 = 2) and this one (2 = 3), giving two messages for one player.
                    If .intNormalTrio(intX, 2) = .intNormalTrio(intX, 3) Or .intNormalTrio(intX, 2) = .intNormalDuo(intX, 1) Or .intNormalTrio(intX, 2) = .intNormalDuo(intX, 2) Then
                        booAnswer = False
                        strError = strError & udtPlayer(.intNormalTrio(intX, 2)).strName & " is used twice in Normal line #" & intX & vbNewLine
                    End If

                    ' The third forward is compared only with the two defensemen, because its
                    ' pairs with forwards 1 and 2 were covered by the two tests above.
                    If .intNormalTrio(intX, 3) = .intNormalDuo(intX, 1) Or .intNormalTrio(intX, 3) = .intNormalDuo(intX, 2) Then
                        booAnswer = False
                        strError = strError & udtPlayer(.intNormalTrio(intX, 3)).strName & " is used twice in Normal line #" & intX & vbNewLine
                    End If

                    ' The last of the ten pairs is the two defensemen themselves. When they match,
                    ' the message names the player in defense slot 1.
                    If .intNormalDuo(intX, 1) = .intNormalDuo(intX, 2) Then
                        booAnswer = False
                        strError = strError & udtPlayer(.intNormalDuo(intX, 1)).strName & " is used twice in Normal line #" & intX & vbNewLine
                    End If

                Next

                If udtLeague.booBlockPlayerFromPlayingLines12 = True Then

                    If .intNormalTrio(1, 1) = .intNormalTrio(2, 1) Or .intNormalTrio(1, 1) = .intNormalTrio(2, 2) Or .intNormalTrio(1, 1) = .intNormalTrio(2, 3) Or .intNormalTrio(1, 1) = .intNormalDuo(2, 1) Or .intNormalTrio(1, 1) = .intNormalDuo(2, 2) Then
                        booAnswer = False
                        strError = strError & udtPlayer(.intNormalTrio(1, 1)).strName & " is used twice in normal lines 1 and 2." & vbNewLine
                    End If

                    If .intNormalTrio(1, 2) = .intNormalTrio(2, 1) Or .intNormalTrio(1, 2) = .intNormalTrio(2, 2) Or .intNormalTrio(1, 2) = .intNormalTrio(2, 3) Or .intNormalTrio(1, 2) = .intNormalDuo(2, 1) Or .intNormalTrio(1, 2) = .intNormalDuo(2, 2) Then
                        booAnswer = False
                        strError = strError & udtPlayer(.intNormalTrio(1, 2)).strName & " is used twice in normal lines 1 and 2." & vbNewLine
                    End If

                    If .intNormalTrio(1, 3) = .intNormalTrio(2, 1) Or .intNormalTrio(1, 3) = .intNormalTrio(2, 2) Or .intNormalTrio(1, 3) = .intNormalTrio(2, 3) Or .intNormalTrio(1, 3) = .intNormalDuo(2, 1) Or .intNormalTrio(1, 3) = .intNormalDuo(2, 2) Then
                        booAnswer = False
                        strError = strError & udtPlayer(.intNormalTrio(1, 3)).strName & " is used twice in normal lines 1 and 2." & vbNewLine
                    End If

                    If .intNormalDuo(1, 1) = .intNormalTrio(2, 1) Or .intNormalDuo(1, 1) = .intNormalTrio(2, 2) Or .intNormalDuo(1, 1) = .intNormalTrio(2, 3) Or .intNormalDuo(1, 1) = .intNormalDuo(2, 1) Or .intNormalDuo(1, 1) = .intNormalDuo(2, 2) Then
                        booAnswer = False
                        strError = strError & udtPlayer(.intNormalDuo(1, 1)).strName & " is used twice in normal lines 1 and 2." & vbNewLine
                    End If


                    If .intNormalDuo(1, 2) = .intNormalTrio(2, 1) Or .intNormalDuo(1, 2) = .intNormalTrio(2, 2) Or .intNormalDuo(1, 2) = .intNormalTrio(2, 3) Or .intNormalDuo(1, 2) = .intNormalDuo(2, 1) Or .intNormalDuo(1, 2) = .intNormalDuo(2, 2) Then
                        booAnswer = False
                        strError = strError & udtPlayer(.intNormalDuo(1, 2)).strName & " is used twice in normal lines 1 and 2." & vbNewLine
                    End If

                ElseIf udtLeague.booBlockPlayerFromPlayingLines123 = True Then

                    If .intNormalTrio(1, 1) = .intNormalTrio(2, 1) Or .intNormalTrio(1, 1) = .intNormalTrio(2, 2) Or .intNormalTrio(1, 1) = .intNormalTrio(2, 3) Or .intNormalTrio(1, 1) = .intNormalDuo(2, 1) Or .intNormalTrio(1, 1) = .intNormalDuo(2, 2) Then
                        booAnswer = False
                        strError = strError & udtPlayer(.intNormalTrio(1, 1)).strName & " is used twice in normal lines 1 and 2." & vbNewLine
                    End If

                    If .intNormalTrio(1, 2) = .intNormalTrio(2, 1) Or .intNormalTrio(1, 2) = .intNormalTrio(2, 2) Or .intNormalTrio(1, 2) = .intNormalTrio(2, 3) Or .intNormalTrio(1, 2) = .intNormalDuo(2, 1) Or .intNormalTrio(1, 2) = .intNormalDuo(2, 2) Then
                        booAnswer = False
                        strError = strError & udtPlayer(.intNormalTrio(1, 2)).strName & " is used twice in normal lines 1 and 2." & vbNewLine
                    End If

                    If .intNormalTrio(1, 3) = .intNormalTrio(2, 1) Or .intNormalTrio(1, 3) = .intNormalTrio(2, 2) Or .intNormalTrio(1, 3) = .intNormalTrio(2, 3) Or .intNormalTrio(1, 3) = .intNormalDuo(2, 1) Or .intNormalTrio(1, 3) = .intNormalDuo(2, 2) Then
                        booAnswer = False
                        strError = strError & udtPlayer(.intNormalTrio(1, 3)).strName & " is used twice in normal lines 1 and 2." & vbNewLine
                    End If

                    If .intNormalDuo(1, 1) = .intNormalTrio(2, 1) Or .intNormalDuo(1, 1) = .intNormalTrio(2, 2) Or .intNormalDuo(1, 1) = .intNormalTrio(2, 3) Or .intNormalDuo(1, 1) = .intNormalDuo(2, 1) Or .intNormalDuo(1, 1) = .intNormalDuo(2, 2) Then
                        booAnswer = False
                        strError = strError & udtPlayer(.intNormalDuo(1, 1)).strName & " is used twice in normal lines 1 and 2." & vbNewLine
                    End If


                    If .intNormalDuo(1, 2) = .intNormalTrio(2, 1) Or .intNormalDuo(1, 2) = .intNormalTrio(2, 2) Or .intNormalDuo(1, 2) = .intNormalTrio(2, 3) Or .intNormalDuo(1, 2) = .intNormalDuo(2, 1) Or .intNormalDuo(1, 2) = .intNormalDuo(2, 2) Then
                        booAnswer = False
                        strError = strError & udtPlayer(.intNormalDuo(1, 2)).strName & " is used twice in normal lines 1 and 2." & vbNewLine
                    End If

                End If

                If udtLeague.booBlockPlayerFromPlayingLines123 = True Then

                    If .intNormalTrio(1, 1) = .intNormalTrio(3, 1) Or .intNormalTrio(1, 1) = .intNormalTrio(3, 2) Or .intNormalTrio(1, 1) = .intNormalTrio(3, 3) Or .intNormalTrio(1, 1) = .intNormalDuo(3, 1) Or .intNormalTrio(1, 1) = .intNormalDuo(3, 2) Then
                        booAnswer = False
                        strError = strError & udtPlayer(.intNormalTrio(1, 1)).strName & " is used twice in normal lines 1 and 3." & vbNewLine
                    End If

                    If .intNormalTrio(1, 2) = .intNormalTrio(3, 1) Or .intNormalTrio(1, 2) = .intNormalTrio(3, 2) Or .intNormalTrio(1, 2) = .intNormalTrio(3, 3) Or .intNormalTrio(1, 2) = .intNormalDuo(3, 1) Or .intNormalTrio(1, 2) = .intNormalDuo(3, 2) Then
                        booAnswer = False
                        strError = strError & udtPlayer(.intNormalTrio(1, 2)).strName & " is used twice in normal lines 1 and 3." & vbNewLine
                    End If

                    If .intNormalTrio(1, 3) = .intNormalTrio(3, 1) Or .intNormalTrio(1, 3) = .intNormalTrio(3, 2) Or .intNormalTrio(1, 3) = .intNormalTrio(3, 3) Or .intNormalTrio(1, 3) = .intNormalDuo(3, 1) Or .intNormalTrio(1, 3) = .intNormalDuo(3, 2) Then
                        booAnswer = False
                        strError = strError & udtPlayer(.intNormalTrio(1, 3)).strName & " is used twice in normal lines 1 and 3." & vbNewLine
                    End If

                    If .intNormalDuo(1, 1) = .intNormalTrio(3, 1) Or .intNormalDuo(1, 1) = .intNormalTrio(3, 2) Or .intNormalDuo(1, 1) = .intNormalTrio(3, 3) Or .intNormalDuo(1, 1) = .intNormalDuo(3, 1) Or .intNormalDuo(1, 1) = .intNormalDuo(3, 2) Then
                        booAnswer = False
                        strError = strError & udtPlayer(.intNormalDuo(1, 1)).strName & " is used twice in normal lines 1 and 3." & vbNewLine
                    End If


                    If .intNormalDuo(1, 2) = .intNormalTrio(3, 1) Or .intNormalDuo(1, 2) = .intNormalTrio(3, 2) Or .intNormalDuo(1, 2) = .intNormalTrio(3, 3) Or .intNormalDuo(1, 2) = .intNormalDuo(3, 1) Or .intNormalDuo(1, 2) = .intNormalDuo(3, 2) Then
                        booAnswer = False
                        strError = strError & udtPlayer(.intNormalDuo(1, 2)).strName & " is used twice in normal lines 1 and 3." & vbNewLine
                    End If

                    If .intNormalTrio(2, 1) = .intNormalTrio(3, 1) Or .intNormalTrio(2, 1) = .intNormalTrio(3, 2) Or .intNormalTrio(2, 1) = .intNormalTrio(3, 3) Or .intNormalTrio(2, 1) = .intNormalDuo(3, 1) Or .intNormalTrio(2, 1) = .intNormalDuo(3, 2) Then
                        booAnswer = False
                        strError = strError & udtPlayer(.intNormalTrio(2, 1)).strName & " is used twice in normal lines 2 and 3." & vbNewLine
                    End If

                    If .intNormalTrio(2, 2) = .intNormalTrio(3, 1) Or .intNormalTrio(2, 2) = .intNormalTrio(3, 2) Or .intNormalTrio(2, 2) = .intNormalTrio(3, 3) Or .intNormalTrio(2, 2) = .intNormalDuo(3, 1) Or .intNormalTrio(2, 2) = .intNormalDuo(3, 2) Then
                        booAnswer = False
                        strError = strError & udtPlayer(.intNormalTrio(2, 2)).strName & " is used twice in normal lines 2 and 3." & vbNewLine
                    End If

                    If .intNormalTrio(2, 3) = .intNormalTrio(3, 1) Or .intNormalTrio(2, 3) = .intNormalTrio(3, 2) Or .intNormalTrio(2, 3) = .intNormalTrio(3, 3) Or .intNormalTrio(2, 3) = .intNormalDuo(3, 1) Or .intNormalTrio(2, 3) = .intNormalDuo(3, 2) Then
                        booAnswer = False
                        strError = strError & udtPlayer(.intNormalTrio(2, 3)).strName & " is used twice in normal lines 2 and 3." & vbNewLine
                    End If

                    If .intNormalDuo(2, 1) = .intNormalTrio(3, 1) Or .intNormalDuo(2, 1) = .intNormalTrio(3, 2) Or .intNormalDuo(2, 1) = .intNormalTrio(3, 3) Or .intNormalDuo(2, 1) = .intNormalDuo(3, 1) Or .intNormalDuo(2, 1) = .intNormalDuo(3, 2) Then
                        booAnswer = False
                        strError = strError & udtPlayer(.intNormalDuo(2, 1)).strName & " is used twice in normal lines 2 and 3." & vbNewLine
                    End If


                    If .intNormalDuo(2, 2) = .intNormalTrio(3, 1) Or .intNormalDuo(2, 2) = .intNormalTrio(3, 2) Or .intNormalDuo(2, 2) = .intNormalTrio(3, 3) Or .intNormalDuo(2, 2) = .intNormalDuo(3, 1) Or .intNormalDuo(2, 2) = .intNormalDuo(3, 2) Then
                        booAnswer = False
                        strError = strError & udtPlayer(.intNormalDuo(2, 2)).strName & " is used twice in normal lines 2 and 3." & vbNewLine
                    End If

                End If

                ' There are two units each for PP, PK, 4 vs 4 and PK3. The PP forwards use three
                ' slots, like the normal lines.
                For intX = 1 To 2
                    ' Only the PP forwards use slot 3. This loop, nested in the unit loop, covers
                    ' PP units 1 and 2, one unit per pass of intX.
                    For intY = 1 To 3

                        ' PP empty messages give the unit number after "PP line" and the slot
                        ' label from strPosition, in the same way the normal lines do.
                        If .intPPTrio(intX, intY) = 0 Then
                            booAnswer = False
                            strError = strError & "PP line " & intX & " " & strPosition(intY) & " is empty." & vbNewLine
                        ElseIf udtPlayer(.intPPTrio(intX, intY)).intStatus(intDay) <> 3 Or udtPlayer(.intPPTrio(intX, intY)).intTeam <> intTeam Then
                            booAnswer = False
                            strError = strError & udtPlayer(.intPPTrio(intX, intY)).strName & " is not on Pro roster for this team." & vbNewLine
                            ' Every wipe in this function passes WipePlayerFromTeamLinesType.Pro,
                            ' whatever the slot type, so PP, PK and other special slots are wiped
                            ' with the same arguments as the normal lines.
                            WipePlayerFromTeamLines(intTeam, .intPPTrio(intX, intY), intDay, False, WipePlayerFromTeamLinesType.Pro)
                        ElseIf udtPlayer(.intPPTrio(intX, intY)).sngCondition + (sngLowestRecoveryRate * (intDay - 1)) < 95 Or udtPlayer(.intPPTrio(intX, intY)).intSuspension >= intDay Then
                            booAnswer = False
                            strError = strError & udtPlayer(.intPPTrio(intX, intY)).strName & " is injured or suspended." & vbNewLine
                            WipePlayerFromTeamLines(intTeam, .intPPTrio(intX, intY), intDay, False, WipePlayerFromTeamLinesType.Pro)
                        End If

                    Next

                    ' This one loop covers every two-slot group of the PP, PK, 4 vs 4 and PK3
                    ' units. Here PK and 4 vs 4 lines have two forwards, so their trio arrays are
                    ' only checked at positions 1 and 2, unlike the three-forward PP trio above.
                    For intY = 1 To 2

                        ' In each pass of this two-slot loop the PP defenseman comes first, then
                        ' the PK, 4 vs 4 and PK3 slots at the same index. Messages therefore come
                        ' out grouped by slot index, not by unit type.
                        If .intPPDuo(intX, intY) = 0 Then
                            booAnswer = False
                            strError = strError & "PP line " & intX & " Defense #" & intY & " is empty." & vbNewLine
                        ElseIf udtPlayer(.intPPDuo(intX, intY)).intStatus(intDay) <> 3 Or udtPlayer(.intPPDuo(intX, intY)).intTeam <> intTeam Then
                            booAnswer = False
                            strError = strError & udtPlayer(.intPPDuo(intX, intY)).strName & " is not on Pro roster for this team." & vbNewLine
                            WipePlayerFromTeamLines(intTeam, .intPPDuo(intX, intY), intDay, False, WipePlayerFromTeamLinesType.Pro)
                        ElseIf udtPlayer(.intPPDuo(intX, intY)).sngCondition + (sngLowestRecoveryRate * (intDay - 1)) < 95 Or udtPlayer(.intPPDuo(intX, intY)).intSuspension >= intDay Then
                            booAnswer = False
                            strError = strError & udtPlayer(.intPPDuo(intX, intY)).strName & " is injured or suspended." & vbNewLine
                            WipePlayerFromTeamLines(intTeam, .intPPDuo(intX, intY), intDay, False, WipePlayerFromTeamLinesType.Pro)
                        End If

                        ' PK forwards are checked inside the two-slot loop, because a PK line uses
                        ' two forwards.
                        If .intPKTrio(intX, intY) = 0 Then
                            ' strPosition(intY) is only read with intY 1 or 2 here, so a PK
                            ' forward message uses the first two labels of that array.
                            booAnswer = False
                            strError = strError & "PK line " & intX & " " & strPosition(intY) & " is empty." & vbNewLine
                        ElseIf udtPlayer(.intPKTrio(intX, intY)).intStatus(intDay) <> 3 Or udtPlayer(.intPKTrio(intX, intY)).intTeam <> intTeam Then
                            booAnswer = False
                            strError = strError & udtPlayer(.intPKTrio(intX, intY)).strName & " is not on Pro roster for this team." & vbNewLine
                            WipePlayerFromTeamLines(intTeam, .intPKTrio(intX, intY), intDay, False, WipePlayerFromTeamLinesType.Pro)
                        ElseIf udtPlayer(.intPKTrio(intX, intY)).sngCondition + (sngLowestRecoveryRate * (intDay - 1)) < 95 Or udtPlayer(.intPKTrio(intX, intY)).intSuspension >= intDay Then
                            booAnswer = False
                            strError = strError & udtPlayer(.intPKTrio(intX, intY)).strName & " is injured or suspended." & vbNewLine
                            WipePlayerFromTeamLines(intTeam, .intPKTrio(intX, intY), intDay, False, WipePlayerFromTeamLinesType.Pro)
                        End If

                        ' PK defensemen get the same chain, with messages numbered "Defense #1" or
                        ' "#2" within PK unit intX.
                        If .intPKDuo(intX, intY) = 0 Then
                            booAnswer = False
                            strError = strError & "PK line " & intX & " Defense #" & intY & " is empty." & vbNewLine
                        ElseIf udtPlayer(.intPKDuo(intX, intY)).intStatus(intDay) <> 3 Or udtPlayer(.intPKDuo(intX, intY)).intTeam <> intTeam Then
                            booAnswer = False
                            strError = strError & udtPlayer(.intPKDuo(intX, intY)).strName & " is not on Pro roster for this team." & vbNewLine
                            WipePlayerFromTeamLines(intTeam, .intPKDuo(intX, intY), intDay, False, WipePlayerFromTeamLinesType.Pro)
                        ElseIf udtPlayer(.intPKDuo(intX, intY)).sngCondition + (sngLowestRecoveryRate * (intDay - 1)) < 95 Or udtPlayer(.intPKDuo(intX, intY)).intSuspension >= intDay Then
                            booAnswer = False
                            strError = strError & udtPlayer(.intPKDuo(intX, intY)).strName & " is injured or suspended." & vbNewLine
                            WipePlayerFromTeamLines(intTeam, .intPKDuo(intX, intY), intDay, False, WipePlayerFromTeamLinesType.Pro)
                        End If

                        ' 4 vs 4 forwards are also limited to two slots.
                        If .int44Trio(intX, intY) = 0 Then
                            ' 4 vs 4 forward slots are labelled through strPosition like the PK
                            ' ones, again with intY 1 or 2 only.
                            booAnswer = False
                            strError = strError & "4 vs 4 line " & intX & " " & strPosition(intY) & " is empty." & vbNewLine
                        ElseIf udtPlayer(.int44Trio(intX, intY)).intStatus(intDay) <> 3 Or udtPlayer(.int44Trio(intX, intY)).intTeam <> intTeam Then
                            booAnswer = False
                            strError = strError & udtPlayer(.int44Trio(intX, intY)).strName & " is not on Pro roster for this team." & vbNewLine
                            WipePlayerFromTeamLines(intTeam, .int44Trio(intX, intY), intDay, False, WipePlayerFromTeamLinesType.Pro)
                        ElseIf udtPlayer(.int44Trio(intX, intY)).sngCondition + (sngLowestRecoveryRate * (intDay - 1)) < 95 Or udtPlayer(.int44Trio(intX, intY)).intSuspension >= intDay Then
                            booAnswer = False
                            strError = strError & udtPlayer(.int44Trio(intX, intY)).strName & " is injured or suspended." & vbNewLine
                            WipePlayerFromTeamLines(intTeam, .int44Trio(intX, intY), intDay, False, WipePlayerFromTeamLinesType.Pro)
                        End If

                        ' 4 vs 4 defensemen follow the same empty, roster and fitness order as
                        ' every other skater slot, and use the same wipe arguments.
                        If .int44Duo(intX, intY) = 0 Then
                            booAnswer = False
                            strError = strError & "4 vs 4 line " & intX & " Defense #" & intY & " is empty." & vbNewLine
                        ElseIf udtPlayer(.int44Duo(intX, intY)).intStatus(intDay) <> 3 Or udtPlayer(.int44Duo(intX, intY)).intTeam <> intTeam Then
                            booAnswer = False
                            strError = strError & udtPlayer(.int44Duo(intX, intY)).strName & " is not on Pro roster for this team." & vbNewLine
                            WipePlayerFromTeamLines(intTeam, .int44Duo(intX, intY), intDay, False, WipePlayerFromTeamLinesType.Pro)
                        ElseIf udtPlayer(.int44Duo(intX, intY)).sngCondition + (sngLowestRecoveryRate * (intDay - 1)) < 95 Or udtPlayer(.int44Duo(intX, intY)).intSuspension >= intDay Then
                            booAnswer = False
                            strError = strError & udtPlayer(.int44Duo(intX, intY)).strName & " is injured or suspended." & vbNewLine
                            WipePlayerFromTeamLines(intTeam, .int44Duo(intX, intY), intDay, False, WipePlayerFromTeamLinesType.Pro)
                        End If

                        ' PK3 defensemen follow the same chain. The single PK3 forward is checked
                        ' after this loop.
                        If .intPK3Duo(intX, intY) = 0 Then
                            ' The PK3 defense pair is handled inside the loop, so both PK3
                            ' defensemen of unit intX are checked before its single forward below.
                            booAnswer = False
                            strError = strError & "PK3 line " & intX & " Defense #" & intY & " is empty." & vbNewLine
                        ElseIf udtPlayer(.intPK3Duo(intX, intY)).intStatus(intDay) <> 3 Or udtPlayer(.intPK3Duo(intX, intY)).intTeam <> intTeam Then
                            booAnswer = False
                            strError = strError & udtPlayer(.intPK3Duo(intX, intY)).strName & " is not on Pro roster for this team." & vbNewLine
                            WipePlayerFromTeamLines(intTeam, .intPK3Duo(intX, intY), intDay, False, WipePlayerFromTeamLinesType.Pro)
                        ElseIf udtPlayer(.intPK3Duo(intX, intY)).sngCondition + (sngLowestRecoveryRate * (intDay - 1)) < 95 Or udtPlayer(.intPK3Duo(intX, intY)).intSuspension >= intDay Then
                            booAnswer = False
                            strError = strError & udtPlayer(.intPK3Duo(intX, intY)).strName & " is injured or suspended." & vbNewLine
                            WipePlayerFromTeamLines(intTeam, .intPK3Duo(intX, intY), intDay, False, WipePlayerFromTeamLinesType.Pro)
                        End If

                    Next

                    ' A PK3 unit has one forward, at index 1 of intPK3Trio, plus the two
                    ' defensemen checked in the loop above.
                    If .intPK3Trio(intX, 1) = 0 Then
                        ' Only index 1 of intPK3Trio is read anywhere in this function, for the
                        ' empty, roster, fitness and repeat tests alike. The message says
                        ' "forward" instead of a strPosition label.
                        booAnswer = False
                        strError = strError & "PK3 line " & intX & " forward is empty." & vbNewLine
                    ElseIf udtPlayer(.intPK3Trio(intX, 1)).intStatus(intDay) <> 3 Or udtPlayer(.intPK3Trio(intX, 1)).intTeam <> intTeam Then
                        booAnswer = False
                        strError = strError & udtPlayer(.intPK3Trio(intX, 1)).strName & " is not on Pro roster for this team." & vbNewLine
                        WipePlayerFromTeamLines(intTeam, .intPK3Trio(intX, 1), intDay, False, WipePlayerFromTeamLinesType.Pro)
                    ElseIf udtPlayer(.intPK3Trio(intX, 1)).sngCondition + (sngLowestRecoveryRate * (intDay - 1)) < 95 Or udtPlayer(.intPK3Trio(intX, 1)).intSuspension >= intDay Then
                        booAnswer = False
                        strError = strError & udtPlayer(.intPK3Trio(intX, 1)).strName & " is injured or suspended." & vbNewLine
                        WipePlayerFromTeamLines(intTeam, .intPK3Trio(intX, 1), intDay, False, WipePlayerFromTeamLinesType.Pro)
                    End If

                    ' PP units use the same five-slot pairwise distinctness rule as normal lines.
                    If .intPPTrio(intX, 1) = .intPPTrio(intX, 2) Or .intPPTrio(intX, 1) = .intPPTrio(intX, 3) Or .intPPTrio(intX, 1) = .intPPDuo(intX, 1) Or .intPPTrio(intX, 1) = .intPPDuo(intX, 2) Then
                        ' These repeat tests run only after every slot of unit intX, across all
                        ' four unit types, has been through the chains above. Each unit is
                        ' therefore fully scanned, and possibly wiped, before its players are
                        ' compared.
                        booAnswer = False
                        strError = strError & udtPlayer(.intPPTrio(intX, 1)).strName & " is used twice in PP line#" & intX & vbNewLine
                    End If

                    If .intPPTrio(intX, 2) = .intPPTrio(intX, 3) Or .intPPTrio(intX, 2) = .intPPDuo(intX, 1) Or .intPPTrio(intX, 2) = .intPPDuo(intX, 2) Then
                        booAnswer = False
                        strError = strError & udtPlayer(.intPPTrio(intX, 2)).strName & " is used twice in PP line#" & intX & vbNewLine
                    End If

                    If .intPPTrio(intX, 3) = .intPPDuo(intX, 1) Or .intPPTrio(intX, 3) = .intPPDuo(intX, 2) Then
                        booAnswer = False
                        strError = strError & udtPlayer(.intPPTrio(intX, 3)).strName & " is used twice in PP line#" & intX & vbNewLine
                    End If

                    If .intPPDuo(intX, 1) = .intPPDuo(intX, 2) Then
                        booAnswer = False
                        ' When the two PP defensemen match, including when both slots are empty,
                        ' the message names the player in defense slot 1.
                        strError = strError & udtPlayer(.intPPDuo(intX, 1)).strName & " is used twice PP in line#" & intX & vbNewLine
                    End If


                    ' PK and 4 vs 4 units have four slots, so six pairs are compared.
                    If .intPKTrio(intX, 1) = .intPKTrio(intX, 2) Or .intPKTrio(intX, 1) = .intPKDuo(intX, 1) Or .intPKTrio(intX, 1) = .intPKDuo(intX, 2) Then
                        ' A PK unit has four slots, so three tests cover its six pairs: forward 1
                        ' against the other three, forward 2 against both defensemen, and then the
                        ' two defensemen together.
                        booAnswer = False
                        strError = strError & udtPlayer(.intPKTrio(intX, 1)).strName & " is used twice in PK line#" & intX & vbNewLine
                    End If

                    If .intPKTrio(intX, 2) = .intPKDuo(intX, 1) Or .intPKTrio(intX, 2) = .intPKDuo(intX, 2) Then
                        booAnswer = False
                        strError = strError & udtPlayer(.intPKTrio(intX, 2)).strName & " is used twice in PK line#" & intX & vbNewLine
                    End If

                    If .intPKDuo(intX, 1) = .intPKDuo(intX, 2) Then
                        booAnswer = False
                        strError = strError & udtPlayer(.intPKDuo(intX, 1)).strName & " is used twice PK in line#" & intX & vbNewLine
                    End If

                    ' The 4 vs 4 unit uses the same six-pair layout as PK: two forwards and two
                    ' defensemen.
                    If .int44Trio(intX, 1) = .int44Trio(intX, 2) Or .int44Trio(intX, 1) = .int44Duo(intX, 1) Or .int44Trio(intX, 1) = .int44Duo(intX, 2) Then
                        booAnswer = False
                        strError = strError & udtPlayer(.int44Trio(intX, 1)).strName & " is used twice in 4 vs 4 line#" & intX & vbNewLine
                    End If

                    If .int44Trio(intX, 2) = .int44Duo(intX, 1) Or .int44Trio(intX, 2) = .int44Duo(intX, 2) Then
                        booAnswer = False
                        strError = strError & udtPlayer(.int44Trio(intX, 2)).strName & " is used twice in 4 vs 4 line#" & intX & vbNewLine
                    End If

                    If .int44Duo(intX, 1) = .int44Duo(intX, 2) Then
                        booAnswer = False
                        strError = strError & udtPlayer(.int44Duo(intX, 1)).strName & " is used twice 4 vs 4 in line#" & intX & vbNewLine
                    End If

                    ' A PK3 unit has three slots, so three pairs are compared.
                    If .intPK3Trio(intX, 1) = .intPK3Duo(intX, 1) Or .intPK3Trio(intX, 1) = .intPK3Duo(intX, 2) Then
                        ' PK3 has one forward and two defensemen. The forward is compared with
                        ' both defensemen here, and the defensemen are compared with each other in
                        ' the next test.
                        booAnswer = False
                        strError = strError & udtPlayer(.intPK3Trio(intX, 1)).strName & " is used twice in PK3 line#" & intX & vbNewLine
                    End If

                    If .intPK3Duo(intX, 1) = .intPK3Duo(intX, 2) Then
                        booAnswer = False
                        strError = strError & udtPlayer(.intPK3Duo(intX, 1)).strName & " is used twice PK3 in line#" & intX & vbNewLine
                    End If

                Next

                ' With this flag on, unit 1 and unit 2 of each special team (PP, PK, 4 vs 4 and
                ' PK3) may not share a player. Each comparison only covers the slots that unit
                ' type has: PP has 3 forwards and 2 defensemen, PK and 4 vs 4 have 2 and 2, and
                ' PK3 has 1 and 2.
                If udtLeague.booBlockPlayerFromPlayingLines1inPPPK = True Then

                    ' Each test compares one unit 1 PP slot with all five unit 2 PP slots, so five
                    ' tests make twenty-five comparisons. Messages name the unit 1 player.
                    If .intPPTrio(1, 1) = .intPPTrio(2, 1) Or .intPPTrio(1, 1) = .intPPTrio(2, 2) Or .intPPTrio(1, 1) = .intPPTrio(2, 3) Or .intPPTrio(1, 1) = .intPPDuo(2, 1) Or .intPPTrio(1, 1) = .intPPDuo(2, 2) Then
                        booAnswer = False
                        strError = strError & udtPlayer(.intPPTrio(1, 1)).strName & " is used twice in PP lines 1 and 2." & vbNewLine
                    End If

                    If .intPPTrio(1, 2) = .intPPTrio(2, 1) Or .intPPTrio(1, 2) = .intPPTrio(2, 2) Or .intPPTrio(1, 2) = .intPPTrio(2, 3) Or .intPPTrio(1, 2) = .intPPDuo(2, 1) Or .intPPTrio(1, 2) = .intPPDuo(2, 2) Then
                        booAnswer = False
                        strError = strError & udtPlayer(.intPPTrio(1, 2)).strName & " is used twice in PP lines 1 and 2." & vbNewLine
                    End If

                    If .intPPTrio(1, 3) = .intPPTrio(2, 1) Or .intPPTrio(1, 3) = .intPPTrio(2, 2) Or .intPPTrio(1, 3) = .intPPTrio(2, 3) Or .intPPTrio(1, 3) = .intPPDuo(2, 1) Or .intPPTrio(1, 3) = .intPPDuo(2, 2) Then
                        booAnswer = False
                        strError = strError & udtPlayer(.intPPTrio(1, 3)).strName & " is used twice in PP lines 1 and 2." & vbNewLine
                    End If

                    If .intPPDuo(1, 1) = .intPPTrio(2, 1) Or .intPPDuo(1, 1) = .intPPTrio(2, 2) Or .intPPDuo(1, 1) = .intPPTrio(2, 3) Or .intPPDuo(1, 1) = .intPPDuo(2, 1) Or .intPPDuo(1, 1) = .intPPDuo(2, 2) Then
                        booAnswer = False
                        strError = strError & udtPlayer(.intPPDuo(1, 1)).strName & " is used twice in PP lines 1 and 2." & vbNewLine
                    End If


                    If .intPPDuo(1, 2) = .intPPTrio(2, 1) Or .intPPDuo(1, 2) = .intPPTrio(2, 2) Or .intPPDuo(1, 2) = .intPPTrio(2, 3) Or .intPPDuo(1, 2) = .intPPDuo(2, 1) Or .intPPDuo(1, 2) = .intPPDuo(2, 2) Then
                        booAnswer = False
                        strError = strError & udtPlayer(.intPPDuo(1, 2)).strName & " is used twice in PP lines 1 and 2." & vbNewLine
                    End If

                    ' PK units are compared four slots against four, which makes sixteen
                    ' comparisons in four tests.
                    If .intPKTrio(1, 1) = .intPKTrio(2, 1) Or .intPKTrio(1, 1) = .intPKTrio(2, 2) Or .intPKTrio(1, 1) = .intPKDuo(2, 1) Or .intPKTrio(1, 1) = .intPKDuo(2, 2) Then
                        booAnswer = False
                        strError = strError & udtPlayer(.intPKTrio(1, 1)).strName & " is used twice in PK lines 1 and 2." & vbNewLine
                    End If

                    If .intPKTrio(1, 2) = .intPKTrio(2, 1) Or .intPKTrio(1, 2) = .intPKTrio(2, 2) Or .intPKTrio(1, 2) = .intPKDuo(2, 1) Or .intPKTrio(1, 2) = .intPKDuo(2, 2) Then
                        booAnswer = False
                        strError = strError & udtPlayer(.intPKTrio(1, 2)).strName & " is used twice in PK lines 1 and 2." & vbNewLine
                    End If

                    If .intPKDuo(1, 1) = .intPKTrio(2, 1) Or .intPKDuo(1, 1) = .intPKTrio(2, 2) Or .intPKDuo(1, 1) = .intPKDuo(2, 1) Or .intPKDuo(1, 1) = .intPKDuo(2, 2) Then
                        booAnswer = False
                        strError = strError & udtPlayer(.intPKDuo(1, 1)).strName & " is used twice in PK lines 1 and 2." & vbNewLine
                    End If

                    If .intPKDuo(1, 2) = .intPKTrio(2, 1) Or .intPKDuo(1, 2) = .intPKTrio(2, 2) Or .intPKDuo(1, 2) = .intPKDuo(2, 1) Or .intPKDuo(1, 2) = .intPKDuo(2, 2) Then
                        booAnswer = False
                        strError = strError & udtPlayer(.intPKDuo(1, 2)).strName & " is used twice in PK lines 1 and 2." & vbNewLine
                    End If

                    ' 4 vs 4 units use the same sixteen-comparison layout as PK.
                    If .int44Trio(1, 1) = .int44Trio(2, 1) Or .int44Trio(1, 1) = .int44Trio(2, 2) Or .int44Trio(1, 1) = .int44Duo(2, 1) Or .int44Trio(1, 1) = .int44Duo(2, 2) Then
                        booAnswer = False
                        strError = strError & udtPlayer(.int44Trio(1, 1)).strName & " is used twice in 4vs4 lines 1 and 2." & vbNewLine
                    End If

                    If .int44Trio(1, 2) = .int44Trio(2, 1) Or .int44Trio(1, 2) = .int44Trio(2, 2) Or .int44Trio(1, 2) = .int44Duo(2, 1) Or .int44Trio(1, 2) = .int44Duo(2, 2) Then
                        booAnswer = False
                        strError = strError & udtPlayer(.int44Trio(1, 2)).strName & " is used twice in 4vs4 lines 1 and 2." & vbNewLine
                    End If

                    If .int44Duo(1, 1) = .int44Trio(2, 1) Or .int44Duo(1, 1) = .int44Trio(2, 2) Or .int44Duo(1, 1) = .int44Duo(2, 1) Or .int44Duo(1, 1) = .int44Duo(2, 2) Then
                        booAnswer = False
                        strError = strError & udtPlayer(.int44Duo(1, 1)).strName & " is used twice in 4vs4 lines 1 and 2." & vbNewLine
                    End If

                    If .int44Duo(1, 2) = .int44Trio(2, 1) Or .int44Duo(1, 2) = .int44Trio(2, 2) Or .int44Duo(1, 2) = .int44Duo(2, 1) Or .int44Duo(1, 2) = .int44Duo(2, 2) Then
                        booAnswer = False
                        strError = strError & udtPlayer(.int44Duo(1, 2)).strName & " is used twice in 4vs4 lines 1 and 2." & vbNewLine
                    End If

                    ' PK3 units have three slots each, so there are nine comparisons in three
                    ' tests. Only index 1 of intPK3Trio takes part.
                    If .intPK3Trio(1, 1) = .intPK3Trio(2, 1) Or .intPK3Trio(1, 1) = .intPK3Duo(2, 1) Or .intPK3Trio(1, 1) = .intPK3Duo(2, 2) Then
                        booAnswer = False
                        strError = strError & udtPlayer(.intPK3Trio(1, 1)).strName & " is used twice in PK3 lines 1 and 2." & vbNewLine
                    End If

                    If .intPK3Duo(1, 1) = .intPK3Trio(2, 1) Or .intPK3Duo(1, 1) = .intPK3Duo(2, 1) Or .intPK3Duo(1, 1) = .intPK3Duo(2, 2) Then
                        booAnswer = False
                        strError = strError & udtPlayer(.intPK3Duo(1, 1)).strName & " is used twice in PK3 lines 1 and 2." & vbNewLine
                    End If


                    If .intPK3Duo(1, 2) = .intPK3Trio(2, 1) Or .intPK3Duo(1, 2) = .intPK3Duo(2, 1) Or .intPK3Duo(1, 2) = .intPK3Duo(2, 2) Then
                        booAnswer = False
                        strError = strError & udtPlayer(.intPK3Duo(1, 2)).strName & " is used twice in PK3 lines 1 and 2." & vbNewLine
                    End If

                End If

                ' The last-minute offensive and defensive lines each need three forwards and two
                ' defensemen, all eligible.
                For intY = 1 To 3

                    ' The Off and Def slots of the same index are checked in the same pass, so
                    ' their messages alternate: Off slot 1, Def slot 1, Off slot 2, and so on.
                    If .intLastMinOffTrio(intY) = 0 Then
                        booAnswer = False
                        strError = strError & "LastMinOff line " & strPosition(intY) & " is empty." & vbNewLine
                    ElseIf udtPlayer(.intLastMinOffTrio(intY)).intStatus(intDay) <> 3 Or udtPlayer(.intLastMinOffTrio(intY)).intTeam <> intTeam Then
                        booAnswer = False
                        strError = strError & udtPlayer(.intLastMinOffTrio(intY)).strName & " is not on Pro roster for this team." & vbNewLine
                        WipePlayerFromTeamLines(intTeam, .intLastMinOffTrio(intY), intDay, False, WipePlayerFromTeamLinesType.Pro)
                    ElseIf udtPlayer(.intLastMinOffTrio(intY)).sngCondition + (sngLowestRecoveryRate * (intDay - 1)) < 95 Or udtPlayer(.intLastMinOffTrio(intY)).intSuspension >= intDay Then
                        booAnswer = False
                        strError = strError & udtPlayer(.intLastMinOffTrio(intY)).strName & " is injured or suspended." & vbNewLine
                        WipePlayerFromTeamLines(intTeam, .intLastMinOffTrio(intY), intDay, False, WipePlayerFromTeamLinesType.Pro)
                    End If

                    If .intLastMinDefTrio(intY) = 0 Then
                        booAnswer = False
                        strError = strError & "LastMinDef line " & strPosition(intY) & " is empty." & vbNewLine
                    ElseIf udtPlayer(.intLastMinDefTrio(intY)).intStatus(intDay) <> 3 Or udtPlayer(.intLastMinDefTrio(intY)).intTeam <> intTeam Then
                        booAnswer = False
                        strError = strError & udtPlayer(.intLastMinDefTrio(intY)).strName & " is not on Pro roster for this team." & vbNewLine
                        WipePlayerFromTeamLines(intTeam, .intLastMinDefTrio(intY), intDay, False, WipePlayerFromTeamLinesType.Pro)
                    ElseIf udtPlayer(.intLastMinDefTrio(intY)).sngCondition + (sngLowestRecoveryRate * (intDay - 1)) < 95 Or udtPlayer(.intLastMinDefTrio(intY)).intSuspension >= intDay Then
                        booAnswer = False
                        strError = strError & udtPlayer(.intLastMinDefTrio(intY)).strName & " is injured or suspended." & vbNewLine
                        WipePlayerFromTeamLines(intTeam, .intLastMinDefTrio(intY), intDay, False, WipePlayerFromTeamLinesType.Pro)
                    End If

                Next

                For intY = 1 To 2

                    ' Last-minute defensemen are named "Defense #1" and "#2" in messages, as on
                    ' the other lines.
                    If .intLastMinOffDuo(intY) = 0 Then
                        booAnswer = False
                        strError = strError & "LastMinOff line Defense #" & intY & " is empty." & vbNewLine
                    ElseIf udtPlayer(.intLastMinOffDuo(intY)).intStatus(intDay) <> 3 Or udtPlayer(.intLastMinOffDuo(intY)).intTeam <> intTeam Then
                        booAnswer = False
                        strError = strError & udtPlayer(.intLastMinOffDuo(intY)).strName & " is not on Pro roster for this team." & vbNewLine
                        WipePlayerFromTeamLines(intTeam, .intLastMinOffDuo(intY), intDay, False, WipePlayerFromTeamLinesType.Pro)
                    ElseIf udtPlayer(.intLastMinOffDuo(intY)).sngCondition + (sngLowestRecoveryRate * (intDay - 1)) < 95 Or udtPlayer(.intLastMinOffDuo(intY)).intSuspension >= intDay Then
                        booAnswer = False
                        strError = strError & udtPlayer(.intLastMinOffDuo(intY)).strName & " is injured or suspended." & vbNewLine
                        WipePlayerFromTeamLines(intTeam, .intLastMinOffDuo(intY), intDay, False, WipePlayerFromTeamLinesType.Pro)
                    End If

                    If .intLastMinDefDuo(intY) = 0 Then
                        booAnswer = False
                        strError = strError & "LastMinDef line Defense #" & intY & " is empty." & vbNewLine
                    ElseIf udtPlayer(.intLastMinDefDuo(intY)).intStatus(intDay) <> 3 Or udtPlayer(.intLastMinDefDuo(intY)).intTeam <> intTeam Then
                        booAnswer = False
                        strError = strError & udtPlayer(.intLastMinDefDuo(intY)).strName & " is not on Pro roster for this team." & vbNewLine
                        WipePlayerFromTeamLines(intTeam, .intLastMinDefDuo(intY), intDay, False, WipePlayerFromTeamLinesType.Pro)
                    ElseIf udtPlayer(.intLastMinDefDuo(intY)).sngCondition + (sngLowestRecoveryRate * (intDay - 1)) < 95 Or udtPlayer(.intLastMinDefDuo(intY)).intSuspension >= intDay Then
                        booAnswer = False
                        strError = strError & udtPlayer(.intLastMinDefDuo(intY)).strName & " is injured or suspended." & vbNewLine
                        WipePlayerFromTeamLines(intTeam, .intLastMinDefDuo(intY), intDay, False, WipePlayerFromTeamLinesType.Pro)
                    End If

                Next

                ' Each last-minute line must hold five different players, with each pair compared
                ' once.
                If .intLastMinOffTrio(1) = .intLastMinOffTrio(2) Or .intLastMinOffTrio(1) = .intLastMinOffTrio(3) Or .intLastMinOffTrio(1) = .intLastMinOffDuo(1) Or .intLastMinOffTrio(1) = .intLastMinOffDuo(2) Then
                    ' No test compares the offensive last-minute line with the defensive one, or
                    ' either of them with the normal lines. One player may therefore appear in
                    ' several of these lines.
                    booAnswer = False
                    strError = strError & udtPlayer(.intLastMinOffTrio(1)).strName & " is used twice in LastMinOff line" & vbNewLine
                End If

                If .intLastMinOffTrio(2) = .intLastMinOffTrio(3) Or .intLastMinOffTrio(2) = .intLastMinOffDuo(1) Or .intLastMinOffTrio(2) = .intLastMinOffDuo(2) Then
                    booAnswer = False
                    strError = strError & udtPlayer(.intLastMinOffTrio(2)).strName & " is used twice in LastMinOff line" & vbNewLine
                End If

                If .intLastMinOffTrio(3) = .intLastMinOffDuo(1) Or .intLastMinOffTrio(3) = .intLastMinOffDuo(2) Then
                    booAnswer = False
                    strError = strError & udtPlayer(.intLastMinOffTrio(3)).strName & " is used twice in LastMinOff line" & vbNewLine
                End If

                If .intLastMinOffDuo(1) = .intLastMinOffDuo(2) Then
                    booAnswer = False
                    strError = strError & udtPlayer(.intLastMinOffDuo(1)).strName & " is used twice in LastMinOff line" & vbNewLine
                End If

                ' The defensive last-minute line uses the same four-test, ten-pair layout as the
                ' offensive one.
                If .intLastMinDefTrio(1) = .intLastMinDefTrio(2) Or .intLastMinDefTrio(1) = .intLastMinDefTrio(3) Or .intLastMinDefTrio(1) = .intLastMinDefDuo(1) Or .intLastMinDefTrio(1) = .intLastMinDefDuo(2) Then
                    booAnswer = False
                    strError = strError & udtPlayer(.intLastMinDefTrio(1)).strName & " is used twice in LastMinDef line" & vbNewLine
                End If

                If .intLastMinDefTrio(2) = .intLastMinDefTrio(3) Or .intLastMinDefTrio(2) = .intLastMinDefDuo(1) Or .intLastMinDefTrio(2) = .intLastMinDefDuo(2) Then
                    booAnswer = False
                    strError = strError & udtPlayer(.intLastMinDefTrio(2)).strName & " is used twice in LastMinDef line" & vbNewLine
                End If

                If .intLastMinDefTrio(3) = .intLastMinDefDuo(1) Or .intLastMinDefTrio(3) = .intLastMinDefDuo(2) Then
                    booAnswer = False
                    strError = strError & udtPlayer(.intLastMinDefTrio(3)).strName & " is used twice in LastMinDef line" & vbNewLine
                End If

                If .intLastMinDefDuo(1) = .intLastMinDefDuo(2) Then
                    booAnswer = False
                    strError = strError & udtPlayer(.intLastMinDefDuo(1)).strName & " is used twice in LastMinDef line" & vbNewLine
                End If

                ' All six extra forward slots and all six extra defense slots, indexes 0 to 5,
                ' must be filled with eligible players.
                For intX = 0 To 5

                    ' intX is written into the message as it stands, so the first slot is reported
                    ' as "Extra Forward #0", not #1.
                    If .intExtraForward(intX) = 0 Then
                        booAnswer = False
                        strError = strError & "Extra Forward #" & intX & " is empty." & vbNewLine
                    ElseIf udtPlayer(.intExtraForward(intX)).intStatus(intDay) <> 3 Or udtPlayer(.intExtraForward(intX)).intTeam <> intTeam Then
                        booAnswer = False
                        strError = strError & udtPlayer(.intExtraForward(intX)).strName & " is not on Pro roster for this team." & vbNewLine
                        WipePlayerFromTeamLines(intTeam, .intExtraForward(intX), intDay, False, WipePlayerFromTeamLinesType.Pro)
                    ElseIf udtPlayer(.intExtraForward(intX)).sngCondition + (sngLowestRecoveryRate * (intDay - 1)) < 95 Or udtPlayer(.intExtraForward(intX)).intSuspension >= intDay Then
                        booAnswer = False
                        strError = strError & udtPlayer(.intExtraForward(intX)).strName & " is injured or suspended." & vbNewLine
                        WipePlayerFromTeamLines(intTeam, .intExtraForward(intX), intDay, False, WipePlayerFromTeamLinesType.Pro)
                    End If


                    ' Extra defense slots go through the same chain in the same pass, so for each
                    ' index the extra forward message comes before the extra defense message.
                    If .intExtraDefense(intX) = 0 Then
                        booAnswer = False
                        strError = strError & "Extra Defense #" & intX & " is empty." & vbNewLine
                    ElseIf udtPlayer(.intExtraDefense(intX)).intStatus(intDay) <> 3 Or udtPlayer(.intExtraDefense(intX)).intTeam <> intTeam Then
                        booAnswer = False
                        strError = strError & udtPlayer(.intExtraDefense(intX)).strName & " is not on Pro roster for this team." & vbNewLine
                        WipePlayerFromTeamLines(intTeam, .intExtraDefense(intX), intDay, False, WipePlayerFromTeamLinesType.Pro)
                    ElseIf udtPlayer(.intExtraDefense(intX)).sngCondition + (sngLowestRecoveryRate * (intDay - 1)) < 95 Or udtPlayer(.intExtraDefense(intX)).intSuspension >= intDay Then
                        booAnswer = False
                        strError = strError & udtPlayer(.intExtraDefense(intX)).strName & " is injured or suspended." & vbNewLine
                        WipePlayerFromTeamLines(intTeam, .intExtraDefense(intX), intDay, False, WipePlayerFromTeamLinesType.Pro)
                    End If

                    ' Penalty shot slots are numbered 1 to 5, so index 0 is skipped here.
                    If intX <> 0 Then


                        ' The penalty shot checks share the extra-slot loop. The messages for
                        ' shooter intX therefore come right after the extra forward and extra
                        ' defense messages for that index.
                        If .intPenaltyShot(intX) = 0 Then
                            booAnswer = False
                            strError = strError & "Penalty Shot Player #" & intX & " is empty." & vbNewLine
                        ElseIf udtPlayer(.intPenaltyShot(intX)).intStatus(intDay) <> 3 Or udtPlayer(.intPenaltyShot(intX)).intTeam <> intTeam Then
                            booAnswer = False
                            strError = strError & udtPlayer(.intPenaltyShot(intX)).strName & " is not on Pro roster for this team." & vbNewLine
                            WipePlayerFromTeamLines(intTeam, .intPenaltyShot(intX), intDay, False, WipePlayerFromTeamLinesType.Pro)
                        ElseIf udtPlayer(.intPenaltyShot(intX)).sngCondition + (sngLowestRecoveryRate * (intDay - 1)) < 95 Or udtPlayer(.intPenaltyShot(intX)).intSuspension >= intDay Then
                            booAnswer = False
                            strError = strError & udtPlayer(.intPenaltyShot(intX)).strName & " is injured or suspended." & vbNewLine
                            WipePlayerFromTeamLines(intTeam, .intPenaltyShot(intX), intDay, False, WipePlayerFromTeamLinesType.Pro)
                        End If

                    End If

                Next


                ' Extra forwards 1 to 3 form the Normal group and 4 to 5 the PP group. Repeats are
                ' only looked for inside a group.
                If .intExtraForward(1) = .intExtraForward(2) Or .intExtraForward(1) = .intExtraForward(3) Then
                    ' Extra forward index 0 is required and checked above, but no repeat test here
                    ' reads it, so it may hold the same player as any other extra forward.
                    booAnswer = False
                    strError = strError & udtPlayer(.intExtraForward(1)).strName & " is used twice in Extra Forward Normal" & vbNewLine
                End If

                If .intExtraForward(2) = .intExtraForward(3) Then
                    booAnswer = False
                    strError = strError & udtPlayer(.intExtraForward(2)).strName & " is used twice in Extra Forward Normal" & vbNewLine
                End If

                If .intExtraForward(4) = .intExtraForward(5) Then
                    booAnswer = False
                    strError = strError & udtPlayer(.intExtraForward(4)).strName & " is used twice in Extra Forward PP" & vbNewLine
                End If

                ' Extra defense 1 to 3 form the Normal group. The PK pair, indexes 0 and 5, is
                ' compared on its own below.
                If .intExtraDefense(1) = .intExtraDefense(2) Or .intExtraDefense(1) = .intExtraDefense(3) Then
                    ' In the Normal group, index 1 is compared with 2 and 3, and the next test
                    ' compares 2 with 3, which covers all three pairs.
                    booAnswer = False
                    strError = strError & udtPlayer(.intExtraDefense(1)).strName & " is used twice in Extra Defense Normal" & vbNewLine
                End If

                If .intExtraDefense(2) = .intExtraDefense(3) Then
                    booAnswer = False
                    strError = strError & udtPlayer(.intExtraDefense(2)).strName & " is used twice in Extra Defense Normal" & vbNewLine
                End If

                ' Extra defense index 4 belongs to neither the Normal group nor the PK pair, so no
                ' repeat test reads it.
                If .intExtraDefense(0) = .intExtraDefense(5) Then
                    booAnswer = False
                    strError = strError & udtPlayer(.intExtraDefense(0)).strName & " is used twice in Extra Defense PK" & vbNewLine
                End If


                ' All five penalty shooters must be different players. Each pair is compared once.
                If .intPenaltyShot(1) = .intPenaltyShot(2) Or .intPenaltyShot(1) = .intPenaltyShot(3) Or .intPenaltyShot(1) = .intPenaltyShot(4) Or .intPenaltyShot(1) = .intPenaltyShot(5) Then
                    ' Example: shooters 7, 9, 7, 12, 15 fire only this first test, which names the
                    ' player in slot 1.
                    booAnswer = False
                    strError = strError & udtPlayer(.intPenaltyShot(1)).strName & " is used twice in Extra Penalty Shot" & vbNewLine
                End If

                If .intPenaltyShot(2) = .intPenaltyShot(3) Or .intPenaltyShot(2) = .intPenaltyShot(4) Or .intPenaltyShot(2) = .intPenaltyShot(5) Then
                    booAnswer = False
                    strError = strError & udtPlayer(.intPenaltyShot(2)).strName & " is used twice in Extra Penalty Shot" & vbNewLine
                End If

                If .intPenaltyShot(3) = .intPenaltyShot(4) Or .intPenaltyShot(3) = .intPenaltyShot(5) Then
                    booAnswer = False
                    strError = strError & udtPlayer(.intPenaltyShot(3)).strName & " is used twice in Extra Penalty Shot" & vbNewLine
                End If

                If .intPenaltyShot(4) = .intPenaltyShot(5) Then
                    booAnswer = False
                    strError = strError & udtPlayer(.intPenaltyShot(4)).strName & " is used twice in Extra Penalty Shot" & vbNewLine
                End If

                ' OT lines are checked only when the league allows custom OT lines. Otherwise the
                ' OT slots are not examined at all.
                If (udtLeague.booProCustomOTLines = True) Then
                    ' The slot loop always runs to 10, but only slots up to intProMinForward must
                    ' be filled. Example: with intProMinForward 12, as the example program sets,
                    ' all ten slots are required. With 8, slots 9 and 10 may stay 0.
                    For intX = 1 To 10
                        If .intOTForward(intX) = 0 Then
                            ' OT forward slots past intProMinForward may stay empty. A filled
                            ' optional slot still has to pass the roster and fitness checks.
                            If (intX <= udtLeague.intProMinForward) Then
                                booAnswer = False
                                strError = strError & "OT Forward #" & intX & " is empty." & vbNewLine
                            End If
                        ElseIf udtPlayer(.intOTForward(intX)).intStatus(intDay) <> 3 Or udtPlayer(.intOTForward(intX)).intTeam <> intTeam Then
                            booAnswer = False
                            strError = strError & udtPlayer(.intOTForward(intX)).strName & " is not on Pro roster for this team." & vbNewLine
                            WipePlayerFromTeamLines(intTeam, .intOTForward(intX), intDay, False, WipePlayerFromTeamLinesType.Pro)
                        ElseIf udtPlayer(.intOTForward(intX)).sngCondition + (sngLowestRecoveryRate * (intDay - 1)) < 95 Or udtPlayer(.intOTForward(intX)).intSuspension >= intDay Then
                            booAnswer = False
                            strError = strError & udtPlayer(.intOTForward(intX)).strName & " is injured or suspended." & vbNewLine
                            WipePlayerFromTeamLines(intTeam, .intOTForward(intX), intDay, False, WipePlayerFromTeamLinesType.Pro)
                        End If
                    Next

                    ' The first six OT forward slots must hold six different players. Each pair is
                    ' compared once, and the message names the player in the lower slot.
                    If .intOTForward(1) = .intOTForward(2) Or .intOTForward(1) = .intOTForward(3) Or .intOTForward(1) = .intOTForward(4) Or .intOTForward(1) = .intOTForward(5) Or .intOTForward(1) = .intOTForward(6) Then
                        ' Unlike slots 7 to 10, slots 1 to 6 are compared whatever
                        ' intProMinForward is.
                        booAnswer = False
                        strError = strError & udtPlayer(.intOTForward(1)).strName & " is used twice in OT Forward" & vbNewLine
                    End If

                    If .intOTForward(2) = .intOTForward(3) Or .intOTForward(2) = .intOTForward(4) Or .intOTForward(2) = .intOTForward(5) Or .intOTForward(2) = .intOTForward(6) Then
                        booAnswer = False
                        strError = strError & udtPlayer(.intOTForward(2)).strName & " is used twice in OT Forward" & vbNewLine
                    End If

                    If .intOTForward(3) = .intOTForward(4) Or .intOTForward(3) = .intOTForward(5) Or .intOTForward(3) = .intOTForward(6) Then
                        booAnswer = False
                        strError = strError & udtPlayer(.intOTForward(3)).strName & " is used twice in OT Forward" & vbNewLine
                    End If

                    If .intOTForward(4) = .intOTForward(5) Or .intOTForward(4) = .intOTForward(6) Then
                        booAnswer = False
                        strError = strError & udtPlayer(.intOTForward(4)).strName & " is used twice in OT Forward" & vbNewLine
                    End If

                    If .intOTForward(5) = .intOTForward(6) Then
                        booAnswer = False
                        strError = strError & udtPlayer(.intOTForward(5)).strName & " is used twice in OT Forward" & vbNewLine
                    End If


                    ' Slots 7 to 10 are compared with the earlier slots only when the league
                    ' minimum requires them or they are filled. Two optional slots left at 0 would
                    ' otherwise compare equal and be reported as a repeat.
                    If udtLeague.intProMinForward >= 7 Or .intOTForward(7) <> 0 Then

                        ' Example: with intProMinForward 6 and slot 7 at 0, this test is skipped.
                        ' With a player in slot 7, he is compared with slots 1 to 6 and named if
                        ' he matches one of them.
                        If .intOTForward(7) = .intOTForward(1) Or .intOTForward(7) = .intOTForward(2) Or .intOTForward(7) = .intOTForward(3) Or .intOTForward(7) = .intOTForward(4) Or .intOTForward(7) = .intOTForward(5) Or .intOTForward(7) = .intOTForward(6) Then
                            booAnswer = False
                            strError = strError & udtPlayer(.intOTForward(7)).strName & " is used twice in OT Forward" & vbNewLine
                        End If

                    End If

                    If udtLeague.intProMinForward >= 8 Or .intOTForward(8) <> 0 Then

                        ' Slot 8 is compared with all seven slots before it, including slot 7 even
                        ' when slot 7 was left empty.
                        If .intOTForward(8) = .intOTForward(1) Or .intOTForward(8) = .intOTForward(2) Or .intOTForward(8) = .intOTForward(3) Or .intOTForward(8) = .intOTForward(4) Or .intOTForward(8) = .intOTForward(5) Or .intOTForward(8) = .intOTForward(6) Or .intOTForward(8) = .intOTForward(7) Then
                            booAnswer = False
                            strError = strError & udtPlayer(.intOTForward(8)).strName & " is used twice in OT Forward" & vbNewLine
                        End If

                    End If

                    If udtLeague.intProMinForward >= 9 Or .intOTForward(9) <> 0 Then

                        If .intOTForward(9) = .intOTForward(1) Or .intOTForward(9) = .intOTForward(2) Or .intOTForward(9) = .intOTForward(3) Or .intOTForward(9) = .intOTForward(4) Or .intOTForward(9) = .intOTForward(5) Or .intOTForward(9) = .intOTForward(6) Or .intOTForward(9) = .intOTForward(7) Or .intOTForward(9) = .intOTForward(8) Then
                            booAnswer = False
                            strError = strError & udtPlayer(.intOTForward(9)).strName & " is used twice in OT Forward" & vbNewLine
                        End If

                    End If

                    If udtLeague.intProMinForward >= 10 Or .intOTForward(10) <> 0 Then

                        ' Slot 10 completes the triangle. With all ten slots in play, 15 pairs
                        ' among slots 1 to 6 plus 6 + 7 + 8 + 9 later ones make 45 comparisons.
                        If .intOTForward(10) = .intOTForward(1) Or .intOTForward(10) = .intOTForward(2) Or .intOTForward(10) = .intOTForward(3) Or .intOTForward(10) = .intOTForward(4) Or .intOTForward(10) = .intOTForward(5) Or .intOTForward(10) = .intOTForward(6) Or .intOTForward(10) = .intOTForward(7) Or .intOTForward(10) = .intOTForward(8) Or .intOTForward(10) = .intOTForward(9) Then
                            booAnswer = False
                            strError = strError & udtPlayer(.intOTForward(10)).strName & " is used twice in OT Forward" & vbNewLine
                        End If

                    End If


                    ' All five OT defense slots are required. There is no optional tail as there
                    ' is for forwards.
                    For intX = 1 To 5


                        ' OT defense messages number the slots 1 to 5, matching the array index.
                        If .intOTDefense(intX) = 0 Then
                            booAnswer = False
                            strError = strError & "OT Defense #" & intX & " is empty." & vbNewLine
                        ElseIf udtPlayer(.intOTDefense(intX)).intStatus(intDay) <> 3 Or udtPlayer(.intOTDefense(intX)).intTeam <> intTeam Then
                            booAnswer = False
                            strError = strError & udtPlayer(.intOTDefense(intX)).strName & " is not on Pro roster for this team." & vbNewLine
                            WipePlayerFromTeamLines(intTeam, .intOTDefense(intX), intDay, False, WipePlayerFromTeamLinesType.Pro)
                        ElseIf udtPlayer(.intOTDefense(intX)).sngCondition + (sngLowestRecoveryRate * (intDay - 1)) < 95 Or udtPlayer(.intOTDefense(intX)).intSuspension >= intDay Then
                            booAnswer = False
                            strError = strError & udtPlayer(.intOTDefense(intX)).strName & " is injured or suspended." & vbNewLine
                            WipePlayerFromTeamLines(intTeam, .intOTDefense(intX), intDay, False, WipePlayerFromTeamLinesType.Pro)
                        End If

                    Next


                    ' The five OT defensemen must be different players, with each of the ten pairs
                    ' compared once.
                    If .intOTDefense(1) = .intOTDefense(2) Or .intOTDefense(1) = .intOTDefense(3) Or .intOTDefense(1) = .intOTDefense(4) Or .intOTDefense(1) = .intOTDefense(5) Then
                        booAnswer = False
                        strError = strError & udtPlayer(.intOTDefense(1)).strName & " is used twice in OT Defense" & vbNewLine
                    End If


                    If .intOTDefense(2) = .intOTDefense(3) Or .intOTDefense(2) = .intOTDefense(4) Or .intOTDefense(2) = .intOTDefense(5) Then
                        booAnswer = False
                        strError = strError & udtPlayer(.intOTDefense(2)).strName & " is used twice in OT Defense" & vbNewLine
                    End If

                    If .intOTDefense(3) = .intOTDefense(4) Or .intOTDefense(3) = .intOTDefense(5) Then
                        booAnswer = False
                        strError = strError & udtPlayer(.intOTDefense(3)).strName & " is used twice in OT Defense" & vbNewLine
                    End If

                    If .intOTDefense(4) = .intOTDefense(5) Then
                        booAnswer = False
                        strError = strError & udtPlayer(.intOTDefense(4)).strName & " is used twice in OT Defense" & vbNewLine
                    End If

                End If

                ' Starter and backup slots may not be empty. They go through the same roster and
                ' fitness tests as skaters, but read from udtGoaler.
                If .intStartGoaler = 0 Then
                    ' The goalie tests index udtGoaler, not udtPlayer. A goalie id and a skater id
                    ' may carry the same number, as in the example program, without either being
                    ' mistaken for the other.
                    booAnswer = False
                    strError = strError & "Starting Goalie is empty." & vbNewLine
                ElseIf udtGoaler(.intStartGoaler).intStatus(intDay) <> 3 Or udtGoaler(.intStartGoaler).intTeam <> intTeam Then
                    booAnswer = False
                    strError = strError & udtGoaler(.intStartGoaler).strName & " is not on Pro roster for this team." & vbNewLine
                    ' Goalies are not passed to WipePlayerFromTeamLines. The slot itself is set to
                    ' 0. The same applies to the backup and third goalie below.
                    .intStartGoaler = 0
                ElseIf udtGoaler(.intStartGoaler).sngCondition + (sngLowestRecoveryRate * (intDay - 1)) < 95 Or udtGoaler(.intStartGoaler).intSuspension >= intDay Then
                    ' The goalie fitness test uses the same projection as for skaters:
                    ' sngCondition plus the lowest recovery rate for each day ahead must reach 95.
                    booAnswer = False
                    strError = strError & udtGoaler(.intStartGoaler).strName & " is injured or suspended." & vbNewLine
                    .intStartGoaler = 0
                End If

                ' The backup goes through the same three branches as the starter and is cleared in
                ' the same way.
                If .intBackUpGoaler = 0 Then
                    booAnswer = False
                    strError = strError & "Backup Goalie is empty." & vbNewLine
                ElseIf udtGoaler(.intBackUpGoaler).intStatus(intDay) <> 3 Or udtGoaler(.intBackUpGoaler).intTeam <> intTeam Then
                    booAnswer = False
                    strError = strError & udtGoaler(.intBackUpGoaler).strName & " is not on Pro roster for this team." & vbNewLine
                    .intBackUpGoaler = 0
                ElseIf udtGoaler(.intBackUpGoaler).sngCondition + (sngLowestRecoveryRate * (intDay - 1)) < 95 Or udtGoaler(.intBackUpGoaler).intSuspension >= intDay Then
                    booAnswer = False
                    strError = strError & udtGoaler(.intBackUpGoaler).strName & " is injured or suspended." & vbNewLine
                    .intBackUpGoaler = 0
                End If


                ' When the league dresses two goalies per game, a third goalie is dropped silently
                ' and no error is added.
                If udtLeague.intProGoalerInGame = 2 And .intThirdGoaler <> 0 Then

                    ' This runs before the third goalie's own checks. When two goalies dress, the
                    ' third goalie is therefore never validated or compared. The example program
                    ' sets intProGoalerInGame to 2.
                    .intThirdGoaler = 0

                End If


                ' An empty third goalie slot is accepted, unlike the starter and backup slots, so
                ' this branch is empty on purpose.
                If .intThirdGoaler = 0 Then

                ElseIf udtGoaler(.intThirdGoaler).intStatus(intDay) <> 3 Or udtGoaler(.intThirdGoaler).intTeam <> intTeam Then
                    ' A third goalie who is off the roster is an error, even though leaving the
                    ' slot empty is not.
                    booAnswer = False
                    strError = strError & udtGoaler(.intThirdGoaler).strName & " is not on Pro roster for this team." & vbNewLine
                    .intThirdGoaler = 0
                ElseIf udtGoaler(.intThirdGoaler).sngCondition + (sngLowestRecoveryRate * (intDay - 1)) < 95 Or udtGoaler(.intThirdGoaler).intSuspension >= intDay Then
                    booAnswer = False
                    strError = strError & udtGoaler(.intThirdGoaler).strName & " is injured or suspended." & vbNewLine
                    .intThirdGoaler = 0
                End If

                ' The starter and backup must be different goalies.
                If .intStartGoaler = .intBackUpGoaler Then
                    ' Goalie slots cleared above are 0 by now. A starter and backup that were both
                    ' removed, or both left empty, therefore compare equal and add this message
                    ' too.
                    booAnswer = False
                    strError = strError & "Starting Goalie and BackUp Goalie are the same" & vbNewLine
                End If

                ' The third goalie must differ from both others. The <> 0 test stops an empty
                ' third slot from matching.
                If .intStartGoaler = .intThirdGoaler And .intThirdGoaler <> 0 Then
                    booAnswer = False
                    strError = strError & "Starting Goalie and Third Goalie are the same" & vbNewLine
                End If

                If .intBackUpGoaler = .intThirdGoaler And .intThirdGoaler <> 0 Then
                    booAnswer = False
                    strError = strError & "BackUp Goalie and Third Goalie are the same" & vbNewLine
                End If

                ' Forward time shares may not rise from one line to the next. Example: 35, 30, 20,
                ' 15 passes all three tests, while 30, 35, 20, 15 fails the first. Equal shares
                ' pass, because only a strict rise fails.
                If .intNormalTrioTime(1) < .intNormalTrioTime(2) Then
                    booAnswer = False
                    strError = strError & "Normal Forward Time Lines 1 is smaller than Normal Forward Time Lines 2." & vbNewLine
                End If

                If .intNormalTrioTime(2) < .intNormalTrioTime(3) Then
                    booAnswer = False
                    strError = strError & "Normal Forward Time Lines 1 is smaller than Normal Forward Time Lines 3." & vbNewLine
                End If

                If .intNormalTrioTime(3) < .intNormalTrioTime(4) Then
                    booAnswer = False
                    strError = strError & "Normal Forward Time Lines 1 is smaller than Normal Forward Time Lines 4." & vbNewLine
                End If

                ' Defense shares follow the same non-increasing order across the four pairs.
                If .intNormalDuoTime(1) < .intNormalDuoTime(2) Then
                    booAnswer = False
                    strError = strError & "Normal Defense Time Lines 1 is smaller than Normal Defense Time Lines 2." & vbNewLine
                End If

                If .intNormalDuoTime(2) < .intNormalDuoTime(3) Then
                    booAnswer = False
                    strError = strError & "Normal Defense Time Lines 1 is smaller than Normal Defense Time Lines 3." & vbNewLine
                End If

                If .intNormalDuoTime(3) < .intNormalDuoTime(4) Then
                    booAnswer = False
                    strError = strError & "Normal Defense Time Lines 1 is smaller than Normal Defense Time Lines 4." & vbNewLine
                End If

                ' The four forward shares must add up to exactly 100. Example: 35 + 30 + 20 + 15 =
                ' 100 passes, while 35 + 30 + 20 + 10 = 95 fails.
                If .intNormalTrioTime(1) + .intNormalTrioTime(2) + .intNormalTrioTime(3) + .intNormalTrioTime(4) <> 100 Then
                    booAnswer = False
                    strError = strError & "Total Forward Time Lines is not equal to " & 100 & vbNewLine
                End If

                If .intNormalDuoTime(1) + .intNormalDuoTime(2) + .intNormalDuoTime(3) + .intNormalDuoTime(4) <> 100 Then
                    ' Defense shares must also total exactly 100, and they are judged apart from
                    ' the forwards. A correct forward total does not excuse a wrong defense total.
                    booAnswer = False
                    strError = strError & "Total Defense Time Lines is not equal to " & 100 & vbNewLine
                End If

                ' Every two-unit special team splits its time between unit 1 and unit 2, and the
                ' split must total exactly 100, such as 60 + 40. No ordering is required between
                ' the two units.
                If .intPPTrioTime(1) + .intPPTrioTime(2) <> 100 Then
                    ' A split of 100 + 0 meets this rule. Only the caps further below can reject
                    ' it.
                    booAnswer = False
                    strError = strError & "Total PP Forward Time Lines is not equal to " & 100 & vbNewLine
                End If

                If .intPPDuoTime(1) + .intPPDuoTime(2) <> 100 Then
                    booAnswer = False
                    strError = strError & "Total PP Defense Time Lines is not equal to " & 100 & vbNewLine
                End If

                If .intPKTrioTime(1) + .intPKTrioTime(2) <> 100 Then
                    booAnswer = False
                    strError = strError & "Total PK Forward Time Lines is not equal to " & 100 & vbNewLine
                End If

                If .intPKDuoTime(1) + .intPKDuoTime(2) <> 100 Then
                    booAnswer = False
                    strError = strError & "Total PK Defense Time Lines is not equal to " & 100 & vbNewLine
                End If

                If .int44TrioTime(1) + .int44TrioTime(2) <> 100 Then
                    booAnswer = False
                    strError = strError & "Total 44 Forward Time Lines is not equal to " & 100 & vbNewLine
                End If

                If .int44DuoTime(1) + .int44DuoTime(2) <> 100 Then
                    booAnswer = False
                    strError = strError & "Total 44 Defense Time Lines is not equal to " & 100 & vbNewLine
                End If

                If .intPK3TrioTime(1) + .intPK3TrioTime(2) <> 100 Then
                    booAnswer = False
                    strError = strError & "Total PK3 Forward Time Lines is not equal to " & 100 & vbNewLine
                End If

                If .intPK3DuoTime(1) + .intPK3DuoTime(2) <> 100 Then
                    booAnswer = False
                    strError = strError & "Total PK3 Defense Time Lines is not equal to " & 100 & vbNewLine
                End If

                ' A league cap of 0 means no cap for that line. VB's And evaluates both operands,
                ' but the result is the same. Example: with intMaximumLinesPCT1 = 40, a first line
                ' at 45 fails. With the cap at 0, any share passes as long as the other rules
                ' hold.
                If .intNormalTrioTime(1) > udtLeague.intMaximumLinesPCT1 And udtLeague.intMaximumLinesPCT1 <> 0 Then
                    booAnswer = False
                    strError = strError & "Forward Lines #1 Time Lines is over the maximum of " & udtLeague.intMaximumLinesPCT1 & vbNewLine
                End If

                If .intNormalTrioTime(2) > udtLeague.intMaximumLinesPCT2 And udtLeague.intMaximumLinesPCT2 <> 0 Then
                    booAnswer = False
                    strError = strError & "Forward Lines #2 Time Lines is over the maximum of " & udtLeague.intMaximumLinesPCT2 & vbNewLine
                End If

                If .intNormalTrioTime(3) > udtLeague.intMaximumLinesPCT3 And udtLeague.intMaximumLinesPCT3 <> 0 Then
                    booAnswer = False
                    strError = strError & "Forward Lines #3 Time Lines is over the maximum of " & udtLeague.intMaximumLinesPCT3 & vbNewLine
                End If

                If .intNormalTrioTime(4) > udtLeague.intMaximumLinesPCT4 And udtLeague.intMaximumLinesPCT4 <> 0 Then
                    booAnswer = False
                    strError = strError & "Forward Lines #4 Time Lines is over the maximum of " & udtLeague.intMaximumLinesPCT4 & vbNewLine
                End If

                ' The same four caps apply to the defense pairs as to the forward lines of the
                ' same number.
                If .intNormalDuoTime(1) > udtLeague.intMaximumLinesPCT1 And udtLeague.intMaximumLinesPCT1 <> 0 Then
                    booAnswer = False
                    strError = strError & "Defense Lines #1 Time Lines is over the maximum of " & udtLeague.intMaximumLinesPCT1 & vbNewLine
                End If

                If .intNormalDuoTime(2) > udtLeague.intMaximumLinesPCT2 And udtLeague.intMaximumLinesPCT2 <> 0 Then
                    booAnswer = False
                    strError = strError & "Defense Lines #2 Time Lines is over the maximum of " & udtLeague.intMaximumLinesPCT2 & vbNewLine
                End If

                If .intNormalDuoTime(3) > udtLeague.intMaximumLinesPCT3 And udtLeague.intMaximumLinesPCT3 <> 0 Then
                    booAnswer = False
                    strError = strError & "Defense Lines #3 Time Lines is over the maximum of " & udtLeague.intMaximumLinesPCT3 & vbNewLine
                End If

                If .intNormalDuoTime(4) > udtLeague.intMaximumLinesPCT4 And udtLeague.intMaximumLinesPCT4 <> 0 Then
                    booAnswer = False
                    strError = strError & "Defense Lines #4 Time Lines is over the maximum of " & udtLeague.intMaximumLinesPCT4 & vbNewLine
                End If

                ' PCT5 caps unit 1 and PCT6 caps unit 2 of every special team: PP, PK, PK3 and 4
                ' vs 4, for both forwards and defense. A cap of 0 again disables the check.
                If .intPPTrioTime(1) > udtLeague.intMaximumLinesPCT5 And udtLeague.intMaximumLinesPCT5 <> 0 Then
                    ' Since the two unit shares must total 100, a league where PCT5 and PCT6 are
                    ' both non-zero and add up to less than 100 leaves no split that passes.
                    ' Example: PCT5 60 rejects a 70 + 30 PP forward split here.
                    booAnswer = False
                    strError = strError & "PP Forward Lines #1 Time Lines is over the maximum of " & udtLeague.intMaximumLinesPCT5 & vbNewLine
                End If

                ' PCT6 judges unit 2 only. Example: with PCT5 60 and PCT6 50, a 40 + 60 split
                ' fails here, even though unit 1 is under its own cap.
                If .intPPTrioTime(2) > udtLeague.intMaximumLinesPCT6 And udtLeague.intMaximumLinesPCT6 <> 0 Then
                    booAnswer = False
                    strError = strError & "PP Forward Lines #2 Time Lines is over the maximum of " & udtLeague.intMaximumLinesPCT6 & vbNewLine
                End If

                If .intPPDuoTime(1) > udtLeague.intMaximumLinesPCT5 And udtLeague.intMaximumLinesPCT5 <> 0 Then
                    booAnswer = False
                    strError = strError & "PP Defense Lines #1 Time Lines is over the maximum of " & udtLeague.intMaximumLinesPCT5 & vbNewLine
                End If

                If .intPPDuoTime(2) > udtLeague.intMaximumLinesPCT6 And udtLeague.intMaximumLinesPCT6 <> 0 Then
                    booAnswer = False
                    strError = strError & "PP Defense Lines #2 Time Lines is over the maximum of " & udtLeague.intMaximumLinesPCT6 & vbNewLine
                End If

                If .intPKTrioTime(1) > udtLeague.intMaximumLinesPCT5 And udtLeague.intMaximumLinesPCT5 <> 0 Then
                    booAnswer = False
                    strError = strError & "PK Forward Lines #1 Time Lines is over the maximum of " & udtLeague.intMaximumLinesPCT5 & vbNewLine
                End If

                If .intPKTrioTime(2) > udtLeague.intMaximumLinesPCT6 And udtLeague.intMaximumLinesPCT6 <> 0 Then
                    booAnswer = False
                    strError = strError & "PK Forward Lines #2 Time Lines is over the maximum of " & udtLeague.intMaximumLinesPCT6 & vbNewLine
                End If

                If .intPKDuoTime(1) > udtLeague.intMaximumLinesPCT5 And udtLeague.intMaximumLinesPCT5 <> 0 Then
                    booAnswer = False
                    strError = strError & "PK Defense Lines #1 Time Lines is over the maximum of " & udtLeague.intMaximumLinesPCT5 & vbNewLine
                End If

                If .intPKDuoTime(2) > udtLeague.intMaximumLinesPCT6 And udtLeague.intMaximumLinesPCT6 <> 0 Then
                    booAnswer = False
                    strError = strError & "PK Defense Lines #2 Time Lines is over the maximum of " & udtLeague.intMaximumLinesPCT6 & vbNewLine
                End If

                If .intPK3TrioTime(1) > udtLeague.intMaximumLinesPCT5 And udtLeague.intMaximumLinesPCT5 <> 0 Then
                    booAnswer = False
                    strError = strError & "PK3 Forward Lines #1 Time Lines is over the maximum of " & udtLeague.intMaximumLinesPCT5 & vbNewLine
                End If

                If .intPK3TrioTime(2) > udtLeague.intMaximumLinesPCT6 And udtLeague.intMaximumLinesPCT6 <> 0 Then
                    booAnswer = False
                    strError = strError & "PK3 Forward Lines #2 Time Lines is over the maximum of " & udtLeague.intMaximumLinesPCT6 & vbNewLine
                End If

                If .intPK3DuoTime(1) > udtLeague.intMaximumLinesPCT5 And udtLeague.intMaximumLinesPCT5 <> 0 Then
                    booAnswer = False
                    strError = strError & "PK3 Defense Lines #1 Time Lines is over the maximum of " & udtLeague.intMaximumLinesPCT5 & vbNewLine
                End If

                If .intPK3DuoTime(2) > udtLeague.intMaximumLinesPCT6 And udtLeague.intMaximumLinesPCT6 <> 0 Then
                    booAnswer = False
                    strError = strError & "PK3 Defense Lines #2 Time Lines is over the maximum of " & udtLeague.intMaximumLinesPCT6 & vbNewLine
                End If

                If .int44TrioTime(1) > udtLeague.intMaximumLinesPCT5 And udtLeague.intMaximumLinesPCT5 <> 0 Then
                    booAnswer = False
                    strError = strError & "44 Forward Lines #1 Time Lines is over the maximum of " & udtLeague.intMaximumLinesPCT5 & vbNewLine
                End If

                If .int44TrioTime(2) > udtLeague.intMaximumLinesPCT6 And udtLeague.intMaximumLinesPCT6 <> 0 Then
                    booAnswer = False
                    strError = strError & "44 Forward Lines #2 Time Lines is over the maximum of " & udtLeague.intMaximumLinesPCT6 & vbNewLine
                End If

                If .int44DuoTime(1) > udtLeague.intMaximumLinesPCT5 And udtLeague.intMaximumLinesPCT5 <> 0 Then
                    booAnswer = False
                    strError = strError & "44 Defense Lines #1 Time Lines is over the maximum of " & udtLeague.intMaximumLinesPCT5 & vbNewLine
                End If

                If .int44DuoTime(2) > udtLeague.intMaximumLinesPCT6 And udtLeague.intMaximumLinesPCT6 <> 0 Then
                    booAnswer = False
                    strError = strError & "44 Defense Lines #2 Time Lines is over the maximum of " & udtLeague.intMaximumLinesPCT6 & vbNewLine
                End If


                ' Each strategy group holds three values. When the league does not force
                ' strategies at 5, their sum may be at most 5. When it does, the sum must be
                ' exactly 5. Example: 2 + 2 + 1 passes both modes. 1 + 1 + 1 = 3 passes only when
                ' not forced. 2 + 2 + 2 = 6 fails both.
                If udtLeague.booProForceGameStrategiesAt5 = False Then

                    ' In this mode a group of all zeros passes, because only a sum over 5 fails.
                    For intX = 1 To 4
                        If .intNormalTrioPlan(intX, 1) + .intNormalTrioPlan(intX, 2) + .intNormalTrioPlan(intX, 3) > 5 Then
                            booAnswer = False
                            strError = strError & "Normal Trio Plan " & intX & " is over " & 5 & vbNewLine
                        End If

                        If .intNormalDuoPlan(intX, 1) + .intNormalDuoPlan(intX, 2) + .intNormalDuoPlan(intX, 3) > 5 Then
                            booAnswer = False
                            strError = strError & "Normal Duo Plan " & intX & " is over " & 5 & vbNewLine
                        End If

                    Next

                    ' This loop covers units 1 and 2 of PP, PK, 4 vs 4 and PK3, for both forwards
                    ' and defense: sixteen groups in all.
                    For intX = 1 To 2
                        If .intPPTrioPlan(intX, 1) + .intPPTrioPlan(intX, 2) + .intPPTrioPlan(intX, 3) > 5 Then
                            booAnswer = False
                            strError = strError & "PP Trio Plan " & intX & " is over " & 5 & vbNewLine
                        End If

                        If .intPPDuoPlan(intX, 1) + .intPPDuoPlan(intX, 2) + .intPPDuoPlan(intX, 3) > 5 Then
                            booAnswer = False
                            strError = strError & "PP Duo Plan " & intX & " is over " & 5 & vbNewLine
                        End If

                        If .intPKTrioPlan(intX, 1) + .intPKTrioPlan(intX, 2) + .intPKTrioPlan(intX, 3) > 5 Then
                            booAnswer = False
                            strError = strError & "PK Trio Plan " & intX & " is over " & 5 & vbNewLine
                        End If

                        If .intPKDuoPlan(intX, 1) + .intPKDuoPlan(intX, 2) + .intPKDuoPlan(intX, 3) > 5 Then
                            booAnswer = False
                            strError = strError & "PK Duo Plan " & intX & " is over " & 5 & vbNewLine
                        End If

                        If .int44TrioPlan(intX, 1) + .int44TrioPlan(intX, 2) + .int44TrioPlan(intX, 3) > 5 Then
                            booAnswer = False
                            strError = strError & "44 Trio Plan " & intX & " is over " & 5 & vbNewLine
                        End If

                        If .int44DuoPlan(intX, 1) + .int44DuoPlan(intX, 2) + .int44DuoPlan(intX, 3) > 5 Then
                            booAnswer = False
                            strError = strError & "44 Duo Plan " & intX & " is over " & 5 & vbNewLine
                        End If

                        If .intPK3TrioPlan(intX, 1) + .intPK3TrioPlan(intX, 2) + .intPK3TrioPlan(intX, 3) > 5 Then
                            booAnswer = False
                            strError = strError & "PK3 Trio Plan " & intX & " is over " & 5 & vbNewLine
                        End If

                        If .intPK3DuoPlan(intX, 1) + .intPK3DuoPlan(intX, 2) + .intPK3DuoPlan(intX, 3) > 5 Then
                            booAnswer = False
                            strError = strError & "PK3 Duo Plan " & intX & " is over " & 5 & vbNewLine
                        End If

                    Next

                    ' intCoach is indexed from 0 in both dimensions. The message adds 1 so that
                    ' users see groups numbered 1 to 5.
                    For intX = 0 To 4
                        ' Each of the five team-wide groups is judged on its own sum. One group
                        ' over 5 does not affect the others, and each failing group adds its own
                        ' message.
                        If .intCoach(intX, 0) + .intCoach(intX, 1) + .intCoach(intX, 2) > 5 Then
                            booAnswer = False
                            strError = strError & "Team Wide Strategies " & intX + 1 & " is over " & 5 & vbNewLine
                        End If

                    Next

                Else

                    ' Forced mode uses the same groups as the branch above, but requires an exact
                    ' total of 5 instead of a maximum.
                    For intX = 1 To 4
                        ' Only one of the two branches runs in a call, so each group is judged
                        ' either against the maximum or against the exact total, never both.
                        If .intNormalTrioPlan(intX, 1) + .intNormalTrioPlan(intX, 2) + .intNormalTrioPlan(intX, 3) <> 5 Then
                            booAnswer = False
                            strError = strError & "Normal Trio Plan " & intX & " is not equal to " & 5 & vbNewLine
                        End If

                        If .intNormalDuoPlan(intX, 1) + .intNormalDuoPlan(intX, 2) + .intNormalDuoPlan(intX, 3) <> 5 Then
                            booAnswer = False
                            strError = strError & "Normal Duo Plan " & intX & " is not equal to " & 5 & vbNewLine
                        End If

                    Next

                    For intX = 1 To 2
                        If .intPPTrioPlan(intX, 1) + .intPPTrioPlan(intX, 2) + .intPPTrioPlan(intX, 3) <> 5 Then
                            booAnswer = False
                            strError = strError & "PP Trio Plan " & intX & " is not equal to " & 5 & vbNewLine
                        End If

                        If .intPPDuoPlan(intX, 1) + .intPPDuoPlan(intX, 2) + .intPPDuoPlan(intX, 3) <> 5 Then
                            booAnswer = False
                            strError = strError & "PP Duo Plan " & intX & " is not equal to " & 5 & vbNewLine
                        End If

                        If .intPKTrioPlan(intX, 1) + .intPKTrioPlan(intX, 2) + .intPKTrioPlan(intX, 3) <> 5 Then
                            booAnswer = False
                            strError = strError & "PK Trio Plan " & intX & " is not equal to " & 5 & vbNewLine
                        End If

                        If .intPKDuoPlan(intX, 1) + .intPKDuoPlan(intX, 2) + .intPKDuoPlan(intX, 3) <> 5 Then
                            booAnswer = False
                            strError = strError & "PK Duo Plan " & intX & " is not equal to " & 5 & vbNewLine
                        End If

                        If .int44TrioPlan(intX, 1) + .int44TrioPlan(intX, 2) + .int44TrioPlan(intX, 3) <> 5 Then
                            booAnswer = False
                            strError = strError & "44 Trio Plan " & intX & " is not equal to " & 5 & vbNewLine
                        End If

                        If .int44DuoPlan(intX, 1) + .int44DuoPlan(intX, 2) + .int44DuoPlan(intX, 3) <> 5 Then
                            booAnswer = False
                            strError = strError & "44 Duo Plan " & intX & " is not equal to " & 5 & vbNewLine
                        End If

                        If .intPK3TrioPlan(intX, 1) + .intPK3TrioPlan(intX, 2) + .intPK3TrioPlan(intX, 3) <> 5 Then
                            booAnswer = False
                            strError = strError & "PK3 Trio Plan " & intX & " is not equal to " & 5 & vbNewLine
                        End If

                        If .intPK3DuoPlan(intX, 1) + .intPK3DuoPlan(intX, 2) + .intPK3DuoPlan(intX, 3) <> 5 Then
                            booAnswer = False
                            strError = strError & "PK3 Duo Plan " & intX & " is not equal to " & 5 & vbNewLine
                        End If

                    Next

                    ' The five team-wide groups also need an exact total of 5 here, with the same
                    ' numbering 1 to 5 in messages as in the unforced branch.
                    For intX = 0 To 4
                        If .intCoach(intX, 0) + .intCoach(intX, 1) + .intCoach(intX, 2) <> 5 Then
                            booAnswer = False
                            strError = strError & "Team Wide Strategies " & intX + 1 & " is not equal to " & 5 & vbNewLine
                        End If

                    Next

                End If

                ' The five goal thresholds must fall strictly from index 0 to 2, then rise
                ' strictly from 2 to 4. Example: 3, 2, 1, 2, 3 passes, while 2, 2, ... fails the
                ' first rule. Because this is an ElseIf chain, only the first broken rule is
                ' reported, and the user may need several passes to fix them all.
                If .intCoachGoal(0) <= .intCoachGoal(1) Then

                    ' The comparisons are strict, so equal neighbours fail. Example: 3, 3, 1, 2, 3
                    ' stops here, and the later rules are not looked at until this one is fixed.
                    booAnswer = False
                    strError = strError & "Team Wide Strategies Winning By #1 is incorrect." & vbNewLine

                ' Example: 4, 3, 3, 2, 3 passes the first rule and stops here, at "Winning By #2".
                ElseIf .intCoachGoal(1) <= .intCoachGoal(2) Then

                    booAnswer = False
                    strError = strError & "Team Wide Strategies Winning By #2 is incorrect." & vbNewLine

                ' The losing side runs the other way: index 3 must exceed index 2, and index 4
                ' must exceed index 3. Example: 3, 2, 1, 1, 3 fails here, at "Losing By #1".
                ElseIf .intCoachGoal(3) <= .intCoachGoal(2) Then

                    booAnswer = False
                    strError = strError & "Team Wide Strategies Losing By #1 is incorrect." & vbNewLine

                ElseIf .intCoachGoal(4) <= .intCoachGoal(3) Then

                    booAnswer = False
                    strError = strError & "Team Wide Strategies Losing By #2 is incorrect." & vbNewLine

                End If

                ' The goal minimum has two separate rules, and both can fail at once. It must
                ' reach the league's enforced floor, and it must also lie in 1 to 100.
                If .intPullGoalerMinGoal < udtLeague.intPullGoalerMinGoalEnforce Then

                    ' Example: with intPullGoalerMinGoalEnforce 3, a value of 2 gets only this
                    ' message, while 0 gets this one and the range message below.
                    booAnswer = False
                    strError = strError & "Goalie 'Minimum # of Goals before Remove from Game' is incorrect. It must be at least " & udtLeague.intPullGoalerMinGoalEnforce & "." & vbNewLine

                End If

                ' The 1 to 100 range applies whatever the league floor is. A floor above 100
                ' therefore can never be met.
                If .intPullGoalerMinGoal < 1 Or .intPullGoalerMinGoal > 100 Then

                    booAnswer = False
                    strError = strError & "Goalie 'Minimum # of Goals before Remove from Game' is incorrect." & vbNewLine

                End If

                ' The save-percentage threshold must be a whole percentage from 1 to 100.
                If .intPullGoalerMinPct < 1 Or .intPullGoalerMinPct > 100 Then

                    ' Example: 90 passes, while 0 and 101 both fail.
                    booAnswer = False
                    strError = strError & "Goalie 'Save PCT Under before Remove from Game' is incorrect." & vbNewLine

                End If

                ' The goalie-pull time in seconds must be at least 1 and at most the league's
                ' intPullGoalerMax.
                If .intRemoveGoaliesSecond < 1 Or .intRemoveGoaliesSecond > udtLeague.intPullGoalerMax Then

                    ' Example: with intPullGoalerMax 120, 60 passes, while 0 and 121 fail. If
                    ' intPullGoalerMax is below 1, no value can pass.
                    booAnswer = False
                    strError = strError & "Goalie 'When to remove the goalies from goal if trailing by 1 in third period (In second)' is incorrect." & vbNewLine

                End If

            End With

            ' The success text is only used when no message was added. It is what the message box
            ' shows when booVerbose is True.
            If strError = "" Then
                ' Every rule that set booAnswer False also appended a message. Reaching this
                ' branch therefore means booAnswer is still True, and the caller gets True.
                strError = "Lines are perfect!"
            Else

                ' This guarantees a False result whenever any error text exists.
                booAnswer = False

                ' Errors are logged against the team's name only on request, and only when there
                ' is something to log.
                If booVerboseTransaction = True Then

                    ' Transaction stores a single entry that starts with the type name and " : ".
                    ' The whole multi-line strError therefore becomes one list entry with line
                    ' breaks inside it.
                    Call ClientVariable.Transaction(udtTeam(intTeam).strName & " lines errors : " & strError, Variable.TransactionType.RosterLineError)

                End If

            End If

            ' The message box is shown for success and failure alike.
            If booVerbose = True Then

                ' The same Exclamation icon is used whether strError holds errors or the success
                ' text.
                Call VelleRio.MsgE(strError, MessageBoxIcon.Exclamation)

            End If

            ' The result is booAnswer. Any wipes or goalie clears made above are kept whatever is
            ' returned.
            CheckLines = booAnswer

        Catch ex As Exception

            ' Any exception, such as a player id outside udtPlayer, is reported and returns False.
            ' Slots already cleared before the failure stay cleared.
            Call VelleRio.CatchError(ex)
            ' The Catch shows no message box and logs no transaction, even when booVerbose or
            ' booVerboseTransaction is True. Only CatchError receives the exception.
            Return False

        End Try

    End Function
End Module
