''' <summary>
''' A dialog that collects an install folder, user details and optional SQL login credentials, and
''' closes with OK only after they pass validation. On load it fills the user fields from values
''' under a fixed machine registry key, and on install it writes them back; registry exceptions are
''' caught and discarded both times. The SQL name and password boxes are mirrored into private
''' fields on every text change, so the read-only properties keep their values after the form
''' closes. CreateCustomSQLUser becomes True only after validation passes with the check box ticked,
''' so callers should read these properties once the dialog has returned OK.
''' </summary>
Public Class AdvancedForm

    ''' <summary>
    ''' The folder picker starts at the trimmed current path, and only an OK result replaces the
    ''' text, so cancelling keeps what was typed.
    ''' </summary>
    Private Sub btnBrowse_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        Dim f As New ChooseFolderForm
        If Me.tbPath.Text.Trim <> String.Empty Then
            f.CurrentFolder = Me.tbPath.Text.Trim
        End If
        f.ShowDialog()
        If f.DialogResult = Windows.Forms.DialogResult.OK Then
            Me.tbPath.Text = f.InstallFolder
        End If
        f.Dispose()
    End Sub

    Private Sub AdvancedForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' User information
        Try
            ' GetValue returns the empty default when a value is missing, but Nothing when the key
            ' itself is absent; ToString then throws, and the catch leaves the rest of the fields
            ' as they were.
            Me.tbUserName.Text = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Telbebex\TRZ Pro", "UserName", String.Empty).ToString
            Me.tbInitials.Text = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Telbebex\TRZ Pro", "Initials", String.Empty).ToString
            Me.tbOrganization.Text = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Telbebex\TRZ Pro", "Organization", String.Empty).ToString
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Checks run in order: path characters, then folder existence or creation, then SQL
    ''' credentials. Any failure shows a message and exits without closing the dialog.
    ''' </summary>
    Private Sub btnInstall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInstall.Click
        ' Proverka dali ima nedopustimi simvoli vo patekata
        Dim invalidChars As Char() = IO.Path.GetInvalidPathChars()
        ' These are rejected in addition to GetInvalidPathChars; for example, "C:\A?B" fails here,
        ' while the colon and backslash are still allowed.
        Dim additionalInvalidChars As Char() = {"/"c, "*"c, "?"c, "<"c, ">"c, "|"c}
        For Each ch As Char In invalidChars
            If Me.tbPath.Text.Contains(ch) Then
                MIMessageBox.Show(My.Resources.Resources.strInvalidCharacters, My.Resources.Resources.strErrorCaption, MIMessageBox.MIMessageBoxButtons.OK, MIMessageBox.MIMessageBoxIcon.Exclamation)
                Exit Sub
            End If
        Next
        For Each ch As Char In additionalInvalidChars
            If Me.tbPath.Text.Contains(ch) Then
                MIMessageBox.Show(My.Resources.Resources.strInvalidCharacters, My.Resources.Resources.strErrorCaption, MIMessageBox.MIMessageBoxButtons.OK, MIMessageBox.MIMessageBoxIcon.Exclamation)
                Exit Sub
            End If
        Next
        ' The folder is created before the credentials are checked, so it already exists if a
        ' later credential check stops the install.
        If Not (IO.Directory.Exists(tbPath.Text)) Then
            Try
                IO.Directory.CreateDirectory(tbPath.Text)
            Catch exCreate As Exception
                ' Greska - folderot ne moze da se napravi
                MIMessageBox.Show(String.Format(My.Resources.Resources.strErrorCreatingFolder, tbPath.Text), My.Resources.Resources.strErrorCaption, MIMessageBox.MIMessageBoxButtons.OK, MIMessageBox.MIMessageBoxIcon.Exclamation)
                Exit Sub
            End Try
        End If
        If Me.cbCreateSQLUser.Checked Then
            ' Checks if SQL Username has at least 5 characters
            If (Me.m_SQLUsername.Trim.Length < 5) Then
                ' Switching to the user tab and focusing the box shows the field that failed
                ' before the message appears.
                Me.tbcAdvanced.SelectedTab = tpUser
                Me.tbSQLUsername.Focus()
                MIMessageBox.Show(String.Format(My.Resources.Resources.strErrorShortUsername, Me.tbPath.Text), My.Resources.Resources.strErrorCaption, MIMessageBox.MIMessageBoxButtons.OK, MIMessageBox.MIMessageBoxIcon.Exclamation)
                Exit Sub
            ElseIf (Me.m_SQLPassword.Length < 11) Then
                Me.tbcAdvanced.SelectedTab = tpUser
                Me.tbSQLPassword.Focus()
                MIMessageBox.Show(String.Format(My.Resources.Resources.strErrorShortPassword, Me.tbPath.Text), My.Resources.Resources.strErrorCaption, MIMessageBox.MIMessageBoxButtons.OK, MIMessageBox.MIMessageBoxIcon.Exclamation)
                Exit Sub
            Else
                ' This is the only assignment of the flag, so once set it stays True for the life
                ' of the form.
                Me.CreateCustomSQLUser = True
            End If
        End If
        Try
            My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Telbebex\TRZ Pro", "UserName", Me.tbUserName.Text)
            My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Telbebex\TRZ Pro", "Initials", Me.tbInitials.Text)
            My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Telbebex\TRZ Pro", "Organization", Me.tbOrganization.Text)
        Catch ex As Exception
        End Try
        ' Setting DialogResult on a modal form ends ShowDialog with OK for the caller.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub cbCreateSQLUser_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbCreateSQLUser.CheckedChanged
        ' The boxes are disabled while unchecked but keep their text, and the mirrored fields keep
        ' their values.
        Me.tbSQLUsername.Enabled = Me.cbCreateSQLUser.Checked
        Me.tbSQLPassword.Enabled = Me.cbCreateSQLUser.Checked
    End Sub

    Private m_CreateCustomSQLUser As Boolean
    Friend Property CreateCustomSQLUser() As Boolean
        Get
            Return m_CreateCustomSQLUser
        End Get
        Private Set(value As Boolean)
            m_CreateCustomSQLUser = value
        End Set
    End Property

    Private m_SQLUsername As String = String.Empty
    Friend ReadOnly Property SQLUsername() As String
        Get
            ' The value is trimmed here just as in the length check, so the caller gets exactly
            ' what was validated.
            Return Me.m_SQLUsername.Trim
        End Get
    End Property

    Private m_SQLPassword As String = String.Empty
    Friend ReadOnly Property SQLPassword() As String
        Get
            Return Me.m_SQLPassword
        End Get
    End Property

    Private Sub tbSQLUsername_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbSQLUsername.TextChanged
        ' The field is updated on every keystroke, so it always matches the box when install
        ' validation reads it.
        Me.m_SQLUsername = Me.tbSQLUsername.Text
    End Sub

    Private Sub tbSQLPassword_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbSQLPassword.TextChanged
        Me.m_SQLPassword = Me.tbSQLPassword.Text
    End Sub
End Class
