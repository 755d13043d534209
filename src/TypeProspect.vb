' Holds one serializable record made of a use flag, five Short numbers, a name, an information
' text and a link text, each reached through a property pair. The numeric setters clamp their
' input before storing it. The string setters store their input unchanged. The constructor gives
' every field a starting value.
Option Explicit On
Option Strict On
''' <summary>
''' The Serializable attribute lets runtime serialization include every private field below, so
''' renaming or retyping a field changes the serialized form.
''' </summary>
<Serializable()> Public Class TypeProspect
    Private Use As Boolean
    Private Number As Short
    Private Team As Short
    Private Name As String
    Private Year As Short
    Private OriginalTeam As Short
    Private OverallPick As Short
    Private Information As String
    Private URLLink As String
    ''' <summary>
    ''' Sets every field except OriginalTeam to False, zero or an empty string; OriginalTeam keeps
    ''' the Short default of 0. Any exception goes to VelleRio.CatchError and is not rethrown.
    ''' </summary>
    Sub New()
        Try
            Use = False
            Number = 0
            Team = 0
            Name = ""
            Year = 0
            OverallPick = 0
            Information = ""
            URLLink = ""
        Catch ex As Exception
            VelleRio.CatchError(ex)
        End Try
    End Sub
    Public Property booUse() As Boolean
        Get
            booUse = Use
        End Get
        Set(ByVal Value As Boolean)
            Use = Value
        End Set
    End Property
    Public Property intNumber() As Short
        Get
            intNumber = Number
        End Get
        Set(ByVal Value As Short)
            ' Negative input is clamped to zero, so setting -3 stores 0; the same rule applies in
            ' each numeric setter.
            If Value < 0 Then Value = 0
            If Value > 32767 Then Value = 32767
            Number = Value
        End Set
    End Property
    Public Property intTeam() As Short
        Get
            intTeam = Team
        End Get
        Set(ByVal Value As Short)
            If Value < 0 Then Value = 0
            If Value > 32767 Then Value = 32767
            Team = Value
        End Set
    End Property
    Public Property strName() As String
        Get
            strName = Name
        End Get
        Set(ByVal Value As String)
            ' The string setters store the value as given, with no trimming, null check or length
            ' check.
            Name = Value
        End Set
    End Property
    Public Property intYear() As Short
        Get
            intYear = Year
        End Get
        Set(ByVal Value As Short)
            If Value < 0 Then Value = 0
            If Value > 32767 Then Value = 32767
            Year = Value
        End Set
    End Property
    Public Property intOriginalTeam() As Short
        Get
            intOriginalTeam = OriginalTeam
        End Get
        Set(ByVal Value As Short)
            If Value < 0 Then Value = 0
            If Value > 32767 Then Value = 32767
            OriginalTeam = Value
        End Set
    End Property
    Public Property intOverallPick() As Short
        Get
            intOverallPick = OverallPick
        End Get
        Set(ByVal Value As Short)
            If Value < 0 Then Value = 0
            ' The overall pick has a ceiling of 255, unlike the other numbers: setting 300 stores
            ' 255, and setting -5 stores 0.
            If Value > 255 Then Value = 255
            OverallPick = Value
        End Set
    End Property
    Public Property strInformation() As String
        Get
            strInformation = Information
        End Get
        Set(ByVal Value As String)
            Information = Value
        End Set
    End Property
    Public Property strURLLink() As String
        Get
            strURLLink = URLLink
        End Get
        Set(ByVal Value As String)
            URLLink = Value
        End Set
    End Property

End Class
