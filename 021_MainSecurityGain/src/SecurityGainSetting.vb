Public Class SecurityGainSetting

	''' <summary>
	''' Default value for number decimal max
	''' </summary>
	Private Shared fA_NbDecimalMax As Integer
	''' <summary>
	''' No initializer, so it reads 0 until set; the setter does not check it against
	''' A_NbDecimalDisplay.
	''' </summary>
	Public Shared Property A_NbDecimalMax() As Integer
		Get
			Return fA_NbDecimalMax
		End Get
		Set(ByVal value As Integer)
			fA_NbDecimalMax = value
		End Set
	End Property

	''' <summary>
	''' Default value for number decimal display
	''' </summary>
	Private Shared fA_NbDecimalDisplay As Integer
	Public Shared Property A_NbDecimalDisplay() As Integer
		Get
			Return fA_NbDecimalDisplay
		End Get
		Set(ByVal value As Integer)
			fA_NbDecimalDisplay = value
		End Set
	End Property

	''' <summary>
	''' Starts True so the first check sees the grid as stale.
	''' </summary>
	Private Shared fbNeedUpdateModGainGrid As Boolean = True
	Public Shared Property bNeedUpdateModGainGrid() As Boolean
		Get
			Return fbNeedUpdateModGainGrid
		End Get
		Set(ByVal value As Boolean)
			fbNeedUpdateModGainGrid = value
		End Set
	End Property

	''' <summary>
	''' Also starts True, so the graph counts as stale at first.
	''' </summary>
	Private Shared fbNeedUpdateModGainGraph As Boolean = True
	Public Shared Property bNeedUpdateModGainGraph() As Boolean
		Get
			Return fbNeedUpdateModGainGraph
		End Get
		Set(ByVal value As Boolean)
			fbNeedUpdateModGainGraph = value
		End Set
	End Property

	''' <summary>
	''' Starts at 1, not 0; the setter does no range check.
	''' </summary>
	Private Shared fIndexOfSubPlugin As Integer = 1
	Public Shared Property IndexOfSubPlugin() As Integer
		Get
			Return fIndexOfSubPlugin
		End Get
		Set(ByVal value As Integer)
			fIndexOfSubPlugin = value
		End Set
	End Property

	''' <summary>
	''' Starts empty rather than Nothing, like stParametersSaved2.
	''' </summary>
	Private Shared fStParametersSaved1 As String = String.Empty
	Public Shared Property stParametersSaved1() As String
		Get
			Return fStParametersSaved1
		End Get
		Set(ByVal value As String)
			fStParametersSaved1 = value
		End Set
	End Property

	Private Shared fStParametersSaved2 As String = String.Empty
	Public Shared Property stParametersSaved2() As String
		Get
			Return fStParametersSaved2
		End Get
		Set(ByVal value As String)
			fStParametersSaved2 = value
		End Set
	End Property
End Class
