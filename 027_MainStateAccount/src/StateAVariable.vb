Public Module StateAVariable
    Public Structure StateATag
        Public strAccount As GesFineBdd.BddMod.AccountHolder
        Public dcBalance As Decimal
        Public dcBalanceFutur As Decimal
        Public dcBalanceInCurRef As Decimal
        Public dcBalanceFuturInCurRef As Decimal
    End Structure
    ''' <summary>
    ''' ApplyParameters sets this to True around each value it applies and clears it afterwards,
    ''' including when parsing throws.
    ''' </summary>
    Public bGlobalInProgress As Boolean = False
    ''' <summary>The plug-in's name: the settings section and the title of its message boxes (the name PluginClass gives it).</summary>
    Public ReadOnly PluginNameMain As String = Strings.ao(-1013558619)
End Module
