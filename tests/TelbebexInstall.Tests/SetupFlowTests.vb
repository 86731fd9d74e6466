''' <summary>
''' The setup run that Main starts after the gate, on the Windows Installer stand-in.
''' </summary>
Public Class SetupFlowTests
    Private ReadOnly m_Scratch As String = Machine.Reset()

    Friend Shared Function Wizard(ByVal script As UiScript) As UiScript
        Return script.OnForm(Of WelcomeForm)(Sub(f) f.btnNext.PerformClick()) _
                     .OnForm(Of LicenseForm)(Sub(f)
                                                 f.chbAccept.Checked = True
                                                 f.btnNext.PerformClick()
                                             End Sub)
    End Function

    Friend Shared Function Finish(ByVal script As UiScript) As UiScript
        Return script.OnForm(Of FinishForm)(Sub(f)
                                                f.chbLaunchProduct.Checked = False
                                                f.btnInstall.PerformClick()
                                            End Sub)
    End Function

    Private Function InstallInto(ByVal folder As String) As Integer
        Using script As New UiScript
            Finish(Wizard(script).OnForm(Of InstallationTypeForm)(Sub(f) f.btnCustomize.PerformClick()) _
                                 .OnForm(Of AdvancedForm)(Sub(f)
                                                              f.tbPath.Text = folder
                                                              f.btnInstall.PerformClick()
                                                          End Sub))
            Return Main.Main()
        End Using
    End Function

    Private Function Maintain(ByVal choose As Func(Of MaintainceForm, Control), Optional ByVal finishes As Boolean = True) As Integer
        Using script As New UiScript
            script.OnForm(Of MaintainceForm)(Sub(f) CType(choose(f), IButtonControl).PerformClick())
            If finishes Then Finish(script)
            Return Main.Main()
        End Using
    End Function

    <Fact>
    Public Sub FreshInstallGoesIntoTheChosenFolderAndTheNextStartMaintains()
        Assert.Equal(0, InstallInto("Chosen"))
        Dim product As String = Path.Combine(m_Scratch, "Chosen", "Telbebex TRZ.exe")
        Assert.True(File.Exists(product))

        Directory.SetCurrentDirectory(m_Scratch)
        Using script As New UiScript
            script.OnForm(Of MaintainceForm)(Sub(f) f.btnNext.PerformClick())
            Assert.Equal(0, Main.Main())
            Assert.StartsWith("MaintainceForm", script.Seen(0))
        End Using
        Assert.True(File.Exists(product))
    End Sub

    <Fact>
    Public Sub RepairInstallsAgainAndRemoveEmptiesTheFolder()
        Assert.Equal(0, InstallInto("Chosen"))
        Dim folder As String = Path.Combine(m_Scratch, "Chosen")
        File.Delete(Path.Combine(folder, "Telbebex TRZ.exe"))

        Assert.Equal(0, Maintain(Function(f) f.btnRepair))
        Assert.True(File.Exists(Path.Combine(folder, "Telbebex TRZ.exe")))

        File.WriteAllText(Path.Combine(folder, "settings.cfg"), "user data")
        Assert.Equal(0, Maintain(Function(f) f.btnRemove, finishes:=False))
        Assert.False(Directory.Exists(folder))
        Assert.Null(Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall\" & Machine.ProductCode))
    End Sub

    <Fact>
    Public Sub ConfirmedCloseOfTheProgressWindowStopsTheRun()
        ' Leftover templates make the first step long enough for the close to come before the package.
        Dim templates As String = Path.Combine(m_Scratch, "Slow", "Templates")
        Directory.CreateDirectory(templates)
        For i As Integer = 1 To 20000
            File.WriteAllText(Path.Combine(templates, "template" & i & ".xls"), "")
        Next
        Using script As New UiScript
            Wizard(script).OnForm(Of InstallationTypeForm)(Sub(f) f.btnCustomize.PerformClick()) _
                          .OnForm(Of AdvancedForm)(Sub(f)
                                                       f.tbPath.Text = "Slow"
                                                       f.btnInstall.PerformClick()
                                                   End Sub) _
                          .OnForm(Of ProgressForm)(Sub(f) f.Close()) _
                          .OnForm(Of MessageBoxform)(Sub(f) f.btnYes.PerformClick())
            Assert.Equal(1, Main.Main())
            Assert.True(script.Finished)
            Assert.DoesNotContain(script.Seen, Function(s) s.StartsWith("FinishForm"))
        End Using
        Assert.Equal(Installer.ControlIds.IDCANCEL, Installer.ReportResult)
        Assert.Empty(Directory.GetFiles(templates))
        Assert.False(File.Exists(Path.Combine(m_Scratch, "Slow", "Telbebex TRZ.exe")))
    End Sub

    <Fact>
    Public Sub MissingOrUnreadablePackageIsReportedAndNothingIsInstalled()
        For Each problem As KeyValuePair(Of System.Action, String) In {
                New KeyValuePair(Of System.Action, String)(Sub() File.Delete(Installer.PackagePath), Res.strMissingMSI),
                New KeyValuePair(Of System.Action, String)(Sub() File.WriteAllText(Installer.PackagePath, "not a package"), Res.strReinstallError)}
            problem.Key.Invoke()
            Using script As New UiScript
                Wizard(script).OnForm(Of InstallationTypeForm)(Sub(f) f.btnNext.PerformClick()) _
                              .OnForm(Of MessageBoxform)(Sub(f) f.btnOK.PerformClick())
                Assert.Equal(1, Main.Main())
                Assert.Equal("MessageBoxform: " & problem.Value, script.Seen.Last())
            End Using
            Assert.Null(Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall\" & Machine.ProductCode))
        Next
    End Sub
End Class
