''' <summary>
''' Holds the plug-in's process-wide settings as Shared properties, so every caller reads and writes
''' a single copy without creating an instance. Each property only stores and returns its backing
''' field, with no validation or change notification. The constants give fixed string names for
''' settings keys and view parameters.
''' </summary>
Public Class SecurityGainSetting

	''' <summary>
	''' Default value for number decimal max
	''' </summary>
	Private Shared fA_NbDecimalMax As Integer
	''' <summary>
	''' The backing field has no initializer, so it reads 0 until set, and any Integer, negative
	''' ones included, is stored as given.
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
	''' <summary>
	''' Like the maximum, this reads 0 until set and accepts any Integer unchecked; nothing here
	''' keeps it at or below the maximum.
	''' </summary>
	Public Shared Property A_NbDecimalDisplay() As Integer
		Get
			Return fA_NbDecimalDisplay
		End Get
		Set(ByVal value As Integer)
			fA_NbDecimalDisplay = value
		End Set
	End Property

	''' <summary>
	''' Starts True, so a reader sees an update as pending until some caller sets it False.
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
	''' Also starts True, and it is separate from the grid flag, so each one must be cleared on its
	''' own.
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
	''' Starts at 1 rather than 0.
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
	''' Starts as an empty string rather than Nothing, so string methods can be called on it before
	''' anything is saved.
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
	''' <summary>The settings keys of the plug-in (each named after itself) and the names of its view's parameters.</summary>
	Public Const stDisplayDataInLevelRanking As String = "stDisplayDataInLevelRanking"
	''' <summary>
	''' Each value is the same text as its constant's name, so renaming a constant in code leaves
	''' the stored key unchanged.
	''' </summary>
	Public Const Parameter1 As String = "Parameter1"
	Public Const Parameter1Date As String = "Parameter1Date"
	Public Const Parameter2 As String = "Parameter2"
	Public Const Parameter2Date As String = "Parameter2Date"
	Public Const Parameter3 As String = "Parameter3"
	Public Const Parameter4 As String = "Parameter4"
	Public Const Parameter5Bool As String = "Parameter5Bool"
	Public Const Parameter5Integer As String = "Parameter5Integer"
	Public Const Parameter6Bool As String = "Parameter6Bool"
	Public Const Parameter7Bool As String = "Parameter7Bool"
	Public Const Parameter7Integer As String = "Parameter7Integer"
	Public Const Parameter8Bool As String = "Parameter8Bool"
	Public Const Parameter9Bool As String = "Parameter9Bool"
	Public Const IndexOfStrategie As String = "IndexOfStrategie"

End Class
