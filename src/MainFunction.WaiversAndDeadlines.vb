' Computes league-rule answers from the shared module state in udtLeague, udtPlayer, udtGoaler and
' udtTeam: a team's average overall, whether the trade or waiver deadline has passed, whether a
' player must go through waivers, and recording a team's waiver claim. It also downloads a file
' behind a wait screen and clears a team's lines. Skaters use IDs 1 to 10000. Goalers use IDs
' above 10000 up to 11000 and are turned into udtGoaler indexes by subtracting IDNumber.Add.
' WaiverCheckPlayer depends on WaiverDeadLine. HttpDownloadFile relies on Wait and WaitUnload,
' which do nothing when a command line is set.
Option Explicit On
Option Strict On

Imports System.Net

Partial Module MainFunction

#Region "TeamOverall"

    ''' <summary>
    ''' Averages Overall over the team's pro roster (status at or above FarmSendToProBuffer) or farm
    ''' roster (status at or below ProSendtoFarmBuffer). It returns "N/A" when the league option is
    ''' off or nobody matches, and "0" on an exception. The Double quotient is rounded by CShort to
    ''' the nearest even number, so overalls 70 and 71 give 141 / 2 = 70.5, which becomes "70".
    ''' </summary>
    Public Function TeamOverall(ByVal intTeam As Short, ByVal booPro As Boolean) As String
        Try
            TeamOverall = "N/A"
            If udtLeague.booShowOverall = True Then
                Dim intCount As Short
                Dim intNumberPlayer As Short
                Dim lngTotal As Integer
                For intCount = 1 To 10000
                    If udtPlayer(intCount).booUse = True And udtPlayer(intCount).intTeam = intTeam Then
                        If booPro = True And udtPlayer(intCount).intStatus(GP.Pro) >= udtStatus.FarmSendToProBuffer Then
                            lngTotal = lngTotal + Overall(intCount)
                            intNumberPlayer = CShort(intNumberPlayer + 1)
                        ElseIf booPro = False And udtPlayer(intCount).intStatus(GP.Pro) <= udtStatus.ProSendtoFarmBuffer Then
                            lngTotal = lngTotal + Overall(intCount)
                            intNumberPlayer = CShort(intNumberPlayer + 1)
                        End If
                    End If
                Next
                For intCount = 1 To 1000
                    If udtGoaler(intCount).booUse = True And udtGoaler(intCount).intTeam = intTeam Then
                        If booPro = True And udtGoaler(intCount).intStatus(GP.Pro) >= udtStatus.FarmSendToProBuffer Then
                            ' A goaler's rating is looked up by its shared ID, so the IDNumber.Add
                            ' offset is added back before calling Overall.
                            lngTotal = lngTotal + Overall(CShort(intCount + IDNumber.Add))
                            intNumberPlayer = CShort(intNumberPlayer + 1)
                        ElseIf booPro = False And udtGoaler(intCount).intStatus(GP.Pro) <= udtStatus.ProSendtoFarmBuffer Then
                            lngTotal = lngTotal + Overall(CShort(intCount + IDNumber.Add))
                            intNumberPlayer = CShort(intNumberPlayer + 1)
                        End If
                    End If
                Next
                If intNumberPlayer > 0 Then
                    TeamOverall = CStr(CShort(lngTotal / intNumberPlayer))
                Else
                    TeamOverall = "N/A"
                End If
            End If
        Catch ex As Exception
            TeamOverall = "0"
            CatchError(ex)
        End Try
    End Function

#End Region

#Region "TodayDateLess"

    ''' <summary>
    ''' Subtracts a possibly fractional day count from the current date and time, so 1.5 gives
    ''' exactly 36 hours earlier with the time of day kept. On an exception it returns the default
    ''' Date value.
    ''' </summary>
    Function TodayDateLess(ByVal intDays As Double) As Date
        ' Purpose : Give today's date minus a certain number of days
        Try
            Dim dateStart As Date = Now
            Dim spanDays As TimeSpan = TimeSpan.FromDays(intDays)
            TodayDateLess = dateStart - spanDays
        Catch ex As Exception
            CatchError(ex)
            TodayDateLess = Nothing
        End Try
    End Function

#End Region

#Region "TradeDeadLine"

    ''' <summary>
    ''' Before the season and in preseason the deadline never applies, and in the playoffs it always
    ''' applies. In the regular season, intTradeDeadLine is a percentage of the longer of the pro
    ''' and farm schedules.
    ''' </summary>
    Function TradeDeadLine() As Boolean
        ' Purpose: Tells if it after and passed the trade deadline
        Try
            Dim intEndRegularSeason As Short = udtLeague.intProScheduleTotalDay
            ' Takes the larger schedule so the deadline is measured against whichever league plays
            ' more days.
            If intEndRegularSeason < udtLeague.intFarmScheduleTotalDay Then intEndRegularSeason = udtLeague.intFarmScheduleTotalDay
            If udtLeague.booSeasonStarted = False Then
                TradeDeadLine = False
            ElseIf udtLeague.booPreSeason = True Then
                TradeDeadLine = False
            ElseIf udtLeague.booPlayOffStarted = True Then
                TradeDeadLine = True
            Else
                ' The / operator divides as a floating value, so nothing is truncated. A setting
                ' of 75 on an 80-day season gives 60, so day 61 is past the deadline and day 60 is
                ' not.
                If udtLeague.intNextDay > (udtLeague.intTradeDeadLine / 100) * intEndRegularSeason Then
                    TradeDeadLine = True
                Else
                    TradeDeadLine = False
                End If
                ' A setting of 100 switches the regular-season deadline off entirely, overriding
                ' the comparison above.
                If udtLeague.intTradeDeadLine = 100 Then TradeDeadLine = False
            End If
        Catch ex As Exception
            CatchError(ex)
            TradeDeadLine = False
        End Try
    End Function

    ''' <summary>
    ''' Uses the same rules as TradeDeadLine but reads intWaiverDeadLine. Once this returns True,
    ''' WaiverCheckPlayer stops sending anyone to waivers.
    ''' </summary>
    Function WaiverDeadLine() As Boolean
        ' Purpose: Tells if it after and passed the Waiver deadline
        Try
            Dim intEndRegularSeason As Short = udtLeague.intProScheduleTotalDay
            If intEndRegularSeason < udtLeague.intFarmScheduleTotalDay Then intEndRegularSeason = udtLeague.intFarmScheduleTotalDay
            If udtLeague.booSeasonStarted = False Then
                WaiverDeadLine = False
            ElseIf udtLeague.booPreSeason = True Then
                WaiverDeadLine = False
            ElseIf udtLeague.booPlayOffStarted = True Then
                WaiverDeadLine = True
            Else
                If udtLeague.intNextDay > (udtLeague.intWaiverDeadLine / 100) * intEndRegularSeason Then
                    WaiverDeadLine = True
                Else
                    WaiverDeadLine = False
                End If
                If udtLeague.intWaiverDeadLine = 100 Then WaiverDeadLine = False
            End If
        Catch ex As Exception
            CatchError(ex)
            WaiverDeadLine = False
        End Try
    End Function

#End Region

#Region "WaiverCheckPlayer"

    ''' <summary>
    ''' Returns True only when waivers are enabled and the waiver deadline has not passed. The
    ''' checks run in order and later ones override earlier ones: either the games-played rule or
    ''' the salary rule can set True, the rookie exemption can then clear it, and a forced waiver
    ''' sets it again last. A forced rookie therefore still goes to waivers.
    ''' </summary>
    Function WaiverCheckPlayer(ByVal intNumber As Short) As Boolean
        ' Purpose : Give reason if player go to waiver (Trading rules, Age, Minimum GP)

        Try
            WaiverCheckPlayer = False
            If udtLeague.booWaivers = True Then
                If WaiverDeadLine() = False Then
                    If intNumber > 0 And intNumber <= 10000 Then
                        ' The player must be older than the exemption age, have at least the
                        ' minimum pro games played, and have an overall no higher than the farm
                        ' cap for skaters.
                        If AgeFromDate(udtPlayer(intNumber).intAgeDate) > udtLeague.intWaiverAgeExemption And udtPlayer(intNumber).intProGP(GP.Total) >= udtLeague.intWaiverMinimumGP And Overall(intNumber) <= udtLeague.intMaxFarmOv Then
                            WaiverCheckPlayer = True
                        End If
                        ' The salary rule is a second way to qualify and replaces the games-played
                        ' test. A maximum salary of 0 disables it.
                        If udtLeague.lngWaiverMaximumSalary > 0 Then
                            If AgeFromDate(udtPlayer(intNumber).intAgeDate) > udtLeague.intWaiverAgeExemption And udtPlayer(intNumber).lngSalary(GP.Pro) >= udtLeague.lngWaiverMaximumSalary And Overall(intNumber) <= udtLeague.intMaxFarmOv Then
                                WaiverCheckPlayer = True
                            End If
                        End If
                        If udtLeague.booNoSendRookietoWaiver = True And udtPlayer(intNumber).booRookie = True Then WaiverCheckPlayer = False
                        If udtPlayer(intNumber).booForceWaiver = True Then WaiverCheckPlayer = True
                    ElseIf intNumber > 10000 And intNumber <= 11000 Then
                        ' intNumber is ByVal, so this conversion to a udtGoaler index does not
                        ' reach the caller. Overall still needs the original ID, so the offset is
                        ' added back in the calls below.
                        intNumber = CShort(intNumber - IDNumber.Add)
                        ' Goalers are compared with intMaxFarmOvGoaler rather than the skater farm
                        ' cap.
                        If AgeFromDate(udtGoaler(intNumber).intAgeDate) > udtLeague.intWaiverAgeExemption And udtGoaler(intNumber).intProGP(GP.Total) >= udtLeague.intWaiverMinimumGP And Overall(CShort(intNumber + IDNumber.Add)) <= udtLeague.intMaxFarmOvGoaler Then
                            WaiverCheckPlayer = True
                        End If
                        If udtLeague.lngWaiverMaximumSalary > 0 Then
                            If AgeFromDate(udtGoaler(intNumber).intAgeDate) > udtLeague.intWaiverAgeExemption And udtGoaler(intNumber).lngSalary(GP.Pro) >= udtLeague.lngWaiverMaximumSalary And Overall(CShort(intNumber + IDNumber.Add)) <= udtLeague.intMaxFarmOvGoaler Then
                                WaiverCheckPlayer = True
                            End If
                        End If
                        If udtLeague.booNoSendRookietoWaiver = True And udtGoaler(intNumber).booRookie = True Then WaiverCheckPlayer = False
                        If udtGoaler(intNumber).booForceWaiver = True Then WaiverCheckPlayer = True
                    Else
                        ' An ID outside both ranges is reported and treated as not requiring
                        ' waivers.
                        GeneralError()
                        WaiverCheckPlayer = False
                        Exit Function
                    End If
                End If
            End If
        Catch ex As Exception
            CatchError(ex)
            WaiverCheckPlayer = False
        End Try
    End Function

#End Region

#Region "HttpDownloadFile"

    Function HttpDownloadFile(ByVal strWebSiteFile As String, ByVal strLocalFile As String) As Boolean
        ' Purpose: Download a file from a website
        Try
            ' Shows the wait screen at full progress before the synchronous download blocks the
            ' thread.
            Wait(100)
            Using cClient As New WebClient
                cClient.DownloadFile(strWebSiteFile, strLocalFile)
            End Using
            MsgI("File Download of " & strWebSiteFile & " was done successfully.", MessageBoxIcon.Information)
            WaitUnload()
            HttpDownloadFile = True
        Catch ex As Exception
            ' Any failure closes the wait screen and returns False without calling CatchError or
            ' showing a message.
            WaitUnload()
            HttpDownloadFile = False
        End Try
    End Function

#End Region

#Region "Wait Screen"

    ''' <summary>
    ''' The progress value must fall within the bar's range, otherwise setting it throws and
    ''' CatchError handles it. DoEvents lets the form paint before the caller's blocking work
    ''' starts.
    ''' </summary>
    Sub Wait(ByVal intValue As Integer)
        ' Purpose: Shows the Wait Screen with its progress bar at intValue (0 to 100)
        Try
            ' When a command line is set, no wait form is opened.
            If strCommandLine <> "" Then Exit Sub
            frmWait.prgWait.Value = intValue
            frmWait.Show()
            Application.DoEvents()
        Catch ex As Exception
            CatchError(ex)
        End Try
    End Sub

    Sub WaitUnload()
        ' Purpose: Used to unload the Wait Screen
        Try
            ' Matches the guard in Wait, so command-line runs never touch frmWait.
            If strCommandLine <> "" Then Exit Sub
            frmWait.Close()
        Catch ex As Exception
            CatchError(ex)
        End Try
    End Sub

#End Region

#Region "WaiverShowInterest"

    ''' <summary>
    ''' Records intTeam as the claimant of waiver entry intWaiverNumber when the team is valid and
    ''' its roster is not at the maximum. On an entry that is already claimed, it also needs to rank
    ''' ahead of the current claimant in intWaiverOrder. It returns True only when the claim is
    ''' recorded. A rejected claim is logged as a waiver transaction and returns False.
    ''' </summary>
    Function WaiverShowInterest(ByVal intWaiverNumber As Short, ByVal intTeam As Short, ByVal BooVerbose As Boolean) As Boolean
        Try
            WaiverShowInterest = False
            If (intTeam < 1 Or intTeam > 100) Then
                GeneralError()
                Exit Function
            ElseIf udtTeam(intTeam).booUse = False Then
                GeneralError()
                Exit Function
            End If

            ' The test is equality, so a roster already above the maximum is not stopped here.
            If NumberOfPlayerinTeam(intTeam) = udtLeague.intMaximumPlayerPerTeam Then
                If BooVerbose = True Then MsgE("This can’t be done because " & udtTeam(intTeam).strName & " would be over the Maximum Players per Team option.", MessageBoxIcon.Exclamation)
                Exit Function
            End If

            ' An unclaimed entry, with intToTeam at 0, needs no priority check.
            If udtLeague.udtWaiver(intWaiverNumber).intToTeam = 0 Then GoTo skip
            Dim intCount As Short
            ' Walks the waiver order from the top, and whichever team appears first wins. With
            ' order 5, 2, 9 and current claimant 2, team 5 is found first and takes the claim,
            ' while team 9 reaches 2 first and is rejected. If neither team is found in the 100
            ' slots, the claim is rejected.
            For intCount = 1 To 100
                If udtLeague.intWaiverOrder(intCount) = udtLeague.udtWaiver(intWaiverNumber).intToTeam Then Exit For
                If udtLeague.intWaiverOrder(intCount) = intTeam Then GoTo skip
            Next

            If udtLeague.udtWaiver(intWaiverNumber).intPlayer > 0 And udtLeague.udtWaiver(intWaiverNumber).intPlayer <= 10000 Then
                If BooVerbose = True Then MsgE(udtTeam(intTeam).strName & " cannot claim " & udtPlayer(udtLeague.udtWaiver(intWaiverNumber).intPlayer).strName & " from waivers because " & vbNewLine & udtTeam(udtLeague.udtWaiver(intWaiverNumber).intToTeam).strName & " has already claimed him and has priority.", MessageBoxIcon.Exclamation)
                Transaction(udtTeam(intTeam).strName & " cannot claim " & udtPlayer(udtLeague.udtWaiver(intWaiverNumber).intPlayer).strName & " from waivers because " & udtTeam(udtLeague.udtWaiver(intWaiverNumber).intToTeam).strName & " has already claimed him and has priority.", TransactionType.Waiver)
            ElseIf udtLeague.udtWaiver(intWaiverNumber).intPlayer > 10000 And udtLeague.udtWaiver(intWaiverNumber).intPlayer <= 11000 Then
                If BooVerbose = True Then MsgE(udtTeam(intTeam).strName & " cannot claim " & udtGoaler(udtLeague.udtWaiver(intWaiverNumber).intPlayer - IDNumber.Add).strName & " from waivers because " & vbNewLine & udtTeam(udtLeague.udtWaiver(intWaiverNumber).intToTeam).strName & " has already claimed him and has priority.", MessageBoxIcon.Exclamation)
                Transaction(udtTeam(intTeam).strName & " cannot claim " & udtGoaler(udtLeague.udtWaiver(intWaiverNumber).intPlayer - IDNumber.Add).strName & " from waivers because " & udtTeam(udtLeague.udtWaiver(intWaiverNumber).intToTeam).strName & " has already claimed him and has priority.", TransactionType.Waiver)
            Else
                GeneralError()
            End If
            Exit Function
skip:
            ' Overwrites any earlier claimant, who loses the entry without being notified here.
            udtLeague.udtWaiver(intWaiverNumber).intToTeam = intTeam

            ' Outside FullSTHS mode, the waiver number is also stored in the first empty slot of
            ' the team's ten pick slots. When all ten are taken, GeneralError is raised but the
            ' claim stays recorded and the function still returns True.
            If FullSTHS = False Then
                For intCount = 1 To 10
                    If udtTeam(intTeam).intWaiverPick(intCount) = 0 Then
                        udtTeam(intTeam).intWaiverPick(intCount) = intWaiverNumber
                        Exit For
                    ElseIf intCount = 10 Then
                        GeneralError()
                    End If
                Next
            End If

            ' Writes the same message to the league transaction log and the team's GM log, and
            ' shows it only when BooVerbose is set.
            If udtLeague.udtWaiver(intWaiverNumber).intPlayer > 0 And udtLeague.udtWaiver(intWaiverNumber).intPlayer <= 10000 Then
                Transaction(udtTeam(intTeam).strName & " show interest in " & udtPlayer(udtLeague.udtWaiver(intWaiverNumber).intPlayer).strName & " from waiver.", TransactionType.Waiver)
                GMTeamTransaction(intTeam, udtTeam(intTeam).strName & " show interest in " & udtPlayer(udtLeague.udtWaiver(intWaiverNumber).intPlayer).strName & " from waiver.")
                If BooVerbose = True Then MsgI(udtTeam(intTeam).strName & " show interest in " & udtPlayer(udtLeague.udtWaiver(intWaiverNumber).intPlayer).strName & " from waiver.", MessageBoxIcon.Information)
            ElseIf udtLeague.udtWaiver(intWaiverNumber).intPlayer > 10000 And udtLeague.udtWaiver(intWaiverNumber).intPlayer <= 11000 Then
                Transaction(udtTeam(intTeam).strName & " show interest in " & udtGoaler(udtLeague.udtWaiver(intWaiverNumber).intPlayer - IDNumber.Add).strName & " from waiver.", TransactionType.Waiver)
                GMTeamTransaction(intTeam, udtTeam(intTeam).strName & " show interest in " & udtGoaler(udtLeague.udtWaiver(intWaiverNumber).intPlayer - IDNumber.Add).strName & " from waiver.")
                If BooVerbose = True Then MsgI(udtTeam(intTeam).strName & " show interest in " & udtGoaler(udtLeague.udtWaiver(intWaiverNumber).intPlayer - IDNumber.Add).strName & " from waiver.", MessageBoxIcon.Information)
            Else
                GeneralError()
            End If

            WaiverShowInterest = True
        Catch ex As Exception
            CatchError(ex)
            WaiverShowInterest = False
        End Try
    End Function

#End Region

#Region "WipeAllLines"

    ''' <summary>
    ''' Rejects team numbers outside 1 to 100 and unused teams. It then calls WipeLines for each of
    ''' the ten line indexes twice: once with the third argument True and once with it False, with
    ''' the last two arguments False both times.
    ''' </summary>
    Sub WipeAllLines(ByVal intTeam As Short)
        Try
            If (intTeam < 1 Or intTeam > 100) Then
                GeneralError()
                Exit Sub
            ElseIf udtTeam(intTeam).booUse = False Then
                GeneralError()
                Exit Sub
            End If
            For intCount As Short = 1 To 10
                WipeLines(intTeam, intCount, True, False, False)
                WipeLines(intTeam, intCount, False, False, False)
            Next
        Catch ex As Exception
            CatchError(ex)
        End Try
    End Sub

#End Region

    Public Enum WipePlayerFromTeamLinesType As Integer
        Both = 0
        Pro = 1
        Farm = 2
    End Enum

End Module
