Option Explicit On
Option Strict On
''' <summary>
''' The league's records and the shared values that the roster routines read and change.
''' </summary>
Public Module Variable
    Public udtPlayer(10000) As TypePlayer
    Public udtGoaler(1000) As TypeGoaler
    Public udtTeam(100) As TypeTeam
    Public udtCoach(1000) As TypeCoach
    Public udtProSchedule(5000) As TypeSchedule
    Public udtFarmSchedule(5000) As TypeSchedule
    Public udtLeague As TypeLeague
    ''' <summary>Ranking of AutoRoster: player or goalie index and its sort key.</summary>
    Public intPlace(10000) As Short
    Public intPlaceNum(10000) As Short
    Public strPosition() As String = {"", "C", "LW", "RW", "D", "G"}
    Public sngLowestRecoveryRate As Single
    Public intGlobalTemp As Short
    Public LocalFormat As IFormatProvider = Globalization.CultureInfo.CurrentCulture
    ''' <summary>Full mode: passwords are not asked and waiver claims keep no pick slot.</summary>
    Public FullSTHS As Boolean = False

    Public Enum TransactionType As Integer
        Team
        RosterLineError
        Waiver
        SendToFarm
        SendToPro
    End Enum
    Public Enum GP As Integer
        Total = 0
        Pro = 1
    End Enum
    Public Enum IDNumber As Integer
        Add = 10000
    End Enum
    Public Enum udtStatus As Short
        ProSendtoFarmBuffer = 1
        FarmSendToProBuffer = 2
    End Enum
    Public Enum ePlayerStatus As Short
        Dress = 1
    End Enum

    Sub New()
        NewLeague()
    End Sub

    ''' <summary>Creates every record afresh, each slot unused.</summary>
    Public Sub NewLeague()
        Try
            Dim intCount As Integer
            For intCount = 0 To 10000
                udtPlayer(intCount) = New TypePlayer
            Next
            For intCount = 0 To 1000
                udtGoaler(intCount) = New TypeGoaler
                udtCoach(intCount) = New TypeCoach
            Next
            For intCount = 0 To 100
                udtTeam(intCount) = New TypeTeam
            Next
            For intCount = 0 To 5000
                udtProSchedule(intCount) = New TypeSchedule
                udtFarmSchedule(intCount) = New TypeSchedule
            Next
            udtLeague = New TypeLeague
            ResetPlaceArray()
            sngLowestRecoveryRate = 0
            intGlobalTemp = 0
        Catch ex As Exception
            CatchError(ex)
        End Try
    End Sub
End Module
