Public Class ComboItem
    Property FullPath As String

    Property Text As String

    ''' <summary>
    ''' Starts as Nothing; no constructor sets it.
    ''' </summary>
    Property Spaces As String

    Sub New()
        ' Empty, not Nothing, so a new item's ToString returns an empty string.
        FullPath = ""
        Text = ""
    End Sub
    Sub New(FullPath As String, text As String)
        Me.FullPath = FullPath
        Me.Text = text
    End Sub

    ' This method is called by the Items property
    ' of the ComboBox control.
    Public Overrides Function ToString() As String
        Return Text
    End Function
End Class
