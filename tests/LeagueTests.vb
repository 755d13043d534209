Option Explicit On
Option Strict On
Imports System.IO
Imports System.Net
Imports System.Runtime.Serialization.Formatters.Binary
Public Class LeagueTests
    Inherits League

    ''' <summary>
    ''' Each test starts with the small-league rules and with teams 1 and 2 in use, on top of the
    ''' fresh records made by the base class.
    ''' </summary>
    Public Sub New()
        SetRules()
        AddTeam(1) : AddTeam(2)
    End Sub

    <Fact>
    Public Sub EraseMessageAndEraseAllMessageClearTheBoards()
        udtLeague.udtMessage(5).booUse = True : udtLeague.udtMessage(5).strTitle = "Trade"
        udtTeam(2).udtMessage(20).booUse = True : udtTeam(2).udtMessage(20).strMessage = "Hello" : udtTeam(2).udtMessage(20).intNumber = 4
        udtTeam(1).udtMessage(1).booUse = True
        ' This clears only team 1's message 1, so the league and team 2 entries are left for
        ' EraseAllMessage to clear.
        EraseMessage(1, 1)
        Assert.False(udtTeam(1).udtMessage(1).booUse)
        ' Team message 20 is the top bound of a team board, so a loop that stopped short would
        ' leave it set. Title, text and number must all be reset, not just booUse.
        EraseAllMessage()
        Assert.False(udtLeague.udtMessage(5).booUse)
        Assert.Equal("", udtLeague.udtMessage(5).strTitle)
        Assert.False(udtTeam(2).udtMessage(20).booUse)
        Assert.Equal("", udtTeam(2).udtMessage(20).strMessage)
        Assert.Equal(0S, udtTeam(2).udtMessage(20).intNumber)
    End Sub

    <Fact>
    Public Sub EraseTeamDraftOrderAndFreeAgentOffersClearTheTeam()
        ' Indexes 0 and 250 are the two bounds of intDraftOrder, so Assert.All over the whole
        ' array checks that both ends are reset.
        udtTeam(1).intDraftOrder(0) = 3 : udtTeam(1).intDraftOrder(250) = 9
        ' Offer 100 is the last free-agent slot, and its offer and comment must return to 0 and an
        ' empty string along with booUse.
        udtTeam(1).udtFreeAgents(100).booUse = True : udtTeam(1).udtFreeAgents(100).lngOffer = 500000 : udtTeam(1).udtFreeAgents(100).strComment = "x"
        EraseTeamDraftOrder(1)
        EraseTeamFreeAgent(1)
        Assert.All(udtTeam(1).intDraftOrder, Sub(i) Assert.Equal(0S, i))
        Assert.False(udtTeam(1).udtFreeAgents(100).booUse)
        Assert.Equal(0, udtTeam(1).udtFreeAgents(100).lngOffer)
        Assert.Equal("", udtTeam(1).udtFreeAgents(100).strComment)
    End Sub

    <Fact>
    Public Sub HowManyGamesAreLeftInTheSchedules()
        ' Each row is game number, home team, visitor team. Team 1 plays games 1, 2 and 3, and
        ' games 1 and 2 are against team 2. The farm games get the same pairs but stay out of use
        ' for now.
        For Each game As Short() In {New Short() {1, 1, 2}, New Short() {2, 2, 1}, New Short() {3, 1, 3}, New Short() {4, 3, 2}}
            udtProSchedule(game(0)).booUse = True : udtProSchedule(game(0)).intHomeTeam = game(1) : udtProSchedule(game(0)).intVisitorTeam = game(2)
            udtFarmSchedule(game(0)).intHomeTeam = game(1) : udtFarmSchedule(game(0)).intVisitorTeam = game(2)
        Next
        ' While the schedule is not marked done, the count is 0, even though team 1 has three
        ' games in use.
        Assert.Equal(0S, HowManyGameLeft(1, True))
        udtLeague.booProScheduleDone = True : udtLeague.booFarmScheduleDone = True
        ' Once the schedule is done, team 1's games 1, 2 and 3 all count, giving 3.
        Assert.Equal(3S, HowManyGameLeft(1, True))
        Assert.Equal(2, HowManyGameTeamVsTeam(1, 2, True))
        udtProSchedule(2).booUse = False
        ' With game 2 out of use only game 1 remains, and swapping the team arguments gives the
        ' same count.
        Assert.Equal(1, HowManyGameTeamVsTeam(2, 1, True))
        ' No farm game is in use yet, so the count is 0. Putting farm game 1 in use makes it 1,
        ' and that game is also the only farm meeting of teams 1 and 2.
        Assert.Equal(0S, HowManyGameLeft(1, False))
        udtFarmSchedule(1).booUse = True
        Assert.Equal(1S, HowManyGameLeft(1, False))
        Assert.Equal(1, HowManyGameTeamVsTeam(1, 2, False))
    End Sub

    <Fact>
    Public Sub ConferenceForTeamFollowsTheDivision()
        udtTeam(1).intDivision = 3 : udtTeam(1).udtFarm.intDivision = 4
        ' The result follows the pro or farm division: division 3 gives conference 1, and division
        ' 4 gives conference 2.
        Assert.Equal(1S, ConferenceForTeam(True, 1))
        Assert.Equal(2S, ConferenceForTeam(False, 1))
    End Sub

    <Fact>
    Public Sub TeamOverallAveragesTheRoster()
        ' With booShowOverall off, the result is N/A whatever the roster.
        Assert.Equal("N/A", TeamOverall(1, True))
        udtLeague.booShowOverall = True
        ' Statuses 3 and 2 count as pro and status 1 as farm. The pro skaters 70 and 75 and the
        ' goalie 80 average 75, and the farm has only the 50.
        AddPlayer(1, 1, 1, 70, 3) : AddPlayer(2, 1, 1, 75, 2) : AddPlayer(3, 1, 1, 50, 1)
        AddGoaler(1, 1, 80, 3)
        Assert.Equal("75", TeamOverall(1, True))
        Assert.Equal("50", TeamOverall(1, False))
        ' An empty roster also gives N/A.
        Assert.Equal("N/A", TeamOverall(2, True))
    End Sub

    <Fact>
    Public Sub SmallChecks()
        ' The padded string passes, but the one with an inner space does not.
        Assert.True(PirateCheck(" 55-PaulWinter "))
        Assert.False(PirateCheck("55-Paul Winter"))
        udtLeague.intVersion = 35
        Assert.True(ClientVersion3Check())
        udtLeague.intVersion = 13
        Assert.False(ClientVersion3Check())
        ' The result lies two days before Now, with a 0.01-day margin for clock movement between
        ' the two calls.
        Assert.InRange((Now - TodayDateLess(2)).TotalDays, 1.99, 2.01)
        udtLeague.sngProInjuryRecoverySpeed = 2.5F : udtLeague.sngFarmInjuryRecoverySpeed = 1.5F
        ' The lower of the pro (2.5) and farm (1.5) recovery speeds is kept.
        CalculateLowestRecoveryRate()
        Assert.Equal(1.5F, sngLowestRecoveryRate)
    End Sub

    <Fact>
    Public Sub CheckPasswordWithoutPasswordOrInFullMode()
        ' A team with no stored password passes.
        Assert.True(CheckPassword(1))
        udtTeam(1).strPassword = HashString("secret", HashType.SHA1)
        Assert.Equal("E5937D08C6B48E1212D1437483308CBA6F117DF9", udtTeam(1).strPassword)
        ' Full mode passes even when a password is stored. Resetting the flag in Finally keeps
        ' this shared flag from reaching later tests.
        FullSTHS = True
        Try
            Assert.True(CheckPassword(1))
        Finally
            FullSTHS = False
        End Try
        Assert.False(CheckPassword(0))
    End Sub

    <Fact>
    Public Sub DirectoryTreeMakesTheSubfoldersOfAnExistingRoot()
        ' A random name under the temp folder, ending in a backslash, gives the test a root of its
        ' own.
        Dim strRoot As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName()) & "\"
        Directory.CreateDirectory(strRoot)
        Try
            ' Both missing levels, league and saves, are created beneath the existing root.
            DirectoryTree(strRoot & "league\saves\")
            Assert.True(Directory.Exists(strRoot & "league\"))
            Assert.True(Directory.Exists(strRoot & "league\saves\"))
        Finally
            ' Folders are deleted innermost first, because Directory.Delete without recursion
            ' needs an empty folder.
            For Each strDirectory As String In {strRoot & "league\saves\", strRoot & "league\", strRoot}
                If Directory.Exists(strDirectory) Then Directory.Delete(strDirectory)
            Next
        End Try
        ' The root is gone by now, and the call sets strClientFolder to the folder of the test
        ' assembly.
        strClientFolder = "elsewhere"
        DirectoryTree(strRoot & "league\")
        Assert.Equal(Path.GetDirectoryName(GetType(TypeLine).Assembly.Location), strClientFolder)
    End Sub

    <Fact>
    Public Sub HttpDownloadFileSavesTheFileOrFails()
        Dim intPort As Integer
        ' Binding to port 0 and then stopping yields a free loopback port for the HTTP server.
        Dim probe As New Sockets.TcpListener(IPAddress.Loopback, 0)
        probe.Start() : intPort = CType(probe.LocalEndpoint, IPEndPoint).Port : probe.Stop()
        Dim strUrl As String = "http://127.0.0.1:" & intPort & "/league.txt"
        Dim strLocal As String = Path.GetTempFileName()
        Using listener As New HttpListener
            listener.Prefixes.Add("http://127.0.0.1:" & intPort & "/")
            listener.Start()
            ' The server answers one request only: 200 for /league.txt and 404 for anything else,
            ' with the same body either way.
            Dim serve = Threading.Tasks.Task.Run(
                Sub()
                    Dim context = listener.GetContext()
                    Dim bytBody As Byte() = Text.Encoding.UTF8.GetBytes("league data")
                    context.Response.StatusCode = If(context.Request.Url.AbsolutePath = "/league.txt", 200, 404)
                    context.Response.OutputStream.Write(bytBody, 0, bytBody.Length)
                    context.Response.Close()
                End Sub)
            ' The download must return True, write the body to strLocal and report success on the
            ' captured console.
            Assert.True(HttpDownloadFile(strUrl, strLocal))
            serve.Wait()
            Assert.Equal("league data", File.ReadAllText(strLocal))
            Assert.Contains("File Download of " & strUrl & " was done successfully.", Output)
        End Using
        ' The listener is disposed by now, so the second download fails and returns False.
        Assert.False(HttpDownloadFile(strUrl, strLocal))
        File.Delete(strLocal)
    End Sub

    <Fact>
    Public Sub TypeProspectKeepsItsValuesThroughSerialisationAndClampsThem()
        ' The value 300 is above the pick range and -2 is below the team range, so the setters
        ' clamp them to 255 and 0.
        Dim udtProspect As New TypeProspect With {.booUse = True, .intNumber = 12, .intTeam = 3, .strName = "Young Star",
            .intYear = 2026, .intOriginalTeam = 4, .intOverallPick = 300, .strInformation = "fast", .strURLLink = "page"}
        Assert.Equal(255S, udtProspect.intOverallPick)
        udtProspect.intTeam = -2
        Assert.Equal(0S, udtProspect.intTeam)
        Dim udtCopy As TypeProspect
        Using stream As New MemoryStream
            Dim formatter As New BinaryFormatter
            ' A BinaryFormatter round trip checks that every field, including the clamped ones,
            ' survives serialisation.
            formatter.Serialize(stream, udtProspect)
            stream.Position = 0
            udtCopy = CType(formatter.Deserialize(stream), TypeProspect)
        End Using
        Assert.True(udtCopy.booUse)
        Assert.Equal({12S, 0S, 2026S, 4S, 255S}, {udtCopy.intNumber, udtCopy.intTeam, udtCopy.intYear, udtCopy.intOriginalTeam, udtCopy.intOverallPick})
        Assert.Equal({"Young Star", "fast", "page"}, {udtCopy.strName, udtCopy.strInformation, udtCopy.strURLLink})
    End Sub
End Class
