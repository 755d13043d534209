Option Explicit On
Option Strict On
Imports System.IO
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Every test starts from fresh records, run unattended (strCommandLine set), with the console
''' captured so that the messages can be read.
''' </summary>
Public MustInherit Class League
    Implements IDisposable
    Private ReadOnly oldOut As TextWriter = Console.Out
    Private ReadOnly swConsole As New StringWriter

    Protected Sub New()
        NewLeague()
        strCommandLine = "test"
        intOutputPage = 0
        strTransaction.Clear()
        Console.SetOut(swConsole)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Console.SetOut(oldOut)
    End Sub

    ''' <summary>What the routines wrote to the console so far.</summary>
    Protected ReadOnly Property Output As String
        Get
            Return swConsole.ToString()
        End Get
    End Property

    ''' <summary>Rules of a small league: 20 dressed skaters and 2 goalies a side, season under way.</summary>
    Protected Shared Sub SetRules()
        With udtLeague
            .booSeasonStarted = True : .booFarm = True : .intNextDay = 1
            .intProScheduleTotalDay = 82 : .intFarmScheduleTotalDay = 82
            .intProPlayerInGame = 20 : .intFarmPlayerInGame = 20
            .intProGoalerInGame = 2 : .intFarmGoalerInGame = 2
            .intProPlayerLimit = 30 : .intFarmPlayerLimit = 30
            .intMaximumPlayerPerTeam = 60
            .intProMinC = 4 : .intProMinLW = 4 : .intProMinRW = 4 : .intProMinD = 6 : .intProMinForward = 12
            .intFarmMinC = 3 : .intFarmMinLW = 3 : .intFarmMinRW = 3 : .intFarmMinD = 5 : .intFarmMinForward = 9
            .intMaxFarmOv = 99 : .intMaxFarmOvGoaler = 99
            .lngMinimumSalary = 500000 : .lngMaxSalary = 50000000
        End With
    End Sub

    ''' <summary>
    ''' Team intTeam with intCount skaters from index intFirst, positions C, LW, RW, D in turn and
    ''' overall 50 up in that order, and four goalies from intFirstGoaler rated 60, 65, 70, 75.
    ''' </summary>
    Protected Shared Sub AddSquad(intTeam As Short, intFirst As Short, intCount As Short, intFirstGoaler As Short, Optional intStatus As Short = 0)
        AddTeam(intTeam)
        For intCounter As Short = 0S To CShort(intCount - 1)
            AddPlayer(intFirst + intCounter, intTeam, intCounter Mod 4 + 1, 50S + intCounter, intStatus)
        Next
        For intCounter As Short = 0S To 3S
            AddGoaler(intFirstGoaler + intCounter, intTeam, 60S + intCounter * 5S, intStatus)
        Next
    End Sub

    ''' <summary>How many of the team's skaters (or goalies) have status intStatus on day 1.</summary>
    Protected Shared Function CountStatus(intTeam As Short, intStatus As Short, Optional booGoaler As Boolean = False) As Integer
        If booGoaler Then Return udtGoaler.Where(Function(g) g.booUse AndAlso g.intTeam = intTeam AndAlso g.intStatus(1) = intStatus).Count()
        Return udtPlayer.Where(Function(p) p.booUse AndAlso p.intTeam = intTeam AndAlso p.intStatus(1) = intStatus).Count()
    End Function

    ''' <summary>Team intTeam in use, with its number and names.</summary>
    Protected Shared Sub AddTeam(intTeam As Short)
        udtTeam(intTeam).booUse = True
        udtTeam(intTeam).intNumber = intTeam
        udtTeam(intTeam).strName = "Team" & intTeam
        udtTeam(intTeam).udtFarm.strName = "Farm" & intTeam
    End Sub

    ''' <summary>A fit skater under contract at one position (1 C to 4 D), with status on every day.</summary>
    Protected Shared Function AddPlayer(intPlayer As Short, intTeam As Short, intPosition As Integer, intOverall As Short,
                                        Optional intStatus As Short = 0, Optional lngSalary As UInteger = 1000000) As TypePlayer
        Dim udt As TypePlayer = udtPlayer(intPlayer)
        SetUp(udt, "Player" & intPlayer, intTeam, intOverall, intStatus, lngSalary)
        udt(intPosition) = True
        Return udt
    End Function

    Protected Shared Function AddGoaler(intGoaler As Short, intTeam As Short, intOverall As Short,
                                        Optional intStatus As Short = 0, Optional lngSalary As UInteger = 1000000) As TypeGoaler
        SetUp(udtGoaler(intGoaler), "Goalie" & intGoaler, intTeam, intOverall, intStatus, lngSalary)
        Return udtGoaler(intGoaler)
    End Function

    Private Shared Sub SetUp(udt As TypeGoaler, strName As String, intTeam As Short, intOverall As Short, intStatus As Short, lngSalary As UInteger)
        udt.booUse = True
        udt.strName = strName
        udt.intTeam = intTeam
        udt.intOverall = intOverall
        udt.sngCondition = 100
        udt.intContract = 1
        udt.lngSalary(1) = lngSalary
        udt.booCanPlayPro = True : udt.booCanPlayFarm = True
        udt.booAutoRosterCanPlayPro = True : udt.booAutoRosterCanPlayFarm = True
        For intDay As Integer = 1 To 10
            udt.intStatus(intDay) = intStatus
        Next
    End Sub
End Class
