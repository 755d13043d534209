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
