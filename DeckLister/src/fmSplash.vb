Public NotInheritable Class fmSplash

    Private Sub fmSplash_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Version.Text starts as the designer template "Version {0}.{1}", so only major and minor
        ' are shown.
        Version.Text = String.Format(Version.Text, My.Application.Info.Version.Major, My.Application.Info.Version.Minor)
        Copyright.Text = My.Application.Info.Copyright

    End Sub

End Class
