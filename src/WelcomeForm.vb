''' <summary>
''' All behaviour is in the designer file. btnNext closes the dialog with DialogResult.OK.
''' </summary>
Public Class WelcomeForm

End Class
