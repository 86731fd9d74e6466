''' <summary>
''' Keeps btnNext disabled until chbAccept is ticked: Load disables it, and each checkbox change
''' mirrors the Checked state onto it.
''' </summary>
Public Class LicenseForm

    Private Sub chbAccept_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chbAccept.CheckedChanged
        btnNext.Enabled = chbAccept.Checked
    End Sub

    Private Sub LicenseForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        btnNext.Enabled = False
    End Sub
End Class
