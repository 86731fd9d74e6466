''' <summary>
''' The start gate through Main.Main as the program runs it.
''' </summary>
Public Class GateTests
    <Fact>
    Public Sub NoEarlierVersionPassesTheGateAndStoresTheCurrentVersion()
        Machine.Reset()
        Using script As New UiScript
            script.OnForm(Of WelcomeForm)(Sub(f) f.Close())
            Assert.Equal(0, Main.Main())
            Assert.True(script.Finished)
        End Using
        Assert.Equal("3.07.059", Machine.StoredVersion())
        Assert.NotNull(Registry.GetValue(Machine.UtilityCenterKey, "InstallFolder", Nothing))
    End Sub

    <Fact>
    Public Sub OlderVersionAsksForTheUpdateCodeAndRefusesIt()
        Machine.Reset()
        Machine.StoreVersion("3.05.001")
        Using script As New UiScript
            script.OnForm(Of UpdateForm)(Sub(f)
                                             f.tbCode.Text = "1234-5678"
                                             f.btnOK.PerformClick()
                                         End Sub) _
                  .OnForm(Of MessageBoxform)(Sub(f) f.btnOK.PerformClick()) _
                  .OnForm(Of UpdateForm)(Sub(f) f.btnCancel.PerformClick())
            Assert.Equal(1, Main.Main())
            Assert.True(script.Finished)
            Assert.Equal("MessageBoxform: " & Res.strUpdateCodeRejected, script.Seen(1))
        End Using
        Assert.Equal("3.05.001", Machine.StoredVersion())
        Assert.Null(Registry.GetValue(Machine.UtilityCenterKey, "InstallFolder", Nothing))
    End Sub

    <Fact>
    Public Sub CurrentVersionPassesAsAFreeUpdate()
        Machine.Reset()
        Machine.StoreVersion("3.07.059")
        Using script As New UiScript
            script.OnForm(Of WelcomeForm)(Sub(f) f.Close())
            Assert.Equal(0, Main.Main())
            Assert.StartsWith("WelcomeForm", script.Seen(0))
        End Using
        Assert.Equal("3.07.059", Machine.StoredVersion())
    End Sub
End Class
