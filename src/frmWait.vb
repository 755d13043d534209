Option Explicit On
Option Strict On
''' <summary>The wait screen: a label and a progress bar (Wait and WaitUnload).</summary>
Public Class frmWait
    Inherits Form
    Public lblWait As New Label With {.Text = "Please wait...", .Dock = DockStyle.Top}
    Public prgWait As New ProgressBar With {.Dock = DockStyle.Bottom}
    Sub New()
        Text = My.Application.Info.ProductName
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterScreen
        ClientSize = New Drawing.Size(300, 60)
        Controls.Add(lblWait)
        Controls.Add(prgWait)
    End Sub
End Class
