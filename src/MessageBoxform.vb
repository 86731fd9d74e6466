''' <summary>
''' Works as a custom message box whose buttons, icon and default choice are set up by MIMessageBox
''' through control tags and shared fields. The form's own Tag holds the icon value. On load, it
''' attaches the shared owner form when MIMessageBox.bHaveOwner is set, loads the icon from an
''' embedded resource, and presets a fallback result. Button clicks and hotkeys store a result in
''' m_FormResult and close the form, and the caller reads it through FormResult. Paint draws the
''' icon, and Activated focuses the button whose tag equals MIMessageBox.pDefaultButton.
''' </summary>
Public Class MessageBoxform

#Region "Class Fields"
    ''' <summary>
    ''' Holds the answer that FormResult returns; Load may preset it to Cancel, No or OK, so closing
    ''' with Escape or the title bar still leaves a result.
    ''' </summary>
    Private m_FormResult As MIMessageBox.DialogResult
    Private IconStream As IO.Stream
    ''' <summary>
    ''' Created by Load and drawn by Paint; stays Nothing when the form's Tag is zero.
    ''' </summary>
    Private myIcon As Drawing.Icon
#End Region

#Region "Class Properties"
    Public ReadOnly Property FormResult() As MIMessageBox.DialogResult
        Get
            Return m_FormResult
        End Get
    End Property
#End Region

#Region "Class Events"
    Private Sub MessageBoxform_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim ResourceName As String

        'Here try to set owner of this form to some other form
        Try
            ' Any exception from assigning the owner is swallowed, so the box still opens without
            ' an owner.
            If MIMessageBox.bHaveOwner Then
                If Not IsNothing(MIMessageBox.pLogoForm) Then
                    Me.Owner = MIMessageBox.pLogoForm
                Else
                    'No owner form found so simply don`t use owner
                End If
            End If
        Catch ex As Exception
            ' An owner that cannot be set is left out; the icon and default result still follow.
        End Try

        'Here try to load and show icon
        If CByte(Me.Tag) <> 0 Then
            ' The Tag byte is cast to MIMessageBoxIcon, and the member's name plus ".ico" is used
            ' as the manifest resource name, so a member named Question would look up
            ' "Question.ico".
            ResourceName = CType(CByte(Me.Tag), MIMessageBox.MIMessageBoxIcon).ToString() & ".ico"
            IconStream = Me.GetType().Assembly.GetManifestResourceStream(ResourceName)
            myIcon = New Drawing.Icon(IconStream)
        End If


        'Search for cancel button and set form result to it`s result
        If btnCancel.Tag IsNot "" Then
            ' The checks run in the order Cancel, No, OK, and the first match decides the fallback
            ' result.
            m_FormResult = MIMessageBox.DialogResult.Cancel
            Return
        ElseIf btnNo.Tag IsNot "" Then
            m_FormResult = MIMessageBox.DialogResult.No
            Return
        ElseIf btnOK.Tag IsNot "" Then
            m_FormResult = MIMessageBox.DialogResult.OK
            Return
        End If
    End Sub

    Private Sub MessageBoxform_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        ' Focus goes to the default button found by GetDefaultButton; if no button's tag matches
        ' pDefaultButton, that call yields Nothing.
        Me.Activate()
        Me.GetDefaultButton.Focus()
    End Sub

    Private Sub MessageBoxform_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape
                ' Closes without setting a result, so whatever Load preset is what FormResult
                ' reports.
                Me.Close()
                Return
            Case Keys.Enter
                Me.GetDefaultButton.Focus()
                ' Focusing the default button first makes the sent Enter key press that button.
                System.Windows.Forms.SendKeys.Send("{ENTER}")
        End Select

        Select Case e.KeyCode.ToString().ToUpper()
            ' When both Yes and OK are visible, Yes wins.
            Case "O", "Y", "D" 'OK, Yes and print (djak)
                If btnYes.Visible Then
                    btnYes_Click(sender, e)
                ElseIf btnOK.Visible Then
                    btnOK_Click(sender, e)
                End If
            Case "N", "K" 'No
                If btnNo.Visible Then btnNo_Click(sender, e)
            Case "C", "F" 'Cancel and skip (fotografirane)
                If btnCancel.Visible Then btnCancel_Click(sender, e)
            Case "A" 'Abort
                If btnAbort.Visible Then btnAbort_Click(sender, e)
            Case "R" 'Retry
                If btnRetry.Visible Then btnRetry_Click(sender, e)
            Case "I" 'Ignore
                If btnIgnore.Visible Then btnIgnore_Click(sender, e)
        End Select
    End Sub

    Private Sub MessageBoxform_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ' The Tag is read again here; a positive value with no icon loaded yet makes Paint run the
        ' Load handler before drawing.
        Dim icon As Integer = CInt(Me.Tag)
        If icon > 0 AndAlso myIcon Is Nothing Then
            MessageBoxform_Load(Me, New EventArgs)
        End If
        If icon > 0 Then
            ' Draws the icon at 12 pixels from the left and top of the client area.
            e.Graphics.DrawIcon(myIcon, 12, 12)
        End If
    End Sub

#Region "Button Clicks"
    Private Sub btnAbort_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAbort.Click
        ' Each click handler stores its own result and then closes, so FormResult reflects the
        ' last button pressed.
        m_FormResult = MIMessageBox.DialogResult.Abort
        Me.Close()
    End Sub

    Private Sub btnRetry_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRetry.Click
        m_FormResult = MIMessageBox.DialogResult.Retry
        Me.Close()
    End Sub

    Private Sub btnIgnore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIgnore.Click
        m_FormResult = MIMessageBox.DialogResult.Ignore
        Me.Close()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        m_FormResult = MIMessageBox.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        m_FormResult = MIMessageBox.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub btnYes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnYes.Click
        m_FormResult = MIMessageBox.DialogResult.Yes
        Me.Close()
    End Sub

    Private Sub btnNo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNo.Click
        m_FormResult = MIMessageBox.DialogResult.No
        Me.Close()
    End Sub

    Private Sub btnYestoAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnYestoAll.Click
        m_FormResult = MIMessageBox.DialogResult.YestoAll
        Me.Close()
    End Sub

    Private Sub btnNotoAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNotoAll.Click
        m_FormResult = MIMessageBox.DialogResult.NotoAll
        Me.Close()
    End Sub

    Private Sub btnRegistration_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRegistration.Click
        m_FormResult = MIMessageBox.DialogResult.Registration
        Me.Close()
    End Sub
#End Region
#End Region

#Region "Class Methods"
    Private Function GetDefaultButton() As System.Windows.Forms.Button
        ' Only the form's direct child controls are searched; buttons with an empty Tag are
        ' skipped, and the first button whose numeric Tag equals pDefaultButton is returned.
        For Each ctrl As Control In Me.Controls
            If TypeOf ctrl Is System.Windows.Forms.Button AndAlso ctrl.Tag.ToString <> "" AndAlso CInt(ctrl.Tag) = MIMessageBox.pDefaultButton Then
                Return CType(ctrl, System.Windows.Forms.Button)
            End If
        Next
        Return Nothing
    End Function
#End Region

End Class
