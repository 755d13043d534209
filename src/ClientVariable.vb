Option Explicit On
Option Strict On
''' <summary>
''' What belongs to the running client: how it was started, its data folder and the league's
''' transaction list.
''' </summary>
Public Module ClientVariable
    ''' <summary>The command line the program was started with; "" when a user started it.</summary>
    Public strCommandLine As String = ""
    Public intOutputPage As Short
    Public strClientFolder As String = My.Application.Info.DirectoryPath
    ''' <summary>The league's transactions, oldest first, each with its type.</summary>
    Public strTransaction As New List(Of String)

    Public Sub Transaction(ByVal strText As String, ByVal eType As TransactionType)
        Try
            strTransaction.Add(eType.ToString & " : " & strText)
        Catch ex As Exception
            CatchError(ex)
        End Try
    End Sub

    Public Sub GMTeamTransaction(ByVal intTeam As Short, ByVal strText As String)
        Try
            udtTeam(intTeam).strGMTransaction.Add(strText)
        Catch ex As Exception
            CatchError(ex)
        End Try
    End Sub

    ''' <summary>Sets the data folder back to the program's own folder.</summary>
    Public Sub ResetFolder()
        strClientFolder = My.Application.Info.DirectoryPath
    End Sub
End Module
