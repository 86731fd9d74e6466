''' <summary>
''' Declares InstallationTypeForm as a class that defines no members or event handlers.
''' </summary>
Public Class InstallationTypeForm


End Class
