' The enumerations shared by the parts. Each holds the member names that the parts' code uses;
' a part that needs one more adds its member line here.
Partial Public Module BddMod

    ''' <summary>
    ''' FormType values are counted from Add = 0 in declaration order, so FTModify is 81. A member
    ''' inserted above the end shifts every later value. Any integer already held for a member would
    ''' then name a different one, whereas a member appended at the end keeps all existing values.
    ''' </summary>
    Public Enum FormType
        Add
        Modify
        Dialog
        FormMain
        Main
        TypeForm_Code_SearchFolder
        Instrument
        Simulation_Checkbook
        INSERT
        UPDATE
        Transaction
        Debit
        Credit
        Normal
        Ajout
        Modification
        edit
        FormUpdate
        FormTypeModify
        FormTypeRegister
        ModificationForm
        CreationForm
        Creation
        Computation
        New_Struct
        Duplicate
        BillBook_Town_Info
        PeriodicM
        Maturity
        TC
        TCP
        bbs_e
        frmSearch
        TransactionAdd
        DUPLICATION
        MAIN_FORM_MODIFY
        MAIN_FORM_CREATE
        Modify_Copy
        BillBook
        eAddForm
        eModifyForm
        MainForm
        ManageGeneral
        [Single]
        MultipleStep
        AddCopy
        GesFine
        Copy
        delete
        F_S
        AddModify
        RequestAdd
        ModifyName
        Create
        Copie
        Input
        Output
        TradingSystem
        ADD_NEW
        MODIF
        COPY_MODIF
        oFormTrans
        TCPeriodicModifAndCustomizeView
        Transfer
        Post_Modification
        Display
        DisplayTransfer
        Retrospective
        Forecast
        Split
        SplitTransaction
        ModifyValue
        ContentPanel
        InitBP
        Calc
        Child
        Address
        Adding
        Current
        [New]
        FTAdd
        FTModify
        ' 026_MainSecurityTS: a dialog opened from the screen on its selected transaction modifies it.
        eFormTypeLinkToPresenter = FTModify
        ''' <summary>
        ''' AddMulti counts on from the alias eFormTypeLinkToPresenter, which equals FTModify (81),
        ''' so AddMulti is 82 and the alias pushes no later value; AddData ends at 94.
        ''' </summary>
        AddMulti
        AddFromDropDown
        InputForm
        FormAdd
        FormModify
        iFormAddData
        iFormModifyData
        AddOn
        Plugin
        AddForm
        ModForm
        MngData
        AddData
    End Enum

    ''' <summary>
    ''' RefreshType runs from None = 0 to RefreshAll = 53 with no duplicates, so a default variable
    ''' reads None. All (1), refresh_all (26), eRefreshAllData (51) and RefreshAll (53) are four
    ''' separate values.
    ''' </summary>
    Public Enum RefreshType
        None
        All
        RefreshNull
        RefreshDllAndDataTable
        c_AllPlugin
        Reset
        Calc
        Value
        NoRefresh
        Initialise
        Refresh_AfterModification
        Called_By_ForceDB
        Called_By_RefreshButtonDB
        Called_By_UserAction
        UpdateAll
        UpdateOnlyDisplay
        SecurityList
        NewLoad
        GraphAndGrid
        Info
        LoadXml
        csv
        CurrentEquityFromXml
        ComboAccount
        PlugIn
        UpdateMainAllControls
        refresh_all
        LOAD_GRAPH_NULL_WITHOUT_LIVE_DATA
        Reinitialize
        Header
        FirstLoad
        MustRefresh
        CanRefresh
        AllData
        FollowedSecurity
        Month
        Security
        eAll_Process
        WithDataOnly
        BddCrypt
        UserFilterSelection
        FreshAndSaveVersion1
        Full_List
        RefreshData
        DisplayGridView
        Add
        UserDefined_Group
        UserDefined_Market
        BddTransactionChange
        CodeYourSelf
        PluginInfo
        eRefreshAllData
        FromDataBase
        RefreshAll
    End Enum

    ''' <summary>
    ''' ActionAnnuler takes 0, so a LoginStatus that was never set already means no change of
    ''' status. Success (1) and LoginSuccess (14) are distinct values, as are Failed (2) and
    ''' LoginFailed (15).
    ''' </summary>
    Public Enum LoginStatus
        ' 0: no change of status (F_Login's progress reports); the state before any step.
        ActionAnnuler
        Success
        Failed
        Cancel
        Account_AccessAuthorized
        Account_AccessDenied
        ChargementOk
        ChargementERROR
        Err
        Refresh_Pic
        FaultCritical
        CancelFinalToCheck
        LoginAskFileNotFound
        ChangeDBRequested
        LoginSuccess
        LoginFailed
    End Enum

    Public Enum LoginType
        First_Login
        Connexion
        ' The start with no database is the first login; with one, the connection.
        SetDatabase = First_Login
        ResetPassword = Connexion
        ''' <summary>
        ''' LoginUser counts on from ResetPassword (1), so it is 2. The two aliases leave the later
        ''' members at 2 to 13 with no overlap.
        ''' </summary>
        LoginUser
        Setting
        Edit_Row
        Delete_Row
        RequestPasswordDBEncryption
        RequestPasswordDBLogin
        AskPluginDB
        RequestPasswordUser
        AskDataBaseFile
        Deconnexion
        SelectedPassword
        ModifDeletePassword
    End Enum

    Public Enum MultiOrSingleMode
        [Single]
        Multi
        ''' <summary>
        ''' MultiMode (2) and SingleMode (3) are not equal to eMultiMode (1) and eSingleMode (0), so
        ''' a test written with one spelling does not match a value set with the other.
        ''' </summary>
        MultiMode
        SingleMode
        MultiOrSingleMode_Single
        MultiSecurity = Multi ' 038's names for the same two modes
        eSingleMode = [Single]
        eMultiMode = Multi
        ''' <summary>
        ''' Modify is fixed at 8; left implicit, it would follow eMultiMode (1) and become 2, the
        ''' value of MultiMode. Values 5 to 7 belong to no member.
        ''' </summary>
        Modify = 8
        UpSingle = 9
        eMulti = 10
    End Enum

    ''' <summary>
    ''' CheckStatus counts from None = 0 to eInCheckOuterControl = 18, then eIdle sets the count
    ''' back to None.
    ''' </summary>
    Public Enum CheckStatus
        None
        InCheck
        InTempo
        Null
        UIProgress
        Treeview
        InAfterCheck
        NotInCheck
        runStart
        startWait
        normalStop
        DoubleClic
        CheckClick
        NoCheckClick
        SelectAll
        SelectOne
        Inactive
        eInCheckNodeMouse
        eInCheckOuterControl
        eIdle = None
        ''' <summary>
        ''' After eIdle, Dbl, Check, NodeEvent, CheckEvent, Normal and Wait take 1 to 6. These are
        ''' the values of InCheck, InTempo, Null, UIProgress, Treeview and InAfterCheck, so a
        ''' comparison or Select Case sees each pair as one value.
        ''' </summary>
        Dbl
        Check
        NodeEvent
        CheckEvent
        Normal
        Wait
        Idle = None
    End Enum

    Public Enum ImportType
        DB
        Online
        Standard
        Addressco
        EngineInstance
        Transaction
        ImportType_Lines
        Currency
        Security
    End Enum

    ''' <summary>
    ''' UpdateType runs from None = 0 to Add_New = 39. Add (1), AddNew (35) and Add_New (39) are
    ''' separate values, as are Update (2) and Updated (31).
    ''' </summary>
    Public Enum UpdateType
        None
        Add
        Update
        Delete
        Insert
        Modify
        Normal
        Update_Order
        Insert_Line
        Update_Line
        Delete_Order
        First
        Up
        Down
        Last
        Save
        UpdateCB
        UpdateArchiveCH
        AddCB
        ModifyCB
        DeleteCB
        FirstCB
        UpCB
        DownCB
        Cancel
        iAdd
        iDelete
        txt_Update
        txt_Add
        txt_Delete
        Added
        Updated
        Deleted
        Import
        Create
        AddNew
        CollectInsert
        CollectModify
        CollectDelete
        Add_New
    End Enum

    ''' <summary>
    ''' Import is 0, the default of an unset FormatType, and SecurityExport is 6.
    ''' </summary>
    Public Enum FormatType
        Import
        Export
        GetData
        Address
        ImportTCSelect
        Security
        SecurityExport
    End Enum

    Public Enum WorkingDayType
        Standard
        BankOpen
        TypeWorkingDay_Code_DayNegative
        PreviousWorkingday
        Auto
    End Enum

    ''' <summary>
    ''' The single member Update is 0, so every DLType variable holds it even when never assigned.
    ''' </summary>
    Public Enum DLType
        Update
    End Enum

    ''' <summary>
    ''' Portrait is 0 and so the default orientation; LandScape is 1.
    ''' </summary>
    Public Enum PrintOrientation
        Portrait
        LandScape
    End Enum

    Public Enum PrintContent
        Text
        Duration
    End Enum

    ''' <summary>
    ''' Credit is 0, so an unset APaidType reads Credit; ePaidByPeriod ends at 13, distinct from
    ''' PaidByPeriod (8).
    ''' </summary>
    Public Enum APaidType
        Credit
        Debit
        Carte_debit
        Carte_prepayee
        AccruelType
        ByPeriod
        CTP_ByPeriod
        PaidBlocked
        PaidByPeriod
        PaidManual
        Payment
        PeriodByPeriod
        WithoutLinkAccount
        ePaidByPeriod
    End Enum

    ''' <summary>
    ''' None (0) and NoType (6) are different values; Date_Blocage_Solde ends at 12.
    ''' </summary>
    Public Enum ACtrlDateType
        None
        Less
        Was
        Present
        Blocking
        Warning
        NoType
        SelectDate
        ValideType
        WarningType
        Date_Blocage_Historique
        Date_Blocage_Saisie
        Date_Blocage_Solde
    End Enum

    ''' <summary>
    ''' AType counts from None = 0 to TypeTransfer = 96, and Group still takes its place in the
    ''' count (36). Savings (59) and Saving (65) are different values, as are Credit (62) and Debit
    ''' (64).
    ''' </summary>
    Public Enum AType
        None
        AccountHolder
        Account
        CardDeferred
        CardImmediate
        Boursorama
        LCl
        CheckBook
        Cash
        LifeInsurance
        Loan
        Asset
        Linvest
        Compte_courant
        Carte_prepayee_aes
        Carte_credit
        Compte_rider_anniversaire
        Carte_paiement
        Compte_poche
        PortfolioAccount
        TotalPortfolioAccount
        BankAccount1
        BankAccount2
        DynamicAccount
        ReportingAccount
        Bank
        CapitalizeIncome
        SecurityDebit
        SecurityLoan
        Security
        Titre
        AssuranceVie
        PEA
        CreditCard
        Transit
        Outside
        Group
        LineOfCredit
        Distribution
        Expense
        Income
        CreditRevolving
        RetailCredit
        JournalAccount
        AccountCard
        AccountCardForced
        CreditLine
        XC
        LIVRET
        CreditCardAccountType
        CreditLineAccountType
        Cumul
        Fixed_Deposit
        Maturity
        CEL
        CAT
        cAccount_Holder
        Transaction_Withdraw
        Transaction_Credit
        Savings
        Fund
        CashID
        Credit
        Liability
        Debit
        Saving
        Wallet
        Budget
        Fonds
        Dpm
        Hors_driver
        Future
        User
        Portfolio
        Mandate
        Benchmark
        Model
        Associate
        Business
        Couple
        Joint
        Particular
        Insurance
        CurrentSecurity
        eCPT
        eTITRE
        Securities
        Invest
        Common
        CTP
        LPendingBudget
        Normal
        TypeFuture
        TypeMargin
        TypeSRD
        TypeCFD
        TypeTransfer
    End Enum

    ''' <summary>
    ''' HISTO is 0, the default of an unset GraphType; PortfolioSecurities ends at 10.
    ''' </summary>
    Public Enum GraphType
        HISTO
        GraphCat
        PerBR
        SecurityTrend
        CurrencyGraph
        ModGain
        Price
        PopupWithPrice
        PopupWithoutPrice
        TotalNetWorth
        PortfolioSecurities
    End Enum

    ''' <summary>The objects of the graph tool (040): drawing tools, editing tools, crosshair parts.</summary>
    Public Enum GraphObject
        ''' <summary>
        ''' NoObject is 0, so a GraphObject variable that was never set reads NoObject; the last
        ''' member, Line, is 18.
        ''' </summary>
        NoObject
        LineV
        LineH
        LineVH
        RegChannelIn
        RegChannelOut
        Arrow
        Rectangle
        Ellipse
        GraphTextCaption
        CursorMove
        MouseObject
        DeleteObject
        VR
        HR
        PEN
        GraphReticuleXYCaption
        Point
        Line
    End Enum

    ''' <summary>The panes of a price graph (GraphPane.Tag); the graph tool reads the close-price pane.</summary>
    Public Enum PGraphPrice
        NoObject = 0
        ClosePrice = 1
        ' 022_MainSecurityGraph: the day-event lists, the price-format menu and the price graph.
        None
        ''' <summary>
        ''' Counting resumes after None, which is 2, so Price is 3, Div 8, Convert 10, VolumeSac 19,
        ''' Atr 20, VolatilHV 21 and PGraphPriceStock 22.
        ''' </summary>
        Price
        Adjusted_Close
        Linear
        Gratia
        Interet
        Div
        Pump
        Convert
        Format_Monetaire_0Decimal
        Format_Monetaire_1Decimal
        Format_Monetaire_2Decimal
        Format_Monetaire_3Decimal
        Format_Monetaire_FourDecimal
        Format_Monetaire_Adaptative
        [Global]
        TickPrice
        VolumeSac
        Atr
        VolatilHV
        ' The price pane of the chart, and the names F_SGraph.CommonLayout and F_SGraph.IndicatorDrawing give to the panes: price (empty: all
        ' panes), and the three other panes, whose combos and scales F_SGraph.IndicatorSettings reads under VolumeSac/Atr/VolatilHV.
        PGraphPriceStock
        PANE_PRICE = PGraphPriceStock
        PANE_DIVIDEND = Div
        PANE_SPLIT = Convert
        ''' <summary>
        ''' PANE_EMPTY equals None, that is 2, not NoObject (0), so a zero value does not mean the
        ''' empty pane.
        ''' </summary>
        PANE_EMPTY = None
        PANE_INDEX = VolumeSac
        PANE_MMCAP = Atr
        PANE_VOLUME = VolatilHV
        ''' <summary>
        ''' Volume, OSC and OSC2 equal PANE_INDEX, PANE_MMCAP and PANE_VOLUME (19, 20, 21) in that
        ''' order, so Volume is the same value as PANE_INDEX, not PANE_VOLUME.
        ''' </summary>
        Volume = VolumeSac
        OSC = Atr
        OSC2 = VolatilHV
    End Enum

    ''' <summary>The item of a security that a form opens on (the trading-system form from a graph object, ...).</summary>
    Public Enum SItem
        ''' <summary>
        ''' None is 0, the value an unset SItem holds; rDetailsTxt ends at 12.
        ''' </summary>
        None
        TradingSystem
        Alert
        Classification
        List
        Price
        Quantity
        Quoticity
        eSecurityStock
        rBuy
        rSell
        rDetailsGraph
        rDetailsTxt
    End Enum

    ''' <summary>The layout of the crosshair caption: on the close-price pane or on another one.</summary>
    Public Enum PGraphReticule
        Close
        Volume
    End Enum

    ''' <summary>The kind of window an event or transaction dialog is opened from (first one: the default).</summary>
    Public Enum TCorTCPorTSO
        TCor
        TCP
        TSO
        ''' <summary>
        ''' Every alias here is TCor (0) or TCP (1). Converting a shared value to text may yield any
        ''' of its names, so code should compare values rather than names.
        ''' </summary>
        TC = TCor
        eTC = TCor
        eTSO = TSO
        Transaction = TCor
        M_SQL_T_CASH = TCor
        TCPType = TCP
    End Enum

    ''' <summary>The kinds (EventNote.Event_id_f_ty) and states (Event_f_st) of the events.</summary>
    Public Enum EventNotificationType
        ''' <summary>
        ''' No member is 0, so a default EventNotificationType value matches no named kind.
        ''' RepayDeferred counts on from Note and is 4.
        ''' </summary>
        Reference = 1
        [Event] = 2
        Note = 3
        RepayDeferred
    End Enum

    Public Enum EventNotificationStatus
        Inactive = 0
        Active = 1
    End Enum

    ''' <summary>The kinds of security lists.</summary>
    Public Enum SList
        ''' <summary>
        ''' MyList is 0 and so the default of an unset SList; the fixed lists use -1 to -4.
        ''' </summary>
        MyList = 0
        ' 038: the portfolio lists -1 and -2 keep their state in their own node; the fixed lists are negative too.
        AllPortfolio = -1
        UnsortedPortfolio = -2
        All = -3
        Unsorted = -4
        ''' <summary>
        ''' The count restarts at Child = 1 and runs without gaps to Notchecked = 11, so None here
        ''' is 7, not 0.
        ''' </summary>
        Child = 1
        LoadInTv = 2
        User = 3
        Indice = 4
        Live = 5
        Undefined = 6
        None = 7
        Inclusion = 8
        Exclusion = 9
        Checked = 10
        Notchecked = 11
    End Enum

End Module
