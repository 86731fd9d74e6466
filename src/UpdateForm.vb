''' <summary>
''' Asks for the paid update code. OK closes the dialog with DialogResult.OK only when the licence
''' service accepts the code for the key in Main.idus; btnCancel closes it with Cancel.
''' </summary>
Public Class UpdateForm

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If ClubServices.UpdateAllowedVersion(Main.idus, tbCode.Text.Trim) Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Else
            pbKey.Image = My.Resources.wrongkey
            MIMessageBox.Show(My.Resources.strUpdateCodeRejected, My.Resources.strErrorCaption, MIMessageBox.MIMessageBoxButtons.OK, MIMessageBox.MIMessageBoxIcon.Error)
        End If
    End Sub
End Class
