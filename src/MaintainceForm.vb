''' <summary>
''' Declares MaintainceForm as a class that defines no members or event handlers.
''' </summary>
Public Class MaintainceForm

End Class
