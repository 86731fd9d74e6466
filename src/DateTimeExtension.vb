''' <summary>
''' Idus returns the single module-wide string SIdus last stored, whatever DateTime is passed.
''' </summary>
Public Module DateTimeExtension
	Private m_idus As String

	Function Idus(ByVal d As DateTime) As String
		Return m_idus
	End Function

	Sub SIdus(ByVal d As DateTime, ByVal ids As String)
		m_idus = ids
	End Sub

End Module
