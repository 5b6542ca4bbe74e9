''' <summary>
''' Clicking the download button opens the download page through Process.Start.
''' </summary>
Public Class fmUpdate

    Private Sub btnDownload_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDownload.Click

        System.Diagnostics.Process.Start("http://downloads.example/decklister/")

    End Sub

End Class
