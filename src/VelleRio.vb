Option Explicit On
Option Strict On
Imports System.Security.Cryptography
Imports System.Text
''' <summary>
''' Messages and errors for the user, and the hash that team passwords are stored with. When the
''' program was started from a command line (strCommandLine set), messages go to the console.
''' </summary>
Public Module VelleRio
    Public Enum HashType As Integer
        SHA1
    End Enum

    ''' <summary>Shows an error or warning message titled with the product name.</summary>
    Public Sub MsgE(ByVal strMessage As String, ByVal eIcon As MessageBoxIcon)
        Try
            If strCommandLine <> "" Then
                Console.WriteLine(strMessage)
            Else
                MessageBox.Show(strMessage, My.Application.Info.ProductName, MessageBoxButtons.OK, eIcon)
            End If
        Catch ex As Exception
            Console.WriteLine(strMessage)
        End Try
    End Sub

    ''' <summary>Shows an information message, the same way as MsgE.</summary>
    Public Sub MsgI(ByVal strMessage As String, ByVal eIcon As MessageBoxIcon)
        MsgE(strMessage, eIcon)
    End Sub

    ''' <summary>Reports a call with a bad team, player or record number.</summary>
    Public Sub GeneralError()
        MsgE("General Error!", MessageBoxIcon.Error)
    End Sub

    ''' <summary>Reports an exception that a routine caught.</summary>
    Public Sub CatchError(ByVal ex As Exception)
        MsgE("Error : " & ex.Message, MessageBoxIcon.Error)
    End Sub

    ''' <summary>The hash of strText as upper-case hexadecimal.</summary>
    Public Function HashString(ByVal strText As String, ByVal eHashType As HashType) As String
        Try
            Using hash As HashAlgorithm = New SHA1Managed()
                Dim bytHash As Byte() = hash.ComputeHash(Encoding.UTF8.GetBytes(strText))
                Return BitConverter.ToString(bytHash).Replace("-", "")
            End Using
        Catch ex As Exception
            CatchError(ex)
            Return ""
        End Try
    End Function
End Module
