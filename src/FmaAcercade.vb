''' <summary>
''' About box whose load handler shows the application title followed by its version.
''' </summary>
Public Class FmaAcercade

    Private Sub FmaAcercade_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblNombre.Text = My.Application.Info.Title & " " & My.Application.Info.Version.ToString
    End Sub

End Class
