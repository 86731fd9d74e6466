Public Class ScreensTests
    <Fact>
    Public Sub LicenseNextFollowsTheAcceptBox()
        Using f As New LicenseForm
            f.Show()
            Assert.False(f.btnNext.Enabled)
            f.chbAccept.Checked = True
            Assert.True(f.btnNext.Enabled)
            f.chbAccept.Checked = False
            Assert.False(f.btnNext.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub ProgressStopsAtMaximum()
        Using f As New ProgressForm
            f.Show()
            f.SetupProgress(0, 100, 0)
            f.UpdateProgress(95)
            f.UpdateProgress(10)
            Assert.Equal(100, f.pbrProgress.Value)
        End Using
    End Sub

    <Fact>
    Public Sub ProgressCloseAsksAndOnlyAConfirmedCloseCancelsTheRun()
        Using f As New ProgressForm
            f.Show()
            f.CloseWarning = True
            Installer.ReportResult = Installer.ControlIds.IDOK
            Using script As New UiScript
                script.OnForm(Of MessageBoxform)(Sub(m) m.btnNo.PerformClick())
                f.Close()
                Assert.True(f.Visible)
                Assert.Equal(Installer.ControlIds.IDOK, Installer.ReportResult)

                script.OnForm(Of MessageBoxform)(Sub(m) m.btnYes.PerformClick())
                f.Close()
                Assert.Equal("MessageBoxform: " & Res.strConfirmExit, script.Seen(1))
            End Using
            Assert.False(f.Visible)
            Assert.Equal(Installer.ControlIds.IDCANCEL, Installer.ReportResult)
        End Using
    End Sub
End Class
