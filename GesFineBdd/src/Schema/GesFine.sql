-- The schema of a new GesFine database (SQLite). BddMod.ExecuteBuildDataBase runs it, in one transaction,
-- when the login creates a database. Each part adds the tables its plain SQL and data-set reads need, in a
-- section headed by the part's name. Statements end with ";" at the end of a line.

-- 010_GesFine: import status (BddMod.Get_StatusImport/Set_StatusImport)
CREATE TABLE ImportStatus (Kind INTEGER PRIMARY KEY, Running INTEGER NOT NULL DEFAULT 0);

-- 010_GesFine: users of the database file (F_Login.LoginDataSession)
CREATE TABLE UTILISATEUR (ID_UTILISATEUR INTEGER PRIMARY KEY, NOM TEXT, DTE_ACCES TEXT);

-- 010_GesFine: countries and currencies (F_Cur)
CREATE TABLE TableCountry (id_s INTEGER, nm_s TEXT, id_sd TEXT, id_lg INTEGER, id_cn INTEGER, nm_en TEXT);
CREATE TABLE TableCurrency (id_cn INTEGER PRIMARY KEY, id_cy TEXT, nm_en TEXT);
CREATE TABLE TableCurrencyManaged (id_cy TEXT PRIMARY KEY, id_cn INTEGER, id_sd TEXT);
CREATE TABLE TableCurrencyDefault (id_cd TEXT PRIMARY KEY, id_cy TEXT, ctoa INTEGER);
INSERT INTO TableCurrencyDefault (id_cd, id_cy, ctoa) VALUES ('EUR', 'EUR', 1);
CREATE TABLE TableImportDataSP (id_cy TEXT, f_c REAL, id_s INTEGER);

-- 010_GesFine dialogs: printing profiles (F_Prt; BddMod.Print.vb)
CREATE TABLE T_PrtProfile (iId INTEGER PRIMARY KEY AUTOINCREMENT, stTable TEXT NOT NULL, stLabel TEXT NOT NULL, iOrientation INTEGER DEFAULT 0, iLeft INTEGER DEFAULT 50, iRight INTEGER DEFAULT 50, iTop INTEGER DEFAULT 50, iBottom INTEGER DEFAULT 50, bScale INTEGER DEFAULT 1, stColumn TEXT, iRGBTitle INTEGER DEFAULT -16777216, iRGBHeader INTEGER DEFAULT -16777216, iRGBBack INTEGER DEFAULT -2894893);

-- 010_GesFine dialogs: internet sources (SourceEditorForm; BddMod.Source.vb)
CREATE TABLE T_Source (iIdSource INTEGER PRIMARY KEY AUTOINCREMENT, stName TEXT NOT NULL, iSourceImportedData INTEGER, iSourceReference INTEGER, bCodeMultiple INTEGER, stCodeSeparator TEXT, iCodeNbMax INTEGER, iEncoding INTEGER, iTimeZoneInfo INTEGER, stURL TEXT, stParametersString TEXT, iSourceMethod INTEGER, iSourceContentType INTEGER, iIdFormat INTEGER, iDataNbMax INTEGER, iSourceIdentification INTEGER, stLogin TEXT, stPassword TEXT, stIdentificationURL TEXT, stIdentificationParameters TEXT, stCookiesString TEXT);
CREATE TABLE T_SourceParameter (iIdParameter INTEGER PRIMARY KEY AUTOINCREMENT, iIdSource INTEGER, iIndex INTEGER, iParameter INTEGER);
CREATE TABLE T_SourceElement (iIdElement INTEGER PRIMARY KEY AUTOINCREMENT, iIdSource INTEGER, iIndex INTEGER, iElementNavigation INTEGER, iElementMethode INTEGER, stValue TEXT, iElementStructure INTEGER);

-- 010_GesFine dialogs: import/export formats (FormatSelectForm, FormatDetailForm; BddMod.Format.vb)
CREATE TABLE T_Format (iIdFormat INTEGER PRIMARY KEY AUTOINCREMENT, stName TEXT NOT NULL, iKind INTEGER, stExtension TEXT, bStartRow INTEGER, iFieldSeparator INTEGER, stTextSeparator TEXT);
CREATE TABLE T_FormatColumn (iIdFormat INTEGER, iIndex INTEGER, iColumn INTEGER);

-- 010_GesFine dialogs: the registered mail and licence (LicenseForm; one row)
CREATE TABLE T_Admin (iId INTEGER PRIMARY KEY DEFAULT 1 CHECK (iId = 1), stPass TEXT, stUser TEXT);

-- 033_SelectCategory: categories (kind 0 expense, 1 income) and their sub-categories; Category holds the crypted
-- name (or the number iGesFine of a built-in one), iOrder the place the user gave it.
CREATE TABLE Category (iCategory INTEGER PRIMARY KEY, Kind INTEGER NOT NULL DEFAULT 0, Type_Credit_Debit INTEGER NOT NULL DEFAULT 0, Category TEXT NOT NULL DEFAULT '', iGesFine INTEGER NOT NULL DEFAULT 0, iOrder INTEGER NOT NULL DEFAULT 0);
CREATE TABLE SubCategory (iSubCategory INTEGER PRIMARY KEY, iCategory INTEGER NOT NULL, Kind INTEGER NOT NULL DEFAULT 0, Type_Credit_Debit INTEGER NOT NULL DEFAULT 0, Category TEXT NOT NULL DEFAULT '', iGesFine INTEGER NOT NULL DEFAULT 0, SubCategory TEXT NOT NULL DEFAULT '', iGesFine2 INTEGER NOT NULL DEFAULT 0, iOrder INTEGER NOT NULL DEFAULT 0);

-- 034_SelectClassification: classifications (idClassification = iid) and sub-classifications (idSubClassification
-- = iid, iClassication = their classification) in one table; the classification panel reads them by two views.
CREATE TABLE T_Classification (iid INTEGER PRIMARY KEY AUTOINCREMENT, idClassification INTEGER NOT NULL DEFAULT 0, idSubClassification INTEGER NOT NULL DEFAULT 0, iClassication INTEGER NOT NULL DEFAULT 0, strcrypted TEXT NOT NULL DEFAULT '');
CREATE VIEW TBL_CLASS_NAME AS SELECT idClassification AS CLASS_ID, strcrypted AS NAME_CRYPTED, 0 AS ID_SUBCLASS, '' AS NAME FROM T_Classification WHERE idSubClassification = 0;
CREATE VIEW TBL_SUBCLASS_NAME AS SELECT iClassication AS CLASS_ID, idSubClassification AS SUBCLASS_ID, strcrypted AS NAME_CRYPTED, 0 AS ID_SUBCLASS, '' AS NAME FROM T_Classification WHERE idSubClassification <> 0;

-- 035_SelectHolder: holders (name crypted with the password's secure form), their links, and the sessions that
-- hold them (IdSessionLoginNotify).
CREATE TABLE Holder (IdHolder INTEGER PRIMARY KEY, NameCrypted TEXT NOT NULL DEFAULT '', PasswordCrypted TEXT NOT NULL DEFAULT '', Archived INTEGER NOT NULL DEFAULT 0, IdSessionLoginNotify INTEGER NOT NULL DEFAULT 0, SortOrder INTEGER NOT NULL DEFAULT 0, IdBookmarkDefault INTEGER);
CREATE TABLE HolderRelationship (IdHolderRelationship INTEGER PRIMARY KEY, IdHolder INTEGER NOT NULL, IdHolderChild INTEGER NOT NULL, NameHolderChild TEXT NOT NULL DEFAULT '', NameCrypted TEXT NOT NULL DEFAULT '');
CREATE TABLE Session (IdSession INTEGER PRIMARY KEY);

-- 018_MainCurrency: the rates of the currencies against the reference currency EUR (F_CurM, F_CurV, F_CurC; BddMod.CurrencyRates.vb)
CREATE TABLE CurrencyValue (IdCurrency TEXT NOT NULL, Date DATETIME NOT NULL, Value REAL NOT NULL, PRIMARY KEY (IdCurrency, Date));

-- 020_MainPass: the logins of the password book, their texts crypted (F_Pass, F_PassM), and their kinds (BddMod.Get_PassKindCombo)
CREATE TABLE Pass (Pass_Id INTEGER PRIMARY KEY AUTOINCREMENT, Pass_IdHolder INTEGER NOT NULL, Pass_IdKind INTEGER, Pass_Name TEXT NOT NULL, Pass_UserLogin TEXT, Pass_UserPass TEXT, Pass_eMail TEXT, Pass_Notes TEXT);
CREATE TABLE LoginPass (Kind_Id INTEGER PRIMARY KEY AUTOINCREMENT, Kind_IdHolder INTEGER NOT NULL, Kind_Name TEXT NOT NULL);

-- 036_SelectLoan: loans. The loan panel reads and orders T_Loan and keeps, per display mode (iMode) and holder
-- (ID_Module), the ticked loan in T_LoanMode.fSelect; the loan dialog writes the same loans through the view Ln.
CREATE TABLE T_Loan (iIdLoan INTEGER PRIMARY KEY AUTOINCREMENT, iIdHolder INTEGER NOT NULL, iSort INTEGER NOT NULL DEFAULT 0, fClosed BOOLEAN NOT NULL DEFAULT 0, fUpdateBalance BOOLEAN NOT NULL DEFAULT 1, iNumber INTEGER, stName TEXT, dcAnnualRate NUMERIC NOT NULL DEFAULT 0, iNPer INTEGER NOT NULL DEFAULT 0, dcPV NUMERIC NOT NULL DEFAULT 0, dcMonthCharges NUMERIC NOT NULL DEFAULT 0, dcInitialCharges NUMERIC NOT NULL DEFAULT 0, iKindInstalment INTEGER NOT NULL DEFAULT 0, dFirstMonth DATETIME, iRedemptionFrom INTEGER, stNotes TEXT);
CREATE TABLE T_LoanMode (iIdLoan INTEGER NOT NULL, iMode INTEGER NOT NULL DEFAULT 0, ID_Module INTEGER NOT NULL, fSelect BOOLEAN NOT NULL DEFAULT 0, PRIMARY KEY (iIdLoan, iMode, ID_Module));
CREATE VIEW Ln AS SELECT iIdLoan AS IdLoan, fClosed AS IsLoanClosed, fUpdateBalance AS DoUpdateBalance, iIdHolder AS IdHolder, iNumber AS NumberLoanFromSameHolder, stName AS NameCrypted, dcAnnualRate AS AnnualRate, iNPer AS nPer, dcPV AS PV, dcMonthCharges AS MonthCharges, dcInitialCharges AS InitialCharges, iKindInstalment AS KindInstalment, dFirstMonth AS FirstMonth, iRedemptionFrom AS RedemptionFrom, stNotes AS NotesCrypted FROM T_Loan;
CREATE TRIGGER Ln_Insert INSTEAD OF INSERT ON Ln BEGIN INSERT INTO T_Loan (iIdHolder, iSort, fClosed, fUpdateBalance, iNumber, stName, dcAnnualRate, iNPer, dcPV, dcMonthCharges, dcInitialCharges, iKindInstalment, dFirstMonth, iRedemptionFrom, stNotes) VALUES (NEW.IdHolder, (SELECT COALESCE(MAX(iSort), 0) + 1 FROM T_Loan WHERE iIdHolder = NEW.IdHolder), COALESCE(NEW.IsLoanClosed, 0), COALESCE(NEW.DoUpdateBalance, 1), NEW.NumberLoanFromSameHolder, NEW.NameCrypted, NEW.AnnualRate, NEW.nPer, NEW.PV, NEW.MonthCharges, NEW.InitialCharges, NEW.KindInstalment, NEW.FirstMonth, NEW.RedemptionFrom, NEW.NotesCrypted); INSERT INTO T_LoanMode (iIdLoan, iMode, ID_Module, fSelect) VALUES (last_insert_rowid(), 0, NEW.IdHolder, 0); END;
CREATE TRIGGER Ln_Update INSTEAD OF UPDATE ON Ln BEGIN UPDATE T_Loan SET iIdHolder = NEW.IdHolder, fClosed = NEW.IsLoanClosed, fUpdateBalance = NEW.DoUpdateBalance, iNumber = NEW.NumberLoanFromSameHolder, stName = NEW.NameCrypted, dcAnnualRate = NEW.AnnualRate, iNPer = NEW.nPer, dcPV = NEW.PV, dcMonthCharges = NEW.MonthCharges, dcInitialCharges = NEW.InitialCharges, iKindInstalment = NEW.KindInstalment, dFirstMonth = NEW.FirstMonth, iRedemptionFrom = NEW.RedemptionFrom, stNotes = NEW.NotesCrypted WHERE iIdLoan = OLD.IdLoan; UPDATE T_LoanMode SET ID_Module = NEW.IdHolder WHERE iIdLoan = OLD.IdLoan; END;
CREATE TRIGGER T_Loan_Delete AFTER DELETE ON T_Loan BEGIN DELETE FROM T_LoanMode WHERE iIdLoan = OLD.iIdLoan; END;

-- 037_SelectMarker: markers (name crypted with the key of their channel, colour as ARGB) and the markers of an
-- element (idele) on a channel (idchannel: the holder).
CREATE TABLE t_SelectMarker (idmrk INTEGER PRIMARY KEY AUTOINCREMENT, name_crypt TEXT, color INTEGER);
CREATE TABLE r_SelectMarker (idmrk INTEGER NOT NULL, idele INTEGER NOT NULL DEFAULT 0, idchannel INTEGER NOT NULL DEFAULT 0);

-- 039_SelectThirdParty: third parties of the accounts (name crypted with the account's key), the categories of a
-- third party, the currencies' signs. The panel's accounts of a holder (AccountOfTable) and the accounts it shows
-- for an object (LinkAccountPlugin, IdObjectType: the holder; IdPlugin 0; not those linked with No_plugin) are the
-- holders' links to the accounts of 032 (TA_account).
CREATE TABLE CurrencyOfTable (Id INTEGER PRIMARY KEY AUTOINCREMENT, Sign TEXT);
CREATE TABLE ThirdPartyMoneyTable (Id INTEGER PRIMARY KEY AUTOINCREMENT, IdAccount INTEGER NOT NULL, Credit BOOLEAN NOT NULL DEFAULT 0, NameCrypted TEXT, IdAddress INTEGER);
CREATE TABLE LinkThirdPartyCategory (IdThirdParty INTEGER NOT NULL, IdAccount INTEGER NOT NULL, iCategory INTEGER, iSubCategory INTEGER);

-- 001_Bookmark: the bookmarks (saved views: a main plug-in's key and parameters) of a holder, their notes crypted
-- with the holder's keys; the last bookmark opened of each main plug-in per session (no key: the panel reads it through a LEFT JOIN); Holder.IdBookmarkDefault is
-- the holder's default bookmark (NULL: the holder's default view).
CREATE TABLE Bookmark (IdBookmark INTEGER PRIMARY KEY AUTOINCREMENT, IdHolder INTEGER NOT NULL, PluginKey TEXT NOT NULL, Text TEXT NOT NULL, Parameters TEXT, NotesCrypted TEXT);
CREATE TABLE PluginMain (PluginKey TEXT, IdSession INTEGER, IdBookmarkLast INTEGER);
CREATE TRIGGER Bookmark_Delete AFTER DELETE ON Bookmark BEGIN UPDATE Holder SET IdBookmarkDefault = NULL WHERE IdBookmarkDefault = OLD.IdBookmark; END;

-- 002_DashboardAccount, 003_DashboardCategory: the transactions and split transactions of the accounts (value
-- negative for a debit, FC_Credit -1 for an expense; category names as the id of a built-in one, else crypted).
CREATE TABLE T_Transaction (F_Id INTEGER PRIMARY KEY AUTOINCREMENT, F_Holder INTEGER NOT NULL, F_Account INTEGER NOT NULL, F_Active INTEGER NOT NULL DEFAULT 1, F_DateOperation TEXT NOT NULL, F_Value REAL NOT NULL DEFAULT 0, FC_Credit INTEGER NOT NULL DEFAULT -1, F_Category INTEGER NOT NULL DEFAULT 0, F_SubCategory INTEGER NOT NULL DEFAULT 0, CategoryDecrypted TEXT, SubCategoryDecrypted TEXT, F_Archive INTEGER NOT NULL DEFAULT 0);
CREATE TABLE T_SubTransaction (F_Id INTEGER PRIMARY KEY AUTOINCREMENT, F_Holder INTEGER NOT NULL, F_Account INTEGER NOT NULL, F_Active INTEGER NOT NULL DEFAULT 1, F_DateOperation TEXT NOT NULL, F_Value REAL NOT NULL DEFAULT 0, FC_Credit INTEGER NOT NULL DEFAULT -1, F_Category INTEGER NOT NULL DEFAULT 0, F_SubCategory INTEGER NOT NULL DEFAULT 0, CategoryDecrypted TEXT, SubCategoryDecrypted TEXT, F_Archive INTEGER NOT NULL DEFAULT 0);

-- 005_DashboardEventNote: the events (type 1 of a transaction, 2 of the user) and the note (type 3, one row per
-- holder and dashboard Event_id_f_dsp, made with the holder) of a holder, texts crypted with the holder's keys.
CREATE TABLE EventNote (Event_id INTEGER PRIMARY KEY AUTOINCREMENT, Event_id_f_ty INTEGER NOT NULL DEFAULT 2, Event_id_f_cr INTEGER NOT NULL DEFAULT 0, Event_id_ref INTEGER, Event_id_f_hol INTEGER NOT NULL, Event_id_f_dsp INTEGER NOT NULL DEFAULT 0, Event_f_dl DATETIME, Event_f_tx TEXT, Event_f_dd TEXT, Event_f_ndj INTEGER NOT NULL DEFAULT 0, Event_f_st INTEGER NOT NULL DEFAULT 1, Note_f_tx TEXT);
CREATE TRIGGER Holder_EventNote AFTER INSERT ON Holder BEGIN INSERT INTO EventNote (Event_id_f_ty, Event_id_f_hol, Event_id_f_dsp) VALUES (3, NEW.IdHolder, 0); END;
CREATE TRIGGER Holder_EventNote_Delete AFTER DELETE ON Holder BEGIN DELETE FROM EventNote WHERE Event_id_f_hol = OLD.IdHolder; END;

-- 006_DashboardInfo: the securities whose prices are imported (Type 1: cash, none) and the next date of each import.
CREATE TABLE tblSecurity (SecurityID INTEGER PRIMARY KEY, Code TEXT, SourceID INTEGER, Type INTEGER NOT NULL DEFAULT 0);
CREATE TABLE tblPriceImport (SecurityID INTEGER NOT NULL, PriceDateNext DATETIME);

-- 007_DashboardMyList: the prices of the securities, one a day (the change since the reference date).
CREATE TABLE SecurityPrice (IdSecurity INTEGER NOT NULL, Date TEXT NOT NULL, Value REAL NOT NULL, PRIMARY KEY (IdSecurity, Date));
-- 022_MainSecurityGraph: the day events of a security (gratia, interest, dividend, pump, convert) shown under its chart,
-- and the daily prices entered by hand (F_SP; the table is named by the text DBTPrice).
CREATE TABLE t_dayevent (i_DayLinkEvent INTEGER PRIMARY KEY AUTOINCREMENT, i_IdSecurity INTEGER NOT NULL, i_EventType INTEGER NOT NULL DEFAULT 0, d_Event_Date TEXT, s_Event_Desc TEXT, s_Value TEXT, i_Enable INTEGER NOT NULL DEFAULT 1);
CREATE TABLE T_Price (Id INTEGER PRIMARY KEY AUTOINCREMENT, iIdSecurity INTEGER NOT NULL, dDate TEXT NOT NULL, dbOpen NUMERIC NOT NULL DEFAULT 0, dbHigh NUMERIC NOT NULL DEFAULT 0, dbLow NUMERIC NOT NULL DEFAULT 0, dbClose NUMERIC NOT NULL DEFAULT 0, dbVolume NUMERIC NOT NULL DEFAULT 0);
-- 022_MainSecurityGraph: the chart (F_SGraph.CommonLayout) reads these prices as SECURITY_HISTORIC (price = close) and the splits
-- to apply to them from SELECT_SPLIT_FOR_GRAPH (a reverse split divides by dquotient, a split multiplies by it).
CREATE VIEW SECURITY_HISTORIC AS SELECT iIdSecurity AS idsecurity, dDate, dbClose AS fCurrentValue, dbHigh AS fMaxPriceD, dbOpen AS fOpen, dbClose AS fClose, dbLow AS fMinPriceD FROM T_Price;
CREATE TABLE SELECT_SPLIT_FOR_GRAPH (idsecurity INTEGER NOT NULL, dDate TEXT NOT NULL, bisrevsplit BOOLEAN NOT NULL DEFAULT 0, dquotient NUMERIC NOT NULL DEFAULT 1);
-- 026_MainSecurityTS: the security transactions (buy, sell, coupon...): the security, the account, the status, the
-- payment, the kind, the dates, the quantity, the price (Value), the cash amount, the option's nominal and accrued
-- interest, the link to the cash movement in [transaction] (IdLinkType, IdLinkTransaction) and the note.
CREATE TABLE TransactionSecurityOrigin (Id INTEGER PRIMARY KEY AUTOINCREMENT, IdSecurityStock INTEGER NOT NULL, IdAccount INTEGER NOT NULL, Status INTEGER NOT NULL DEFAULT 0, TSPayment INTEGER NOT NULL DEFAULT 0, Kind INTEGER NOT NULL DEFAULT 0, DateDetachment TEXT, DateReceipt TEXT, NbSecurity NUMERIC NOT NULL DEFAULT 0, Value NUMERIC NOT NULL DEFAULT 0, Amount NUMERIC NOT NULL DEFAULT 0, OptionValue NUMERIC NOT NULL DEFAULT 0, AccruedInterest NUMERIC NOT NULL DEFAULT 0, DateAvailable TEXT, DateExpiry TEXT, SellOption BOOLEAN NOT NULL DEFAULT 0, IdLinkType INTEGER NOT NULL DEFAULT 0, IdLinkTransaction INTEGER NOT NULL DEFAULT 0, Note TEXT, IsLocked BOOLEAN NOT NULL DEFAULT 0);
-- 032_SelectAccount: the account panel reads the holders (TA_holder, a view of Holder) and each holder's links to
-- the accounts (TA_account: the account's crypted name, its place Affichage, the ticks Checked for the multi mode
-- and SingleChecked for the single mode, Auth the crypted mark that the link was made by the program); deleting
-- a link clears the holder's budget, events and scenarios of the account. The account dialog (SelectAccountForm)
-- writes the account itself (Account, in the columns SaveAccount names), its rates, cheque books and card debits.
CREATE VIEW TA_holder AS SELECT IdHolder AS id_holder, NameCrypted AS holder, '' || PasswordCrypted AS password FROM Holder;
CREATE TABLE TA_account (id_account INTEGER NOT NULL, id_holder INTEGER NOT NULL, id_layer INTEGER NOT NULL DEFAULT 0, id_account_associated INTEGER NOT NULL DEFAULT 0, account TEXT, Archiver BOOLEAN NOT NULL DEFAULT 0, Affichage INTEGER NOT NULL DEFAULT 0, Checked BOOLEAN NOT NULL DEFAULT 0, SingleChecked BOOLEAN NOT NULL DEFAULT 0, No_plugin BOOLEAN NOT NULL DEFAULT 0, Auth TEXT, id_account_last TEXT, PRIMARY KEY (id_account, id_holder));
CREATE TABLE TA_budget (id_account INTEGER NOT NULL, id_holder INTEGER NOT NULL);
CREATE TABLE TA_scenario (id_account INTEGER, id_account_Orig INTEGER, id_account_Dest INTEGER);
CREATE TABLE TW_event (id_event INTEGER PRIMARY KEY AUTOINCREMENT, id_holder INTEGER NOT NULL, id_holder_dest INTEGER, id_account INTEGER, presence INTEGER NOT NULL DEFAULT 1, type INTEGER, criticality INTEGER, status INTEGER, deadline TEXT, days_notification INTEGER, title TEXT, text TEXT);
CREATE TABLE Account (IdAccount INTEGER PRIMARY KEY AUTOINCREMENT, DesHolderCrypted TEXT NOT NULL, IdCurrent INTEGER, AlertLow INTEGER, TauxAverageIn INTEGER, DefaultMethodCheck INTEGER, DefaultProfil BOOLEAN, DefaultPeriodicity BOOLEAN, Visible BOOLEAN, Sit TEXT, LimitGraph INTEGER, NumberCOutstanding INTEGER, DefaultValue INTEGER, AlertEnabled BOOLEAN, IdKind INTEGER, Kind INTEGER, ValueDate NUMERIC, DateKey NUMERIC, DateRef TEXT, ValueCalendar INTEGER, ValuePeriod INTEGER, PaymentDate INTEGER, IdCurrentAssociated INTEGER, IdLinked INTEGER, IdHolder TEXT, DesOverDraftCrypted TEXT, DesCashCrypted TEXT, FAccountCrypted TEXT, DesCurrencyCrypted TEXT, Description TEXT, DateLast TEXT DEFAULT CURRENT_TIMESTAMP, NumberVersionFile INTEGER DEFAULT 1, CurrentDateModul TEXT DEFAULT CURRENT_TIMESTAMP, NumberVersionPlus INTEGER DEFAULT 1);
CREATE TABLE Account_LVersion (IdAccount INTEGER NOT NULL, IdVersion INTEGER, DisplayArchivedAccount BOOLEAN, NumberAccount INTEGER, VisibleAccount BOOLEAN, TypeStatus BOOLEAN, DateModulStorage BOOLEAN, ChangeDes TEXT);
CREATE TABLE Account_PeriodicDate (IdAccount INTEGER NOT NULL, DateDate TEXT, Period1 INTEGER, Period2 INTEGER, Period3 INTEGER, Period4 INTEGER, Period5 INTEGER, Period6 INTEGER);
CREATE TABLE Account_Rate (IdAccount INTEGER NOT NULL, BeginDate TEXT NOT NULL, AnnualRate NUMERIC NOT NULL, BeginAmount NUMERIC NOT NULL);
CREATE TABLE Thing (IdThing INTEGER, TypeThing INTEGER, NumberVersionFile INTEGER, ChangeDes TEXT, DisplayArchivedAccount BOOLEAN, TypeStatus BOOLEAN, DateModulStorage BOOLEAN, StatusFileV5 BOOLEAN);
CREATE TABLE AccountClassification (IdClassification INTEGER PRIMARY KEY AUTOINCREMENT, Name TEXT NOT NULL);
CREATE TABLE CheckBook (IdCH INTEGER PRIMARY KEY AUTOINCREMENT, IdAccount INTEGER NOT NULL, Name TEXT, NumBegin INTEGER, NumEnd INTEGER, DateReceipt TEXT, Archived BOOLEAN NOT NULL DEFAULT 0);
CREATE TABLE CB (IdCB INTEGER PRIMARY KEY AUTOINCREMENT, IdAccount INTEGER NOT NULL, IndexLineDGV INTEGER, NameCB TEXT, Archived BOOLEAN NOT NULL DEFAULT 0, DefferedDebit BOOLEAN NOT NULL DEFAULT 0, WorkingDayDebit BOOLEAN NOT NULL DEFAULT 0, DebitDay INTEGER, FixedDay INTEGER, PeriodOfConsideration INTEGER);
CREATE TABLE Account_Check (IdCB INTEGER, IdAccount INTEGER, DesName TEXT);
CREATE TABLE HistoricaleSheet (IdCB INTEGER);
CREATE TABLE T_AccountKind (AK_Id INTEGER PRIMARY KEY, AK_Interest BOOLEAN NOT NULL DEFAULT 0, AK_SearchBalance BOOLEAN NOT NULL DEFAULT 0, AK_Sort INTEGER);

-- 011_GesFineNotify: the notifications of the tray notifier (F_Main.AddNotification: AddNotificationGeneric inserts them and reads their id back)
CREATE TABLE Tnotification (id INTEGER PRIMARY KEY AUTOINCREMENT, id_holder INTEGER, id_reference INTEGER, date_reference TEXT, value_reference REAL, type INTEGER, criticality INTEGER, icon INTEGER, title TEXT, text TEXT, time TEXT, already_show INTEGER);
-- 011_GesFineNotify: the popup's notifications of the holder and their data (F_Main.LoadData Load_Data reads them with the filter Holder)
CREATE TABLE Notifications (Id_Data INTEGER, Holder INTEGER, dtDateNotification TEXT);
CREATE TABLE HolderData (Id_Data INTEGER, Holder INTEGER);

-- 012_MainAccountBook: the transactions of the accounts ([transaction]: the columns the account book's own SQL names
-- (idLine the id, idAccount, Kind, dDateReal, dDateCompared, bChecked = validated, bArchived, bCompared, idHistory,
-- idEChequeSlave = the card), the others named after the fields of BddMod.Transaction; texts crypted with the
-- account's key; a debit has a negative amount) and the periodic transactions that the login turns into
-- transactions (TransactionPeriodic, columns named after BddMod.TransactionPeriodic). BddMod.Transaction.vb.
CREATE TABLE [transaction] (idLine INTEGER PRIMARY KEY AUTOINCREMENT, idAccount INTEGER NOT NULL, idHistory INTEGER NOT NULL DEFAULT 0, Kind INTEGER NOT NULL DEFAULT 0, IdKind INTEGER NOT NULL DEFAULT 0, dDateReal TEXT NOT NULL, dDateValue TEXT, dDateCompared TEXT, dcAmount NUMERIC NOT NULL DEFAULT 0, bChecked BOOLEAN NOT NULL DEFAULT 0, bArchived BOOLEAN NOT NULL DEFAULT 0, bCompared BOOLEAN NOT NULL DEFAULT 0, idEChequeSlave INTEGER, iIdCH INTEGER, iIdCategory INTEGER NOT NULL DEFAULT 0, iIdThirdParty INTEGER, iIdLinkTransaction INTEGER, iIdLinkTCP INTEGER, stChequeCrypted TEXT, stLinkCrypted TEXT, stNoteCrypted TEXT, stIdImport TEXT);
CREATE INDEX transaction_account ON [transaction] (idAccount, dDateReal);
CREATE TABLE TransactionPeriodic (iIdTransaction INTEGER PRIMARY KEY AUTOINCREMENT, iIdAccount INTEGER NOT NULL, iIdCategory INTEGER NOT NULL DEFAULT 0, iIdThirdParty INTEGER, iIdCB INTEGER, iIdLinkTransaction INTEGER, Kind INTEGER NOT NULL DEFAULT 0, KindTC INTEGER NOT NULL DEFAULT 0, IdKind INTEGER NOT NULL DEFAULT 0, dcAmount NUMERIC NOT NULL DEFAULT 0, dDateBegin TEXT NOT NULL, dDateLast TEXT, dDateEnd TEXT, bWorkingDay BOOLEAN NOT NULL DEFAULT 0, bArchived BOOLEAN NOT NULL DEFAULT 0, stLinkCrypted TEXT, stNoteCrypted TEXT);

-- 039_SelectThirdParty (after 032): the accounts of a holder, and those the third-party panel shows for him.
CREATE VIEW AccountOfTable AS SELECT id_account AS Id, id_holder AS IdHolder, NULL AS IdCurrency, account AS NameCrypted FROM TA_account;
CREATE VIEW LinkAccountPlugin AS SELECT id_account AS IdAccount, 0 AS IdPlugin, id_holder AS IdObjectType, 1 AS NumberLink, CASE WHEN No_plugin THEN 0 ELSE 1 END AS AddLink FROM TA_account;

-- 015_MainBillBook: the amounts set in advance for the coming occurrences of a periodic transaction (iIndex: the
-- occurrence), BddMod.MaturityAmount / Get_SQLUpdateMaturityAmount (BddMod.PeriodicTransaction.vb).
CREATE TABLE TransactionPeriodicAmount (iIdTCPA INTEGER PRIMARY KEY AUTOINCREMENT, iIdTCP INTEGER NOT NULL, iIndex INTEGER NOT NULL DEFAULT 0, dcAmount NUMERIC NOT NULL DEFAULT 0);

-- 014_MainAddressBook: the addresses of the address book (BddMod.Address.vb: Get_TableName_ADDRESS, Get_ColumnNameId,
-- Get_ColumnNameIdHolder), with the columns its plain SQL names (NameX, IdDelete, IdClassification) and those that
-- Add_Address / Update_Address write (BddMod.AddressBook.vb, texts crypted); the list's own SQL is hidden in 014. The
-- classifications of a holder's contacts (AddressBookForm, F_Kind: IdHolder, NameX crypted).
CREATE TABLE Address (Id INTEGER PRIMARY KEY AUTOINCREMENT, IdHolder INTEGER NOT NULL DEFAULT 0, IdDelete INTEGER NOT NULL DEFAULT 0, NameX TEXT, IdClassification INTEGER NOT NULL DEFAULT 0, Kind INTEGER NOT NULL DEFAULT 0, Address1X TEXT, Address2X TEXT, CodeX TEXT, CityX TEXT, CodeCountry TEXT, Phone1X TEXT, Phone2X TEXT, Phone3X TEXT, MailX TEXT, InMailingList BOOLEAN NOT NULL DEFAULT 0, DateOfBirth DATETIME, NoteX TEXT);
CREATE TABLE AddressClassification (Id INTEGER PRIMARY KEY AUTOINCREMENT, IdHolder INTEGER NOT NULL DEFAULT 0, NameX TEXT);

-- 038_SelectSecurity: the securities of each security list (F_SM.TreeCommands counts them; F_LS and F_SM.TreeCommands save them through
-- BddMod.Get_SQLUpdateSecurityList).
CREATE TABLE SecurityListItem (IdList INTEGER NOT NULL, IdSecurity INTEGER NOT NULL, PRIMARY KEY (IdList, IdSecurity));

-- 016_MainBudgetProv: the budget provisions of a holder (name and note crypted with the holder's key) and their month
-- amounts by category or sub-category (BddMod.Budget.vb: Get_BudgetProvCombo, Add_TransactionBudgetProv).
CREATE TABLE BudgetProv (iIdBudget INTEGER PRIMARY KEY AUTOINCREMENT, iIdHolder INTEGER NOT NULL, iYear INTEGER NOT NULL, stListAccount TEXT, stDesignationCrypted TEXT, stNoteCrypted TEXT);
CREATE TABLE BudgetProvAmount (iIdBudgetAmount INTEGER PRIMARY KEY AUTOINCREMENT, iIdBudget INTEGER NOT NULL, iMonth INTEGER NOT NULL, iIdCategory INTEGER NOT NULL, bSubCategory BOOLEAN NOT NULL DEFAULT 0, dcAmount NUMERIC NOT NULL DEFAULT 0, stNoteCrypted TEXT);
-- 038_SelectSecurity: the splits of a security (its own INSERT in F_S.Save), read again by BddMod.Get_Split.
CREATE TABLE T_SecuritySplit (Id INTEGER PRIMARY KEY AUTOINCREMENT, ID_Security INTEGER NOT NULL, SecuritySplit_CreateDate TEXT, SecuritySplit_CreateUser INTEGER, SecuritySplit_Type INTEGER NOT NULL DEFAULT 0, SecuritySplit_Rate TEXT);
-- 038_SelectSecurity: the security lists (F_LS adds them, F_S.Save adds the active index list of a master fund), by name.
CREATE TABLE T_Security_List (Security_Id INTEGER PRIMARY KEY AUTOINCREMENT, Currency_Name TEXT, Security_List_Active BOOLEAN NOT NULL DEFAULT 0);
-- 027_MainStateAccount: the account state report reads the balances (ListRevisionAccounts: each transaction of [transaction] not archived, a plain revision (Kind 0), its credit or debit, its dates, the account of its linked transaction, -1 for none) and the operations (Transactions, TIAS the account of the linked transaction) in its own SQL.
CREATE VIEW ListRevisionAccounts AS SELECT t.idAccount AS IdAccount, t.dcAmount AS Balance, CASE WHEN t.dcAmount > 0 THEN t.dcAmount ELSE 0 END AS Credit, CASE WHEN t.dcAmount < 0 THEN t.dcAmount ELSE 0 END AS Debit, t.dDateReal AS DateRevision, COALESCE(t.dDateValue, t.dDateReal) AS DateEffect, t.dDateReal AS DateBlock, 0 AS Kind, COALESCE(l.idAccount, -1) AS IdAccountLink, 1 AS IdDateRevision, 1 AS [Transaction] FROM [transaction] t LEFT JOIN [transaction] l ON l.idLine = t.iIdLinkTransaction WHERE t.bArchived = 0;
CREATE VIEW Transactions AS SELECT t.idAccount AS IdAccount, t.dcAmount AS Amount, t.dDateReal AS DateOperation, l.idAccount AS TIAS FROM [transaction] t LEFT JOIN [transaction] l ON l.idLine = t.iIdLinkTransaction WHERE t.bArchived = 0;
