Public NotInheritable Class LogoForm

    ''' <summary>
    ''' Version.Text is a format with three placeholders; version 2.5.37 fills them as 2, 05, 037.
    ''' </summary>
    Private Sub LogoForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Set up the dialog text at runtime according to the application's assembly information.  

        ' Format version information
        Version.Text = System.String.Format(Version.Text, My.Application.Info.Version.Major, My.Application.Info.Version.Minor.ToString("00"), My.Application.Info.Version.Build.ToString("000"))

        ' Copyright info
        Copyright.Text = My.Application.Info.Copyright

        AddHandler Installer.UpdateStatus, AddressOf UpdateInstallStatus
    End Sub

    Private Sub UpdateInstallStatus(ByVal status As String)
        lblStatus.Text = status
        ' Refresh repaints at once, so each message shows even while the UI thread is busy.
        lblStatus.Refresh()
    End Sub

End Class
