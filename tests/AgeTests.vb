Option Explicit On
Option Strict On
Public Class AgeTests
    Inherits League

    <Fact>
    Public Sub AgeFromDateUsesTheLeagueDateAndTheFreeAgentDateOnPage39()
        udtLeague.booUseDateAgeCalculation = True
        udtLeague.dtDateAgeCalculation = #2020-01-01#
        udtLeague.booFreeAgentUseDateAgeCalculation = True
        udtLeague.dtFreeAgentDateAgeCalculation = #2030-01-01#
        Assert.Equal(20S, AgeFromDate(#2000-01-01#))
        ' On page 39 the free-agent date replaces the league date. 2030 minus 2000 gives 30, and a
        ' birth date after 2030 gives 0, not a negative age.
        intOutputPage = 39
        Assert.Equal(30S, AgeFromDate(#2000-01-01#))
        Assert.Equal(0S, AgeFromDate(#2040-01-01#))
    End Sub
End Class
