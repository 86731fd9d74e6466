''' <summary>
''' Drives AdvancedForm through its controls and Install button, with a UiScript answering each
''' MessageBoxform by pressing OK. It checks what the form refuses, what it creates on disk and what
''' it keeps in the registry. Each test instance starts from Machine.Reset(), and a relative folder
''' typed into tbPath, such as Fresh, is expected to appear under the scratch folder that call
''' returns. A refusal is recognised by the message text that ClickInstall returns. Success is
''' recognised by Nothing from ClickInstall together with the dialog result or the form's
''' properties.
''' </summary>
Public Class AdvancedFormTests
    Private ReadOnly m_Scratch As String = Machine.Reset()

    ''' <summary>
    ''' Clicks Install on a shown AdvancedForm and returns the message box text it showed, if any.
    ''' </summary>
    Private Shared Function ClickInstall(ByVal f As AdvancedForm) As String
        Using script As New UiScript
            script.OnForm(Of MessageBoxform)(Sub(m) m.btnOK.PerformClick())
            f.btnInstall.PerformClick()
            ' Nothing means no message box came up. Otherwise the first recorded entry loses its
            ' form-name prefix so that it can be compared with the resource string.
            Return If(script.Finished, script.Seen(0).Substring("MessageBoxform: ".Length), Nothing)
        End Using
    End Function

    <Fact>
    Public Sub CharactersThatAreNotAllowedAreRefusedBeforeTheFolderIsMade()
        Using f As New AdvancedForm
            f.Show()
            For Each path As String In {"bad|name", "bad*name"}
                f.tbPath.Text = path
                Assert.Equal(Res.strInvalidCharacters, ClickInstall(f))
                Assert.False(Directory.Exists(path))
                Assert.True(f.Visible)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub MissingFolderIsCreatedAndTheDialogClosesWithOK()
        Using f As New AdvancedForm
            f.Show()
            f.tbPath.Text = "Fresh"
            Assert.Null(ClickInstall(f))
            Assert.True(Directory.Exists(Path.Combine(m_Scratch, "Fresh")))
            Assert.Equal(DialogResult.OK, f.DialogResult)
            Assert.False(f.CreateCustomSQLUser)
        End Using
    End Sub

    <Fact>
    Public Sub ShortSqlLoginOrPasswordIsRefusedOnTheUserTab()
        Using f As New AdvancedForm
            f.Show()
            f.tbPath.Text = "Fresh"
            f.cbCreateSQLUser.Checked = True
            Assert.True(f.tbSQLUsername.Enabled)
            ' Trimmed, this is 4 characters and is refused, while abcde with 5 passes. Likewise,
            ' the 10-digit password below is refused and the 11-digit one is accepted.
            f.tbSQLUsername.Text = "  abcd  "
            f.tbSQLPassword.Text = "longenough1"
            Assert.Equal(Res.strErrorShortUsername, ClickInstall(f))
            Assert.Same(f.tpUser, f.tbcAdvanced.SelectedTab)

            ' Leaving the folder tab selected first shows that a refusal switches the dialog back
            ' to the user tab.
            f.tbcAdvanced.SelectedTab = f.tpFolder
            f.tbSQLUsername.Text = "abcde"
            f.tbSQLPassword.Text = "0123456789"
            Assert.Equal(Res.strErrorShortPassword, ClickInstall(f))
            Assert.Same(f.tpUser, f.tbcAdvanced.SelectedTab)
            Assert.False(f.CreateCustomSQLUser)

            f.tbSQLPassword.Text = "01234567890"
            Assert.Null(ClickInstall(f))
            Assert.True(f.CreateCustomSQLUser)
            Assert.Equal("abcde", f.SQLUsername)
        End Using
    End Sub

    <Fact>
    Public Sub UserInformationIsSavedAndLoadedAgain()
        Using f As New AdvancedForm
            f.Show()
            f.tbPath.Text = "Fresh"
            f.tbUserName.Text = "Ada Lovelace"
            f.tbInitials.Text = "AL"
            f.tbOrganization.Text = "Analytical Ltd"
            ClickInstall(f)
        End Using
        Assert.Equal("AL", Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Telbebex\TRZ Pro", "Initials", Nothing))
        Using f As New AdvancedForm
            f.Show()
            Assert.Equal({"Ada Lovelace", "AL", "Analytical Ltd"}, {f.tbUserName.Text, f.tbInitials.Text, f.tbOrganization.Text})
        End Using
    End Sub
End Class
