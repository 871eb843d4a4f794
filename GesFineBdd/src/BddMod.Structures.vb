' The structures shared by the parts (their fields as the parts' code reads them). Fields whose type is an
' enumeration of one part are Object until that part gives it.
Partial Public Module BddMod

    Public Structure Holder
        Public iIdHolder As Integer
        Public stNameCrypted As String
        Public stNameDecrypted As String
        Public stPassCrypted As String
        Public bArchived As Boolean
    End Structure

    Public Structure Bookmark
        Public iIdBookmark As Integer
        Public iIdHolder As Integer
        Public stKeyPlugin As String
        Public stText As String
        Public stNotesCrypted As String
        Public stNotesDecrypted As String
        Public stParameters As String
    End Structure

    ''' <summary>
    ''' AccountHolder is a structure, so TSStateTag.strAccount and TSTag.strAccount each get their
    ''' own copy of these fields when a node's tag is built; changing a field afterwards changes
    ''' only the copy it was made on.
    ''' </summary>
    Public Structure AccountHolder
        Public iIdAccount As Integer
        Public iIdHolder As Integer
        Public iIdCurrentAssociated As Integer
        Public iIdClassification As Integer
        Public iNbDecimalMax As Integer
        Public iNbDecimalDisplay As Integer
        Public iNbMonthToDisplayTCP As Integer
        Public iNbMonthToTerm As Integer
        Public iAlert1 As Integer
        Public iAlert2 As Integer
        Public iAlert3 As Integer
        Public Kind As AType
        Public KindPaid As Object
        Public ValuePeriodByPeriod As Object
        Public PaymentDateByPeriod As Object
        Public oValidatedCheckDate As Object
        Public bArchived As Boolean
        Public bEnableNotification As Boolean
        Public bValidatedAddLine As Boolean
        Public bValidatedCheckBalance As Boolean
        Public bValidatedCheckPointed As Boolean
        Public dDateBeginToTerm As Date
        Public dcInitialBalance As Decimal
        Public dcRateToTerm As Decimal
        Public stNameCrypted As String
        Public stNameDecrypted As String
        Public stHolderCrypted As String
        Public stCurrency As String
        Public stBankCrypted As String
        Public stIBANCrypted As String
        Public stBICCrypted As String
        Public stNotesCrypted As String
        Public stChequeMask As String
        Public stDocDirectoryDecrypted As String
    End Structure

    ''' <summary>
    ''' Tree nodes carry a SecurityStock as their Tag, and Get_SecurityStructureFromSecurityId
    ''' collects them by walking every level of the tree, not only the top nodes.
    ''' </summary>
    Public Structure SecurityStock
        ''' <summary>
        ''' The only key used to match a SecurityStock. When two tree nodes share an id, only the
        ''' first one in tree order is kept. An id found in no node becomes a SecurityStock read
        ''' from tblSecurity instead.
        ''' </summary>
        Public iIdSecurity As Integer
        ''' <summary>
        ''' A SecurityStock built from tblSecurity gets 2 here, 4 for iDecimalMaxPrice and 4 for
        ''' iDecimalMaxSecurity. For example, id 12 missing from the tree gives name = its Code, an
        ''' empty currency and these 2/4/4 digits.
        ''' </summary>
        Public iDecimalDisplayPrice As Integer
        Public iDecimalMaxPrice As Integer
        Public iDecimalMaxSecurity As Integer
        Public iIndiceListe As Integer
        Public iNbYearPrice As Integer
        Public iSourceIndiceComposition As Integer
        Public iSourceIndiceLive As Integer
        Public iSourceISIN As Integer
        Public iSourcePriceClosing As Integer
        Public iSourcePriceLive As Integer
        Public oKind As Object
        Public oNature As Object
        Public bRatioDownloadDivision As Boolean
        Public dcRatioDownload As Decimal
        Public stCodeSourceIndiceLive As String
        Public stCodeSourcePriceClosing As String
        Public stCodeSourcePriceLive As String
        ''' <summary>
        ''' Left empty for a security built from tblSecurity, because that path reads only its Code.
        ''' </summary>
        Public stCurrency As String
        Public stISIN As String
        Public stIssuer As String
        ''' <summary>
        ''' For a security taken from tblSecurity this holds its Code, not a name. It stays empty
        ''' when no row has that SecurityID or when the Code is NULL.
        ''' </summary>
        Public stName As String
        Public stNotes As String
    End Structure

    Public Structure SecurityList
        Public iIdList As Integer
        Public stList As String
        Public stNote As String
        Public eSList As Object
        Public iIdSecurityCheckedSingleMode As Integer
        Public htIdSecurityCheckedMultiMode As Hashtable
    End Structure

    Public Structure GraphTag
        Public iId As Integer
        Public oGraphType As GraphType
        Public dbBegin As Double
        Public dbEnd As Double
        Public dbMin As Double
        Public dbMax As Double
        Public dMin As Date
        Public dMax As Date
        Public stCurrency As String
        Public oStringArray As String()
        Public dicListTS As Object
        Public dicListAlert As Object
        Public dicListCrossing As Object
    End Structure

    Public Structure EventNotification
        Public iIdEvent As Integer
        Public iIdHolder As Integer
        Public iIdReference As Integer
        Public oType As Object
        Public oCriticality As Object
        Public oStatus As Object
        Public dDeadline As Date
        Public stTitleDecrypted As String
        Public stTextDecrypted As String
        Public iDaysForNotification As Integer
        Public bNeedUpdateData As Boolean
        Public bNeedDisplayEventFutur As Boolean
        Public oFormParent As Object
    End Structure

    Public Structure Category
        Public iLevel As Integer
        Public iCategory As Integer
        Public iSubCategory As Integer
        Public iGesFine As Integer
        Public Kind As Boolean
        Public stNameCrypted As String
    End Structure

    ''' <summary>
    ''' Classification is the Tag of the nodes of the classification TreeView.
    ''' Add_SubClassificationId still walks into the children of nodes whose Tag is something else
    ''' or belongs to another classification, so a match can sit at any depth.
    ''' </summary>
    Public Structure Classification
        ''' <summary>
        ''' A node is listed only when this equals the classification asked for, whatever the depth
        ''' of the node.
        ''' </summary>
        Public iClassification As Integer
        ''' <summary>
        ''' A node is listed only when this is above 0, so the core node of the not-classified
        ''' (negative id) and zero are never listed. Repeats are dropped: subs 5, -3, 7, 5 under
        ''' classification 3 give the ids 5 and 7, in tree order.
        ''' </summary>
        Public iSubClassification As Integer
        Public stNameCrypted As String
        ''' <summary>
        ''' Get_ClassificationListIdSubClassFromClass reads only the two ids of a Classification,
        ''' never its names.
        ''' </summary>
        Public stNameDecrypted As String
    End Structure

    Public Structure Marker
        Public iIdMarker As Integer
        Public oColor As Color
        Public bGesFine As Boolean
        Public stNameCrypted As String
        Public stNameDecrypted As String
    End Structure

    ''' <summary>The state of the graph toolbar (ToolStrip.Tag): tool, colour, font, line width and style.</summary>
    Public Structure GraphTools
        Public oGraphObj As GraphObject
        Public oColor As Color
        Public oFont As Font
        Public iLineWidth As Integer
        Public oLineType As Drawing2D.DashStyle
    End Structure

    ''' <summary>The Tag of an object drawn on a graph: who made it, what it is, its name.</summary>
    Public Structure GraphObjTag
        Public bCreatedByUser As Boolean
        Public bCreatedByParameters As Boolean
        Public bShowCursorSelection As Boolean
        Public oGraphObject As GraphObject
        Public stName As String
        Public oPointGapMouse As PointF
    End Structure

    ''' <summary>A trading-system transaction drawn on a price graph (GraphTag.dicListTS).</summary>
    Public Structure GraphTS
        Public stTooltip As String
        ' 022 F_SGraph.PriceGraph: the transaction, its point on the price pane and its quantities.
        Public iIdTSO As Integer
        ''' <summary>
        ''' TSStatus gives some values two names (eTSStatusBuy = Buy, None = TNeutre), so comparing
        ''' against either name matches the same stored value.
        ''' </summary>
        Public oTSStatus As TSStatus
        Public oTSKind As TSKind
        Public dDate As Date
        Public iIndexX As Integer
        ''' <summary>
        ''' This is the price that was drawn, which is a different thing from the amount that
        ''' SecurityTSCalcul adds up from the Amount column.
        ''' </summary>
        Public dcPrice As Decimal
        Public dcNb As Decimal
        Public dcNbCumul As Decimal
        Public dcNbCumulPrevious As Decimal
        Public dcPerfo As Decimal
    End Structure

    ''' <summary>A support/action line drawn on a price graph.</summary>
    Public Structure SupportAction
        Public stTooltip As String
    End Structure

    ''' <summary>An alert drawn on a price graph (GraphTag.dicListAlert): its reference and its detection.</summary>
    Public Structure PointReference
        Public stTooltipReference As String
        Public stTooltipDetection As String
    End Structure

    ''' <summary>A crossing drawn on a price graph (GraphTag.dicListCrossing).</summary>
    Public Structure PointCrossing
        Public stTooltip As String
    End Structure

    Public Structure StatutImport
        Public bImportData As Boolean
        Public bImportCurrency As Boolean
        Public bImportPrice As Boolean
        Public bImportIndice As Boolean
    End Structure

End Module
