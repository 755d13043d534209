' Sets the farm lineup for one team on one day and provides league helpers for recovery rate,
' average salaries, conference lookup, coach checks and a single-instance guard.
' AutoRosterFarmOnly makes two passes, first over skaters and then over goalies. Each pass
' collects eligible players into the shared intPlace/intPlaceNum arrays, sorts them by Overall,
' and gives status 1 to the best until the lineup is full. The skater pass also keeps the league's
' positional minimums. Eligibility reads sngLowestRecoveryRate, which CalculateLowestRecoveryRate
' sets, so that helper must run first. Goalies use their own index in udtGoaler but index +
' IDNumber.Add when passed to Overall, PlayerStatus or CalculatePlayerAverageSalary.
Partial Module MainFunction

    ''' <summary>
    ''' Works entirely on shared state: it reads the global player, goalie, team and league arrays
    ''' and changes players' day status through PlayerStatus.
    ''' </summary>
    Public Sub AutoRosterFarmOnly(intTeam As Short, intDay As Short, booVerbose As Boolean)
        Try
            '* Validate Input
            If intTeam < 1 Or intTeam > 100 Then
                ' A team index outside 1 to 100, or a team not in use, reports a general error and
                ' returns with nothing changed.
                GeneralError()
                Return
            ElseIf udtTeam(intTeam).booUse = False Then
                GeneralError()
                Return
            End If

            '* Declare Variable
            Dim intEach(5) As Integer, intRoster As Integer, intMin As Integer, intEvaluate As Short
            Dim intMaxAbleRoster As Integer, strMsg As String

            strMsg = ""
            Dim booError As Boolean, booSkipForward As Boolean, booLastRun As Boolean

            '* Reset Array
            ResetPlaceArray()

            '* Declare Max Able Roster
            If udtTeam(intTeam).udtFarm.booFullFarm = True Or udtLeague.booFullFarm = True Then
                ' With a full farm the skater cap is every farm lineup spot; otherwise one spot is
                ' held back, e.g. 18 players in game gives a cap of 17.
                intMaxAbleRoster = udtLeague.intFarmPlayerInGame
            Else
                intMaxAbleRoster = udtLeague.intFarmPlayerInGame - 1
            End If

            ' In the first pass intEach(1) to intEach(4) count eligible players per position flag.
            intRoster = 0
            intMin = 0
            intEvaluate = 1

            '* Add Player On Place Array
            Do Until intEvaluate > 10000
                ' Scans every skater slot; only used players on this team whose status for the day
                ' is below 2 are considered.
                If udtPlayer(intEvaluate).booUse = True Then
                    '* Only Check If Using
                    If udtPlayer(intEvaluate).intTeam = intTeam Then
                        ' To be eligible, condition projected to the day must reach 95, e.g.
                        ' condition 90 with rate 2.5 on day 3 gives 90 + 2.5 * 2 = 95. The
                        ' suspension must be below intDay, the contract must be positive and the
                        ' salary must lie within the league limits.
                        If udtPlayer(intEvaluate).intStatus(intDay) < 2 Then
                            '* Team Need
                            If udtPlayer(intEvaluate).sngCondition + sngLowestRecoveryRate * (intDay - 1) >= 95 And udtPlayer(intEvaluate).intSuspension - intDay < 0 And udtPlayer(intEvaluate).intContract > 0 And udtPlayer(intEvaluate).lngSalary(1) >= udtLeague.lngMinimumSalary And udtPlayer(intEvaluate).lngSalary(1) <= udtLeague.lngMaxSalary Then
                                '* Push Pick
                                If udtPlayer(intEvaluate).booPosition(1) = True Then intEach(1) += 1
                                ' A player with several position flags counts toward each of those
                                ' positions.
                                If udtPlayer(intEvaluate).booPosition(2) = True Then intEach(2) += 1
                                If udtPlayer(intEvaluate).booPosition(3) = True Then intEach(3) += 1
                                If udtPlayer(intEvaluate).booPosition(4) = True Then intEach(4) += 1
                                intRoster += 1
                                ' intPlaceNum holds the rating used as the sort key and intPlace
                                ' the matching player index, both filled from slot 1.
                                intPlaceNum(intRoster) = Overall(intEvaluate)
                                intPlace(intRoster) = intEvaluate
                            ElseIf udtPlayer(intEvaluate).sngCondition < 95 Or udtPlayer(intEvaluate).intSuspension <> 0 Or udtPlayer(intEvaluate).lngSalary(1) < udtLeague.lngMinimumSalary Or udtPlayer(intEvaluate).lngSalary(1) > udtLeague.lngMaxSalary Then
                                ' This branch is tested only when eligibility fails. A player with
                                ' a status of 1 is set back to 0 here. Someone failing only on
                                ' contract or on projected condition, while current condition is
                                ' at least 95, falls into neither branch and keeps their status.
                                If udtPlayer(intEvaluate).intStatus(intDay) = 3 Then Call PlayerStatus(intEvaluate, 2, 100)
                                If udtPlayer(intEvaluate).intStatus(intDay) = 1 Then Call PlayerStatus(intEvaluate, 0, 100)
                            End If
                        End If
                    End If
                End If
                intEvaluate += 1
            Loop

            '* Sort Array
            Array.Sort(intPlaceNum, intPlace, 1, intRoster)
            ' Sorting is ascending over slots 1 to intRoster, and the count goes into slot 0.
            ' Later loops walk down from the count so the highest rating is picked first, e.g.
            ' ratings 70, 85, 60 become 60, 70, 85 and slot 3 (85) is taken first.
            intPlaceNum(0) = CShort(intRoster)

            '* Check If Enough Player To Insert
            booLastRun = False
            ' Minimums are enforced only for a full farm; otherwise the roster is built from
            ' whoever is eligible.
            If udtLeague.booFullFarm = True Or udtTeam(intTeam).udtFarm.booFullFarm = True Then
                '* Full Farm
                If intPlaceNum(0) < 18 Then
                    booLastRun = True
                    strMsg += $"Not Enough Players available!{vbCrLf}"
                End If

                If intEach(1) < udtLeague.intFarmMinC Then
                    booLastRun = True
                    strMsg += $"Not Enough {strPosition(1)} available!{vbCrLf}"
                End If
                If intEach(2) < udtLeague.intFarmMinLW Then
                    booLastRun = True
                    strMsg += $"Not Enough {strPosition(2)} available!{vbCrLf}"
                End If
                If intEach(3) < udtLeague.intFarmMinRW Then
                    booLastRun = True
                    strMsg += $"Not Enough {strPosition(3)} available!{vbCrLf}"
                End If
                ' The forward total adds the three forward counts, so a player with two forward
                ' flags is counted twice.
                If intEach(1) + intEach(2) + intEach(3) < udtLeague.intFarmMinForward Then
                    booLastRun = True
                    strMsg += $"Not Enough Forward available!{vbCrLf}"
                End If
                If intEach(4) < udtLeague.intFarmMinD Then
                    booLastRun = True
                    strMsg += $"Not Enough {strPosition(4)} available!{vbCrLf}"
                End If
            End If

            ' Returns before anyone is dressed and reports every shortfall at once. Status resets
            ' made during the scan stay in place.
            If booLastRun = True Then
                If booVerbose = True Then MsgE(strMsg, MessageBoxIcon.Warning)
                Return
            End If

            '* Filter Roster Player Array
            booError = False
            booSkipForward = False

            'Set Each Amount
            intEach(1) = udtLeague.intFarmMinC
            ' intEach is reused as remaining quotas: 1 to 4 per position and 5 for forwards of any
            ' kind.
            intEach(2) = udtLeague.intFarmMinLW
            intEach(3) = udtLeague.intFarmMinRW
            intEach(4) = udtLeague.intFarmMinD
            intEach(5) = udtLeague.intFarmMinForward

            intMin = 0
            ' Walks from the best rated down; players whose day status is above 1 are passed over.
            For intEvaluate = intPlaceNum(0) To 1 Step -1
                If intEvaluate = 0 Then
                    Exit For
                ElseIf udtPlayer(intPlace(intEvaluate)).intStatus(intDay) <= 1 Then
                    ' Once booError is set, the spots left are all needed for unmet quotas. A
                    ' player is kept only if they fill a needed position, or any forward spot when
                    ' booSkipForward is set; anyone else with status 1 is reset to 0 and skipped.
                    If booError = True Then
                        '* Remove Until Lowest Forward and D
                        If udtPlayer(intPlace(intEvaluate)).booPosition(1) = True And intEach(1) > 0 Then
                        ElseIf udtPlayer(intPlace(intEvaluate)).booPosition(2) = True And intEach(2) > 0 Then
                        ElseIf udtPlayer(intPlace(intEvaluate)).booPosition(3) = True And intEach(3) > 0 Then
                        ElseIf udtPlayer(intPlace(intEvaluate)).booPosition(4) = True And intEach(4) > 0 Then
                        ElseIf (udtPlayer(intPlace(intEvaluate)).booPosition(1) = True Or udtPlayer(intPlace(intEvaluate)).booPosition(2) = True Or udtPlayer(intPlace(intEvaluate)).booPosition(3) = True) And booSkipForward = True And intEach(5) > 0 Then
                        Else
                            If udtPlayer(intPlace(intEvaluate)).intStatus(intDay) = 1 Then Call PlayerStatus(intPlace(intEvaluate), 0, intDay)
                            Continue For
                        End If
                    End If
                    ' Picked players get status 1 for the day.
                    If udtPlayer(intPlace(intEvaluate)).intStatus(intDay) <> 1 Then Call PlayerStatus(intPlace(intEvaluate), 1, intDay)

                    intMin += 1
                    '* Deduce Need
                    If udtPlayer(intPlace(intEvaluate)).booPosition(1) = True And intEach(1) > 0 Then intEach(1) -= 1
                    If udtPlayer(intPlace(intEvaluate)).booPosition(2) = True And intEach(2) > 0 Then intEach(2) -= 1
                    If udtPlayer(intPlace(intEvaluate)).booPosition(3) = True And intEach(3) > 0 Then intEach(3) -= 1
                    If udtPlayer(intPlace(intEvaluate)).booPosition(4) = True And intEach(4) > 0 Then intEach(4) -= 1
                    ' Any forward also reduces the generic forward quota.
                    If udtPlayer(intPlace(intEvaluate)).booPosition(1) = True Or udtPlayer(intPlace(intEvaluate)).booPosition(2) = True Or udtPlayer(intPlace(intEvaluate)).booPosition(3) = True Then
                        If intEach(5) > 0 Then
                            intEach(5) -= 1
                        End If
                    End If

                    ' Compares what is still needed with the spots left in the game. For example,
                    ' with 18 in game and 14 picked, 4 spots remain; needs of C 1, LW 1, RW 0 and
                    ' D 2 sum to 4, so selection turns strict. The test uses intFarmPlayerInGame,
                    ' not the reduced cap.
                    If intEach(1) + intEach(2) + intEach(3) + intEach(4) >= udtLeague.intFarmPlayerInGame - intMin Then
                        booError = True
                        booSkipForward = False
                    ElseIf intEach(4) + intEach(5) >= udtLeague.intFarmPlayerInGame - intMin Then
                        booError = True
                        booSkipForward = True
                    Else
                        booError = False
                        booSkipForward = False
                    End If

                    ' Stops once the cap is reached and leaves intEvaluate on the last player
                    ' picked.
                    If intMin >= intMaxAbleRoster Then Exit For
                End If
            Next

            ' After an early exit this resets every lower-rated player still at status 1. If the
            ' first loop ran to the end, intEvaluate is 0, the start is -1 and this loop does not
            ' run.
            For intEvaluate = intEvaluate - 1 To 1 Step -1
                If udtPlayer(intPlace(intEvaluate)).intStatus(intDay) = 1 Then Call PlayerStatus(intPlace(intEvaluate), 0, intDay)
            Next

            '* Reset Array
            ResetPlaceArray()

            ' The goalie pass reuses the same place arrays after they are cleared.
            intRoster = 0
            intEvaluate = 1

            '* Add Player On Place Array
            Do Until intEvaluate > 1000
                ' Goalie slots run 1 to 1000 and use the same eligibility test as skaters.
                If udtGoaler(intEvaluate).booUse = True Then
                    '* Only Check If Using
                    If udtGoaler(intEvaluate).intTeam = intTeam Then
                        If udtGoaler(intEvaluate).intStatus(intDay) < 2 Then
                            '* Team Need
                            If udtGoaler(intEvaluate).sngCondition + sngLowestRecoveryRate * (intDay - 1) >= 95 And udtGoaler(intEvaluate).intSuspension - intDay < 0 And udtGoaler(intEvaluate).intContract > 0 And udtGoaler(intEvaluate).lngSalary(1) >= udtLeague.lngMinimumSalary And udtGoaler(intEvaluate).lngSalary(1) <= udtLeague.lngMaxSalary Then
                                '* Push Pick
                                intRoster += 1
                                ' intPlace keeps the raw goalie index; the offset is added only
                                ' where the shared player ID is needed.
                                intPlaceNum(intRoster) = Overall(CShort(intEvaluate + IDNumber.Add))
                                intPlace(intRoster) = intEvaluate
                            ElseIf udtGoaler(intEvaluate).intSuspension <> 0 Or udtGoaler(intEvaluate).sngCondition < 95 Or udtGoaler(intEvaluate).lngSalary(1) < udtLeague.lngMinimumSalary Or udtGoaler(intEvaluate).lngSalary(1) > udtLeague.lngMaxSalary Then
                                ' This reset mirrors the skater pass and uses the offset ID.
                                If udtGoaler(intEvaluate).intStatus(intDay) = 3 Then Call PlayerStatus(CShort(intEvaluate + IDNumber.Add), 2, 100)
                                If udtGoaler(intEvaluate).intStatus(intDay) = 1 Then Call PlayerStatus(CShort(intEvaluate + IDNumber.Add), 0, 100)
                            End If
                        End If
                    End If
                End If
                intEvaluate += 1
            Loop

            '* Sort Array
            Array.Sort(intPlaceNum, intPlace, 1, intRoster)
            intPlaceNum(0) = CShort(intRoster)

            '* Check If Enough Goaler To Insert
            If udtLeague.booFullFarm = True Or udtTeam(intTeam).udtFarm.booFullFarm = True Then
                ' A full farm needs at least two eligible goalies. Returning here leaves the
                ' skater lineup already set.
                If intPlaceNum(0) < 2 Then
                    If booVerbose = True Then MsgE($"Not Enough {strPosition(5)} available!", MessageBoxIcon.Warning)
                    Return
                End If
            End If

            '* Filter Roster Player Array
            intMin = 0
            ' Goalies have no positional quotas, so the top eligible ones are taken in rating
            ' order.
            For intEvaluate = intPlaceNum(0) To 1 Step -1
                If intEvaluate = 0 Then Exit For
                If udtGoaler(intPlace(intEvaluate)).intStatus(intDay) <= 1 Then
                    If udtGoaler(intPlace(intEvaluate)).intStatus(intDay) <> 1 Then Call PlayerStatus(CShort(intPlace(intEvaluate) + IDNumber.Add), 1, intDay)
                    intMin += 1
                End If
                ' The cap is checked after a possible pick, so one goalie is still taken if
                ' intFarmGoalerInGame is 0.
                If intMin >= udtLeague.intFarmGoalerInGame Then Exit For
            Next

            ' This resets goalies below the last one picked, with the same exit rule as the skater
            ' cleanup.
            For intEvaluate = intEvaluate - 1 To 1 Step -1
                If udtGoaler(intPlace(intEvaluate)).intStatus(intDay) = 1 Then Call PlayerStatus(CShort(intPlace(intEvaluate) + IDNumber.Add), 0, intDay)
            Next

            ' The transaction is logged only when both passes finish.
            Transaction($"Auto Roster Farm Only Function has been run for {udtTeam(intTeam).strName}.", TransactionType.Team)
            If booVerbose = True Then MsgI("Auto Roster Farm Only Function successful!", MessageBoxIcon.Information)
        Catch ex As Exception
            CatchError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Stores the smaller of the pro and farm injury recovery speeds, so the roster projection of a
    ''' player's condition uses the lower rate; a tie takes the pro value, which is the same number.
    ''' </summary>
    Public Sub CalculateLowestRecoveryRate()
        Try
            If udtLeague.sngProInjuryRecoverySpeed <= udtLeague.sngFarmInjuryRecoverySpeed Then
                sngLowestRecoveryRate = udtLeague.sngProInjuryRecoverySpeed
            Else
                sngLowestRecoveryRate = udtLeague.sngFarmInjuryRecoverySpeed
            End If
        Catch ex As Exception
            '* Catch An Error
            CatchError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Recalculates average salary for every used skater and goalie; goalies are passed with the
    ''' IDNumber.Add offset.
    ''' </summary>
    Public Sub CalculateAllPlayersAverageSalary()
        Try
            Dim intCount As Short         ' Temp Count

            For intCount = 1 To 10000
                If udtPlayer(intCount).booUse = True Then CalculatePlayerAverageSalary(intCount)
            Next
            For intCount = 1 To 1000
                If udtGoaler(intCount).booUse = True Then CalculatePlayerAverageSalary(CShort(intCount + IDNumber.Add))
            Next
        Catch ex As Exception
            '* Catch An Error
            CatchError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Divisions up to 3 map to conference 1 and all others to 2. Invalid input or an exception
    ''' returns 0.
    ''' </summary>
    Public Function ConferenceForTeam(booPro As Boolean, intTeam As Short) As Short
        Try
            '* Validate Input
            If intTeam < 1 Or intTeam > 100 Then
                GeneralError()
                Return 0
            ElseIf udtTeam(intTeam).booUse = False Then
                GeneralError()
                Return 0
            End If

            ' booPro chooses between the pro division and the farm team's own division.
            If booPro = True Then
                '* Pro Team
                If udtTeam(intTeam).intDivision <= 3 Then
                    ConferenceForTeam = 1
                Else
                    ConferenceForTeam = 2
                End If
            Else
                '* Farm Team
                If udtTeam(intTeam).udtFarm.intDivision <= 3 Then
                    ConferenceForTeam = 1
                Else
                    ConferenceForTeam = 2
                End If
            End If
        Catch ex As Exception
            '* Catch An Error
            CatchError(ex)
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Returns True at once when coaching is disabled for that level. Otherwise it also clears the
    ''' team's coach ID when the coach slot is unused or the coach's team differs from the team's
    ''' intNumber, so calling it can change team data.
    ''' </summary>
    Public Function CheckCoach(booPro As Boolean, intTeam As Short, booVerbose As Boolean) As Boolean
        Try
            '* INPUT Validation
            If intTeam < 1 Or intTeam > 100 Then
                GeneralError()
                Return False
            ElseIf udtTeam(intTeam).booUse = False Then
                ' An unused team returns False without a general error.
                Return False
            End If

            If booPro = True Then
                '* Pro Team
                If udtLeague.booProCoachDisabled = True Then
                    Return True
                End If

                If udtTeam(intTeam).intCoachID = 0 Then
                    CheckCoach = False
                Else
                    If udtCoach(udtTeam(intTeam).intCoachID).booUse = False Then
                        '* Fire Coach
                        udtTeam(intTeam).intCoachID = 0
                        CheckCoach = False
                    Else
                        ' The check compares against intNumber rather than the array index.
                        If udtCoach(udtTeam(intTeam).intCoachID).intTeam <> udtTeam(intTeam).intNumber Then
                            '* Fire Coach
                            udtTeam(intTeam).intCoachID = 0
                            CheckCoach = False
                        Else
                            CheckCoach = True
                        End If
                    End If
                End If

                '* Verbose
                If booVerbose = True And CheckCoach = False Then
                    MsgE($"{udtTeam(intTeam).strName} don't have a coach!{vbCrLf}Cannot simulate!", MessageBoxIcon.Warning)
                End If
            Else
                '* Farm Team
                If udtLeague.booFarmCoachDisabled = True Then
                    Return True
                End If

                If udtTeam(intTeam).udtFarm.intCoachID = 0 Then
                    CheckCoach = False
                Else
                    If udtCoach(udtTeam(intTeam).udtFarm.intCoachID).booUse = False Then
                        '* Fire Coach
                        udtTeam(intTeam).udtFarm.intCoachID = 0
                        CheckCoach = False
                    Else
                        ' A farm coach must carry the parent team's intNumber, because there is no
                        ' separate farm number.
                        If udtCoach(udtTeam(intTeam).udtFarm.intCoachID).intTeam <> udtTeam(intTeam).intNumber Then
                            '* Fire Coach
                            udtTeam(intTeam).udtFarm.intCoachID = 0
                            CheckCoach = False
                        Else
                            CheckCoach = True
                        End If
                    End If
                End If

                '* Verbose
                If booVerbose = True And CheckCoach = False Then
                    ' The warning names the farm team, while the pro branch above names the pro
                    ' team.
                    MsgE($"{udtTeam(intTeam).udtFarm.strName} don't have a coach!{vbCrLf}Cannot simulate!", MessageBoxIcon.Warning)
                End If
            End If
        Catch ex As Exception
            '* Catch An Error
            CatchError(ex)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Checks for another running process with the same name as this one and shows a warning if one
    ''' exists.
    ''' </summary>
    Public Sub CheckForExistingInstance()
        Dim strName As String

        '* Get Main Module Name
        strName = Process.GetCurrentProcess().ProcessName

        '* Check Existing Instance
        If Process.GetProcessesByName(strName).Length > 1 Then
            MessageBox.Show($"Another instance of {Application.ProductName} is already running.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ' Application.Exit asks the message loops to close and then returns; it does not stop
            ' the calling code.
            Application.Exit() ' if one already exists, close this instance
        End If
    End Sub

End Module
