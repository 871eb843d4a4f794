Public Module SecurityGainVariable

	''' <summary>
	''' Module field: one flag for the whole program, False at start.
	''' </summary>
	Public bGlobalInProgress As Boolean = False

	''' <summary>The plug-in's key (its DLL's name): its settings section, and its name for the host and its messages.</summary>
	Public Const STR_PluginNameSecurityGain As String = "MainSecurityGain"

End Module
