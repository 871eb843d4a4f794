Public Module SecurityGainVariable

	''' <summary>
	''' Module field: one flag for the whole program, False at start.
	''' </summary>
	Public bGlobalInProgress As Boolean = False

End Module
