Option Explicit On
Option Strict On
''' <summary>
''' A goalie, in udtGoaler(1 To 1000). TypePlayer adds the skater's positions. Salaries are by
''' season: 1 is this season and 0 the contract average.
''' </summary>
<Serializable()> Public Class TypeGoaler
    Public booUse As Boolean
    Public strName As String = ""
    Public intTeam As Short
    Public intJersey As Short
    Public intAgeDate As Date
    Public intOverall As Short
    Public sngCondition As Single
    Public sngMorale As Single
    Public intSuspension As Short
    Public intContract As Short
    ''' <summary>Roster status by game day 1 to 10: 0 farm scratch, 1 farm dressed, 2 pro scratch, 3 pro dressed.</summary>
    Public intStatus(10) As Short
    ''' <summary>Pro games played, by GP.</summary>
    Public intProGP(1) As Short
    Public booRookie As Boolean
    Public booForceWaiver As Boolean
    Public booCanPlayPro As Boolean
    Public booCanPlayFarm As Boolean
    Public booAutoRosterCanPlayPro As Boolean
    Public booAutoRosterCanPlayFarm As Boolean
    Public booProSalaryinFarm As Boolean
    Public booExcludeFromPayroll As Boolean
    Private Salary(10) As UInteger
    Default Public Property lngSalary(ByVal intYear As Integer) As UInteger
        Get
            Return Salary(intYear)
        End Get
        Set(ByVal Value As UInteger)
            Salary(intYear) = Value
        End Set
    End Property
End Class
