' Builds the notifications for the selected holder and writes them to the database in one SQL
' batch, returning whether at least one was produced. It may first refresh paid accounts and
' periodic transactions, at most once per holder per day. It then rebuilds the security TS table
' in the main dataset. Each option enabled in the XML reference document then runs its own
' section: account balance alerts, unpaid items, direct-debit reminders, and currency/price import
' with live alerts. Every section hands the same timestamp, flag and SQL accumulator to helper
' methods, since this method only ever assigns their starting values. Temporary tables loaded into
' BddMod.oDataSetMain are removed once used, and the TS table is kept until the end because
' several sections read it.
#Region "Imports"

Imports GesFineClass
Imports GesFineBdd
Imports GesFineMsg
Imports System.Data.SQLite
Imports System.Globalization
Imports System.Threading

#End Region

Partial Public Class F_Main
    Inherits System.Windows.Forms.Form

#Region "Fonctions privées"

    ''' <summary>
    ''' Création de la collection de notifications
    ''' </summary>
    Private Function Load_Notifications(ByVal e As Boolean) As Boolean

        'Récupération du format culturel courant
        Dim oCultureReference As System.Globalization.CultureInfo = Thread.CurrentThread.CurrentCulture

        ' The culture captured before the Try is restored in two places: after the live-alert
        ' parsing and again in the Catch. This means an exception thrown while the invariant
        ' culture is active does not leave the thread in that culture.
        Try

            ' Only given its starting value here. Whatever the helper calls leave in it becomes
            ' the function's return value.
            Dim bHaveNotification As Boolean = False
            ' Captured once, so every notification created in this pass shares the same timestamp.
            Dim dtmNotification As DateTime = DateTime.Now

            'Objet de cryptage
            Dim oEncrypDat As EncryptData = New EncryptData( _
                BddMod.Get_StringId(0, Integer.MaxValue), _
                BddMod.Get_StringId(0, Integer.MaxValue))

            'Requêtes
            Dim strRequest As String
            ' Collects the SQL produced by all helper calls. It is executed in a single call at
            ' the end, and only if something was added.
            Dim strNotificationSQL As String = String.Empty

            ' The type, criticality and icon are reused across rows and across both alert kinds of
            ' each row. In the None cases only the type is reassigned, so criticality and icon
            ' keep whatever an earlier case left.
            Dim eNotificationType As BddMod.NotificationType
            Dim eNotificationCriticality As BddMod.Criticality
            Dim eNotificationIcon As BddMod.NotificationIcon

            'Est-ce qu'il faut importer les devises et les prix ce jour
            Dim bImportCurrencyPriceToday As Boolean

            ' When e is True, today's currency/price import is forced off; otherwise the setting
            ' comes from AppGlobal. The value feeds the three import calls and decides whether
            ' DateSplitLast is stamped.
            If e Then
                bImportCurrencyPriceToday = False
            Else
                bImportCurrencyPriceToday = AppGlobal.Get_ImportCurrencyPriceToday()
            End If

            '----------------------------------------------------------------------------
            'Traitement pour alerte si solde de comptes espèces dans négatif ou taux d'utilisation cde découvert
            '----------------------------------------------------------------------------
            If BddMod.GetXml_KeyBoolean(BddMod.XmlDocReference, Res.Text(1473716618), String.Empty) _
            OrElse BddMod.GetXml_KeyBoolean(BddMod.XmlDocReference, Res.Text(1473716683), String.Empty) Then

                'Protection contre le multi-appel
                If oSelectedHolder.iIdHolder <> 0 Then
                    ' Runs only when the holder differs from the one held in
                    ' v_iHolderBalanceAccountLast, or when the last balance date is before today.
                    ' A second call on the same day for the same holder therefore skips the
                    ' update.
                    If v_iHolderBalanceAccountLast <> oSelectedHolder.iIdHolder OrElse Date.Compare(HolderInfo.Get_DateBalanceAccountLast(), Date.Today) < 0 Then

                        'Déclenchement du traitement
                        BddMod.UpdatePaidAccount(AppGlobal.CurrentConnection(), oSelectedHolder.iIdHolder, CultureInfo.CurrentCulture, True, True)
                        ' Periodic transactions are updated after paid accounts, with the same
                        ' connection, holder and culture.
                        BddMod.UpdateTransactionPeriodic(AppGlobal.CurrentConnection(), oSelectedHolder.iIdHolder, CultureInfo.CurrentCulture, True)

                        ' Stamping today makes later calls on the same day skip both updates for
                        ' this holder.
                        HolderInfo.Set_DateBalanceAccountLast(Date.Today)

                    End If
                End If

            End If 'Traitement pour alerte si solde de comptes espèces dans négatif ou taux d'utilisation cde découvert

            '----------------------------------------------------------------------------
            'Recalcul de la table des soldes des comptes espèces
            '----------------------------------------------------------------------------
            BddMod.SecurityTSLoad(AppGlobal.CurrentConnection(), oSelectedHolder.iIdHolder, BddMod.RefreshType.RefreshNull, _
                                        Res.Text(1473719616), Nothing, 0, True, Nothing, _
                                        True, Nothing, Date.Today, False, Nothing, True)

            '----------------------------------------------------------------------------
            'Traitement pour alerte si solde de comptes espèces dans négatif ou taux d'utilisation cde découvert
            '----------------------------------------------------------------------------
            If BddMod.GetXml_KeyBoolean(BddMod.XmlDocReference, Res.Text(1473716618), String.Empty) _
            AndAlso oSelectedHolder.iIdHolder <> 0 Then

                'Requêtes
                strRequest = Res.Text(1473718969) & 2 & Res.Text(1473719004) & 3 & Res.Text(1473719176) & AppGlobal.CurrentConnection() & _
                    Res.Text(1473719264) & oSelectedHolder.iIdHolder & Res.Text(1473719257) & BddMod.Get_BoolToSQL(False) & Res.Text(1473719089) & BddMod.Get_BoolToSQL(True) & _
                    Res.Text(1473719084) & BddMod.FormatDate_DateToBdd(Date.Today) & _
                    Res.Text(1473719041) & 2 & Res.Text(1473719135) & BddMod.FormatDate_DateToBdd(Date.Today) & _
                    Res.Text(1473718457) & 2 & Res.Text(1473718429)
                ' Loads the query result into a named dataset table. The next line gives it the
                ' account-id column as primary key, so the per-account loop can look rows up with
                ' Rows.Find.
                BddMod.LoadTableBddInTableDts(Res.Text(1473718525), strRequest, BddMod.oConnection, BddMod.oDataSetMain, Nothing)

                ' Without this key, Rows.Find in the account loop would throw instead of returning
                ' the row for an account id.
                BddMod.oDataSetMain.Tables(Res.Text(1473718525)).PrimaryKey = New DataColumn() {BddMod.oDataSetMain.Tables(Res.Text(1473718525)).Columns(Res.Text(1473718484))}
                ' Fills the currency table that is later searched by currency id for the rate
                ' column. The account and TS loops both depend on it, and it is removed once the
                ' loop ends.
                BddMod.Get_CurrencyLast(Res.Text(1473718495), Date.Today) 'Chargement table dtCurrencyLast

                'Requêtes
                strRequest = Res.Text(1473718325) & AppGlobal.CurrentConnection() & Res.Text(1473719264) & oSelectedHolder.iIdHolder & _
                    Res.Text(1473719257) & BddMod.Get_BoolToSQL(False) & Res.Text(1473719089) & BddMod.Get_BoolToSQL(True) & Res.Text(1473719419)
                ' Loads the holder's accounts. Two pairs of columns are then added: a projected
                ' balance with its date, and a threshold-crossing amount with its date.
                BddMod.LoadTableBddInTableDts(Res.Text(1473718755), strRequest, BddMod.oConnection, BddMod.oDataSetMain, Nothing)
                ' Receives the later of the current-balance date and the latest TS date.
                BddMod.oDataSetMain.Tables(Res.Text(1473718755)).Columns.Add(Res.Text(1473718746), GetType(System.DateTime)) 'Date du solde à 0
                ' Receives the current balance plus the rounded TS projection.
                BddMod.oDataSetMain.Tables(Res.Text(1473718755)).Columns.Add(Res.Text(1473718734), GetType(System.Decimal)) 'Montant minimum prévisionnel
                'Gestion alerte de dite de compte qui solde à négatif
                BddMod.oDataSetMain.Tables(Res.Text(1473718755)).Columns.Add(Res.Text(1473718576), GetType(System.DateTime)) 'Date du solde à 0
                ' This pair is filled only by the period scan for non-account, non-card types. For
                ' the other types it stays DBNull, which later disables the date-based alert.
                BddMod.oDataSetMain.Tables(Res.Text(1473718755)).Columns.Add(Res.Text(1473718562), GetType(System.Decimal)) 'Montant minimum prévisionnel

                ' First pass: computes the added columns for each account. Notifications are built
                ' in a second pass once all rows are filled.
                For Each drCurrent As DataRow In BddMod.oDataSetMain.Tables(Res.Text(1473718755)).Rows

                    Dim dtmMaxPrevBalance As Date
                    Dim dblMaxPrevBalance As Decimal
                    ' When no row is found, the balance starts at 0 with no date.
                    Dim drAccountLast As DataRow = _
                        BddMod.oDataSetMain.Tables(Res.Text(1473718525)).Rows.Find(CInt(drCurrent(Res.Text(1473718484))))
                    If Not drAccountLast Is Nothing Then 'Solde et date du solde actuel
                        ' Rounds to the decimal count stored on the account row, using
                        ' Math.Round's default round-half-to-even. For example, 12.345 with 2
                        ' decimals gives 12.34.
                        dblMaxPrevBalance = Math.Round(CDec(drAccountLast(Res.Text(1473718546))), CInt(drCurrent(Res.Text(1473718528))))
                        If Not drAccountLast(Res.Text(1473718645)) Is DBNull.Value Then
                            dtmMaxPrevBalance = CDate(drAccountLast(Res.Text(1473718645))).Date
                        Else
                            ' Nothing for a Date is Date.MinValue. Every later comparison treats
                            ' MinValue as "no date".
                            dtmMaxPrevBalance = Nothing
                        End If
                    Else
                        dblMaxPrevBalance = 0
                        dtmMaxPrevBalance = Nothing
                    End If
                    ' Starting at MinValue lets the first non-null TS date replace it.
                    Dim dtmMinPrevBalance As Date = Nothing 'Date du solde minimum
                    Dim decMinPrevBalance As Decimal = 0 'Solde minimum

                    ' Only account and card types get a TS-based projection. For every other type,
                    ' decMinPrevBalance and dtmMinPrevBalance stay at 0 and MinValue.
                    Select Case CType(drCurrent(Res.Text(1473718651)), BddMod.AType)
                        Case BddMod.AType.Account, BddMod.AType.CardDeferred, BddMod.AType.CardImmediate

                            ' The rate of the account's own currency, passed with each row's rate
                            ' to Get_TSBalanceOrGain. If the currency has no row, Find returns
                            ' Nothing, indexing throws, and the outer Catch reports the error and
                            ' returns False.
                            Dim decCurrencyRateCreateTS As Decimal = CDec(BddMod.oDataSetMain.Tables(Res.Text(1473718495)).Rows.Find(drCurrent(Res.Text(1473718637)).ToString)(Res.Text(1473718609)))
                            Dim strCurrencyId As String = String.Empty
                            Dim decRate As Decimal

                            ' TS rows for this account, in the sort order given as the second
                            ' argument. The group-change and currency-change checks below compare
                            ' each row with the previous one, so they depend on this order.
                            Dim drsTSAccount() As DataRow = _
                             BddMod.oDataSetMain.Tables(Res.Text(1473719616)) _
                                .Select(Res.Text(1473718619) & CInt(drCurrent(Res.Text(1473718484))), Res.Text(1473718601))
                            Dim iAccountIdCurrent As Integer = 0
                            Dim iRefId0Current As Integer = 0

                            For Each drCurrentTS As DataRow In drsTSAccount

                                ' A new group starts when either the account id or the other id
                                ' column changes. The running total is rounded at each boundary,
                                ' but not before the first group.
                                If iAccountIdCurrent <> CInt(drCurrentTS(Res.Text(1473718484))) OrElse _
                                    iRefId0Current <> CInt(drCurrentTS(Res.Text(1473722040))) Then

                                    If iAccountIdCurrent <> 0 Then
                                        decMinPrevBalance = Math.Round(decMinPrevBalance, CInt(drCurrent(Res.Text(1473718528))))
                                    End If

                                    iAccountIdCurrent = CInt(drCurrentTS(Res.Text(1473718484)))
                                    iRefId0Current = CInt(drCurrentTS(Res.Text(1473722040)))

                                End If

                                ' The rate is looked up again only when the currency differs from
                                ' the previous row, compared case-insensitively. Consecutive rows
                                ' in the same currency reuse decRate.
                                If String.Compare(strCurrencyId, drCurrentTS(Res.Text(1473718637)).ToString, True) <> 0 Then

                                    strCurrencyId = drCurrentTS(Res.Text(1473718637)).ToString
                                    decRate = CDec(BddMod.oDataSetMain.Tables(Res.Text(1473718495)) _
                                        .Rows.Find(drCurrentTS(Res.Text(1473718637)))(Res.Text(1473718609)))

                                End If

                                ' Keeps the latest non-null date seen among the account's TS rows.
                                If drCurrentTS(Res.Text(1473722019)) IsNot DBNull.Value AndAlso _
                                    Date.Compare(CDate(drCurrentTS(Res.Text(1473722019))), dtmMinPrevBalance) > 0 Then
                                    dtmMinPrevBalance = CDate(drCurrentTS(Res.Text(1473722019)))
                                End If

                                ' Adds each row's contribution, computed for today from the row's
                                ' rate and the account-currency rate.
                                decMinPrevBalance += BddMod.Get_TSBalanceOrGain(False, drCurrentTS, Date.Today, decRate, _
                                    decCurrencyRateCreateTS, 15)

                            Next

                            ' Final rounding to the account's decimal count before the projection
                            ' is combined with the current balance.
                            decMinPrevBalance = Math.Round(decMinPrevBalance, CInt(drCurrent(Res.Text(1473718528))))

                    End Select

                    ' Projected balance = current balance + rounded TS projection. For example, a
                    ' current 120.50 and a projection of −200.00 give −79.50.
                    drCurrent(Res.Text(1473718734)) = dblMaxPrevBalance + Math.Round(decMinPrevBalance, CInt(drCurrent(Res.Text(1473718528)))) 'Solde max

                    'Date du solde de compte à négatif prévisionel le plus ancien
                    If Date.Compare(dtmMinPrevBalance, dtmMaxPrevBalance) > 0 Then
                        ' The later of the two dates is kept. If both are MinValue, the column
                        ' holds MinValue, which the second pass reads as "no balance alert".
                        drCurrent(Res.Text(1473718746)) = dtmMinPrevBalance
                    Else
                        drCurrent(Res.Text(1473718746)) = dtmMaxPrevBalance
                    End If

                    'Gestion alerte de date de compte qui découvert

                    Select Case CType(drCurrent(Res.Text(1473718651)), BddMod.AType)
                        ' Account and card types skip the period scan, so their crossing columns
                        ' remain DBNull.
                        Case BddMod.AType.Account, BddMod.AType.CardDeferred, BddMod.AType.CardImmediate

                        ' Other types query dated movements for this account from today onward,
                        ' then replay them on top of the current balance.
                        Case Else

                            'Calcul du solde minimal sur la période paramétrable X jours
                            strRequest = Res.Text(1473722000) & CInt(drCurrent(Res.Text(1473718484))) & _
                                Res.Text(1473722068) & BddMod.FormatDate_DateToBdd(Date.Today) & Res.Text(1473722055)

                            ' The temporary movements table is removed right after the scan, so
                            ' the next account row reloads it under the same name.
                            BddMod.LoadTableBddInTableDts(Res.Text(1473721902), strRequest, BddMod.oConnection, BddMod.oDataSetMain, Nothing)

                            Dim lResult_LimitLow As Decimal = 0
                            Dim lResult_Alert_NegativeFirst As Decimal = 0
                            Dim lResult_Alert_NegativeSecond As Decimal = 0

                            'Déterminer si 1° balance à négatif puis si 2° balance à négatif
                            Dim lAmountCurrent As Decimal = 0

                            Dim dtmResult_LimitLow As Date = Nothing
                            Dim dtmResult_Alert_NegativeFirst As Date = Nothing
                            Dim dtmResult_Alert_NegativeSecond As Date = Nothing

                            ' The running balance starts from the rounded current balance.
                            lAmountCurrent = dblMaxPrevBalance

                            For Each drResult As DataRow In BddMod.oDataSetMain.Tables(Res.Text(1473721902)).Rows

                                Dim DateOperation As Date = CDate(drResult(Res.Text(1473721858)))
                                ' Exit For stops at the first movement dated after today plus the
                                ' configured number of days. Any row after it is ignored, so the
                                ' scan relies on the query returning rows in date order.
                                If Date.Compare(DateOperation, Date.Today.AddDays(BddMod.GetXml_KeyInteger(BddMod.XmlDocReference, Res.Text(1473716716), String.Empty))) > 0 Then
                                    Exit For
                                End If

                                ' Applies the movement amount to the running balance.
                                lAmountCurrent += CDec(drResult(Res.Text(1473718609)))

                                ' Records only the first point where the running balance falls
                                ' below the row's low limit; the MinValue check blocks later
                                ' overwrites. For example, with a start of 100, movements of −30
                                ' and −90, and a limit of 0, it records −20 at the second
                                ' movement.
                                If (Date.Compare(dtmResult_LimitLow, Date.MinValue) = 0) _
                                        AndAlso (lAmountCurrent < CInt(drCurrent(Res.Text(1473721972)))) Then
                                    lResult_LimitLow = lAmountCurrent
                                    dtmResult_LimitLow = CDate(drResult(Res.Text(1473721858)))
                                End If

                                ' Same first-crossing rule, using the first negative threshold
                                ' column.
                                If (Date.Compare(dtmResult_Alert_NegativeFirst, Date.MinValue) = 0) _
                                        AndAlso (lAmountCurrent < CInt(drCurrent(Res.Text(1473721983)))) Then
                                    lResult_Alert_NegativeFirst = lAmountCurrent
                                    dtmResult_Alert_NegativeFirst = CDate(drResult(Res.Text(1473721858)))
                                End If

                                ' The second threshold is tested the other way (>=) and is
                                ' disabled when it is 0. As with the others, only its first
                                ' crossing is kept.
                                If (Date.Compare(dtmResult_Alert_NegativeSecond, Date.MinValue) = 0) _
                                        AndAlso (CInt(drCurrent(Res.Text(1473721954))) <> 0) _
                                        AndAlso (lAmountCurrent >= CInt(drCurrent(Res.Text(1473721954)))) Then
                                    lResult_Alert_NegativeSecond = lAmountCurrent
                                    dtmResult_Alert_NegativeSecond = CDate(drResult(Res.Text(1473721858)))
                                End If

                            Next

                            BddMod.oDataSetMain.Tables.Remove(Res.Text(1473721902))

                            ' Only one crossing is stored, by priority: low limit first, then the
                            ' first threshold, then the second. The date columns stay DBNull when
                            ' nothing crossed.
                            If Date.Compare(dtmResult_LimitLow, Date.MinValue) <> 0 Then

                                drCurrent(Res.Text(1473718562)) = lResult_LimitLow
                                drCurrent(Res.Text(1473718576)) = dtmResult_LimitLow

                            ElseIf Date.Compare(dtmResult_Alert_NegativeFirst, Date.MinValue) <> 0 Then

                                drCurrent(Res.Text(1473718562)) = lResult_Alert_NegativeFirst
                                drCurrent(Res.Text(1473718576)) = dtmResult_Alert_NegativeFirst

                            ElseIf Date.Compare(dtmResult_Alert_NegativeSecond, Date.MinValue) <> 0 Then

                                drCurrent(Res.Text(1473718562)) = lResult_Alert_NegativeSecond
                                drCurrent(Res.Text(1473718576)) = dtmResult_Alert_NegativeSecond

                            End If

                    End Select

                Next

                ' Commits the computed values so the row states are clean before the second pass.
                BddMod.oDataSetMain.Tables(Res.Text(1473718755)).AcceptChanges() 'Maj des éléments modifiés
                ' The balance and currency lookup tables are no longer needed once every row has
                ' been computed.
                BddMod.oDataSetMain.Tables.Remove(Res.Text(1473718525))
                BddMod.oDataSetMain.Tables.Remove(Res.Text(1473718495))

                ' Second pass: each account yields up to two notifications. The first is based on
                ' the projected balance, the second on the dated crossing found by the period
                ' scan.
                For Each drAccountLast As DataRow In BddMod.oDataSetMain.Tables(Res.Text(1473718755)).Rows

                    Dim Notification_Alerte_Account As BddMod.NotificationAccountAlert = BddMod.NotificationAccountAlert.None

                    ' A MinValue date means neither a balance nor a TS date existed, so no balance
                    ' alert is raised.
                    If Date.Compare(CDate(drAccountLast(Res.Text(1473718746))), Date.MinValue) <> 0 Then
                        ' Same priority as the scan, applied to the projected total. For example,
                        ' −79.50 with a low limit of 0 gives Limit_Low before the other thresholds
                        ' are checked.
                        If CDbl(drAccountLast(Res.Text(1473718734))) < CInt(drAccountLast(Res.Text(1473721972))) Then
                            Notification_Alerte_Account = BddMod.NotificationAccountAlert.Limit_Low
                        Else
                            If CDbl(drAccountLast(Res.Text(1473718734))) < CInt(drAccountLast(Res.Text(1473721983))) Then
                                Notification_Alerte_Account = BddMod.NotificationAccountAlert.Negative_First
                            Else
                                If (CInt(drAccountLast(Res.Text(1473721954))) <> 0) AndAlso (CDbl(drAccountLast(Res.Text(1473718734))) >= CInt(drAccountLast(Res.Text(1473721954)))) Then
                                    Notification_Alerte_Account = BddMod.NotificationAccountAlert.Negative_Second
                                End If
                            End If
                        End If
                    End If

                    ' The message text, reused later for the date-based alert of the same row.
                    Dim strNotif_AlerteAccount As String = String.Empty

                    Select Case Notification_Alerte_Account

                        Case BddMod.NotificationAccountAlert.Limit_Low

                            eNotificationType = BddMod.NotificationType.BalanceTooLow
                            eNotificationCriticality = BddMod.Criticality.CriticalityHigh
                            eNotificationIcon = BddMod.NotificationIcon.NotificationIconAlert
                            ' The resource format string receives the decrypted, upper-cased value
                            ' of an encrypted column of the account row.
                            strNotif_AlerteAccount = String.Format(BddMod.oRM.GetString(Res.Text(1473721941)), _
                                                             oEncrypDat.DecryptData(drAccountLast(Res.Text(1473721921)).ToString).ToUpper)

                        Case BddMod.NotificationAccountAlert.Negative_First

                            eNotificationType = BddMod.NotificationType.BalanceNegativeFirst
                            eNotificationCriticality = BddMod.Criticality.CriticalityMedium
                            eNotificationIcon = BddMod.NotificationIcon.NotificationIconAlert
                            strNotif_AlerteAccount = String.Format(BddMod.oRM.GetString(Res.Text(1473721931)), _
                                                             oEncrypDat.DecryptData(drAccountLast(Res.Text(1473721921)).ToString).ToUpper)

                        Case BddMod.NotificationAccountAlert.Negative_Second

                            eNotificationType = BddMod.NotificationType.BalanceNegativeSecond
                            eNotificationCriticality = BddMod.Criticality.CriticalityLow
                            eNotificationIcon = BddMod.NotificationIcon.NotificationIconWarning
                            strNotif_AlerteAccount = String.Format(BddMod.oRM.GetString(Res.Text(1473722279)), _
                                                             oEncrypDat.DecryptData(drAccountLast(Res.Text(1473721921)).ToString).ToUpper)

                        Case BddMod.NotificationAccountAlert.None

                            ' With no alert, only the type is set. AddNotificationValue is still
                            ' called and receives None as the alert value.
                            eNotificationType = BddMod.NotificationType.BalanceTooLow

                    End Select


                    'Création notification
                    AddNotificationValue(drAccountLast, Notification_Alerte_Account, eNotificationType, eNotificationCriticality, _
                        eNotificationIcon, strNotif_AlerteAccount, dtmNotification, bHaveNotification, _
                        strNotificationSQL)

                    ' The date-based alert reads the crossing columns written by the period scan
                    ' instead of the projected balance.
                    Dim NotificationDate_CreditCard_Alert As BddMod.NotificationAccountAlert = BddMod.NotificationAccountAlert.None

                    Dim ts As TimeSpan

                    ' DBNull here, as for account and card types, leaves the alert at None and ts
                    ' at its default.
                    If drAccountLast(Res.Text(1473718576)) IsNot DBNull.Value Then
                        If Date.Compare(CDate(drAccountLast(Res.Text(1473718576))), Date.MinValue) <> 0 Then
                            If CDbl(drAccountLast(Res.Text(1473718562))) < CInt(drAccountLast(Res.Text(1473721972))) Then
                                NotificationDate_CreditCard_Alert = BddMod.NotificationAccountAlert.Limit_Low
                            Else
                                If CDbl(drAccountLast(Res.Text(1473718562))) < CInt(drAccountLast(Res.Text(1473721983))) Then
                                    NotificationDate_CreditCard_Alert = BddMod.NotificationAccountAlert.Negative_First
                                Else
                                    If (CInt(drAccountLast(Res.Text(1473721954))) <> 0) AndAlso (CDbl(drAccountLast(Res.Text(1473718562))) >= CInt(drAccountLast(Res.Text(1473721954)))) Then
                                        NotificationDate_CreditCard_Alert = BddMod.NotificationAccountAlert.Negative_Second
                                    End If
                                End If
                            End If

                            ' The two alerts are compared by their enum values. When the balance
                            ' alert exists and the date alert's value is equal or greater, the
                            ' date alert is dropped, so a row does not get both.
                            If Notification_Alerte_Account <> BddMod.NotificationAccountAlert.None Then
                                If CInt(NotificationDate_CreditCard_Alert) >= CInt(Notification_Alerte_Account) Then _
                                    NotificationDate_CreditCard_Alert = BddMod.NotificationAccountAlert.None
                            End If

                            ' Days from today to the crossing date. For example, a crossing five
                            ' days ahead gives ts.Days = 5, which is passed to the message format.
                            ts = CDate(drAccountLast(Res.Text(1473718576))) - Date.Today
                        End If
                    End If

                    Select Case NotificationDate_CreditCard_Alert

                        Case BddMod.NotificationAccountAlert.Limit_Low

                            eNotificationType = BddMod.NotificationType.NotifTooLowByDate
                            eNotificationCriticality = BddMod.Criticality.CriticalityHigh
                            eNotificationIcon = BddMod.NotificationIcon.NotificationIconAlert
                            ' The format receives the decrypted account value and the number of
                            ' days until the crossing.
                            strNotif_AlerteAccount = String.Format(BddMod.oRM.GetString(Res.Text(1473722259)), _
                                                             oEncrypDat.DecryptData(drAccountLast(Res.Text(1473721921)).ToString).ToUpper, _
                                                             ts.Days)

                        Case BddMod.NotificationAccountAlert.Negative_First

                            eNotificationType = BddMod.NotificationType.NotifNegativeFirstByDate
                            eNotificationCriticality = BddMod.Criticality.CriticalityMedium
                            eNotificationIcon = BddMod.NotificationIcon.NotificationIconAlert
                            strNotif_AlerteAccount = String.Format(BddMod.oRM.GetString(Res.Text(1473722356)), _
                                                             oEncrypDat.DecryptData(drAccountLast(Res.Text(1473721921)).ToString).ToUpper, _
                                                             ts.Days)

                        Case BddMod.NotificationAccountAlert.Negative_Second

                            eNotificationType = BddMod.NotificationType.NotifNegativeSecondByDate
                            eNotificationCriticality = BddMod.Criticality.CriticalityLow
                            eNotificationIcon = BddMod.NotificationIcon.NotificationIconWarning
                            strNotif_AlerteAccount = String.Format(BddMod.oRM.GetString(Res.Text(1473722349)), _
                                                             oEncrypDat.DecryptData(drAccountLast(Res.Text(1473721921)).ToString).ToUpper, _
                                                             ts.Days)

                        Case BddMod.NotificationAccountAlert.None

                            ' As in the first alert, None only resets the type before
                            ' AddNotificationValue is called.
                            eNotificationType = BddMod.NotificationType.NotifTooLowByDate

                    End Select


                    'Création notification
                    AddNotificationValue(drAccountLast, NotificationDate_CreditCard_Alert, eNotificationType, eNotificationCriticality, _
                        eNotificationIcon, strNotif_AlerteAccount, dtmNotification, bHaveNotification, _
                        strNotificationSQL)

                Next

                ' Removes the account table once both alerts have been built for every row.
                BddMod.oDataSetMain.Tables.Remove(Res.Text(1473718755))

            End If 'Recalcul de la table des soldes des comptes espèces

            '----------------------------------------------------------------------------
            'Notification de non impayés
            '----------------------------------------------------------------------------
            If BddMod.GetXml_KeyBoolean(BddMod.XmlDocReference, Res.Text(1473716683), String.Empty) _
            AndAlso oSelectedHolder.iIdHolder <> 0 Then

                'Requêtes
                strRequest = Res.Text(1473722310) & AppGlobal.CurrentConnection() & Res.Text(1473719264) & oSelectedHolder.iIdHolder & _
                    Res.Text(1473721526) & 1 & Res.Text(1473721512)
                ' Loads the rows for this holder into a temporary table, which is removed after
                ' the loop.
                BddMod.LoadTableBddInTableDts(Res.Text(1473721559), strRequest, BddMod.oConnection, BddMod.oDataSetMain, Nothing)

                ' Each row gets its own decryption object, whose second key is derived from the
                ' row's id column, so rows cannot share one instance.
                For Each drCurrent As DataRow In BddMod.oDataSetMain.Tables(Res.Text(1473721559)).Rows

                    'Création objet de cryptage
                    Dim oEncrypDatForID As EncryptData = New EncryptData( _
                        BddMod.Get_StringId(0, Integer.MaxValue), _
                        BddMod.Get_StringId(CInt(drCurrent(Res.Text(1473719381))), Integer.MaxValue))

                    Try
                        ' A value that fails to decrypt is replaced with a resource message
                        ' instead of aborting the whole pass.
                        drCurrent(Res.Text(1473721548)) = oEncrypDatForID.DecryptData(drCurrent(Res.Text(1473721548)).ToString)
                    Catch ex As Exception
                        drCurrent(Res.Text(1473721548)) = BddMod.oRM.GetString(Res.Text(1473721398))
                    End Try

                    ' The second encrypted column is optional, so decryption is attempted only
                    ' when it is not DBNull.
                    If drCurrent(Res.Text(1473721377)) IsNot DBNull.Value Then
                        Try
                            drCurrent(Res.Text(1473721377)) = oEncrypDatForID.DecryptData(drCurrent(Res.Text(1473721377)).ToString)
                        Catch ex As Exception
                            drCurrent(Res.Text(1473721377)) = BddMod.oRM.GetString(Res.Text(1473721398))
                        End Try
                    End If

                    'Création notification
                    AddNotificationEvolIdea(drCurrent, dtmNotification, bHaveNotification, strNotificationSQL)

                Next

                ' Drops the temporary table after every row has been handed to
                ' AddNotificationEvolIdea.
                BddMod.oDataSetMain.Tables.Remove(Res.Text(1473721559))

            End If 'Notification de non impayés

            '----------------------------------------------------------------------------
            'Notification de prélèvements compte courant
            '----------------------------------------------------------------------------
            If BddMod.GetXml_KeyBoolean(BddMod.XmlDocReference, Res.Text(1473716515), String.Empty) _
            AndAlso oSelectedHolder.iIdHolder <> 0 Then

                ' Becomes True only when the default payment method for the loaded accounts
                ' resolves to SelectionAccount.
                Dim bHasPrelevementAuto As Boolean = False

                'Requêtes
                strRequest = Res.Text(1473721387) & AppGlobal.CurrentConnection() & Res.Text(1473719264) & oSelectedHolder.iIdHolder & _
                    Res.Text(1473719257) & BddMod.Get_BoolToSQL(False) & _
                    Res.Text(1473721846) & 2 & Res.Text(1473721832) & 4 & _
                    Res.Text(1473721832) & 5 & Res.Text(1473720134)
                ' Loads the holder's accounts filtered by the listed type codes. Their ids then
                ' build the WHERE clause used by the next call.
                BddMod.LoadTableBddInTableDts(Res.Text(1473721808), strRequest, BddMod.oConnection, BddMod.oDataSetMain, Nothing)

                'Déterminer s'il y a des prélèvements
                Dim sRequestAttribute As String = _
                    BddMod.Get_SQLWhereFromDataTable(Res.Text(1473718484), Res.Text(1473721808), BddMod.oDataSetMain, True)
                ' Reads the default payment setting for those accounts. Only SelectionAccount
                ' enables the reminder.
                If BddMod.Get_TSOPaymentDefault(sRequestAttribute, 0) = BddMod.TSPayment.SelectionAccount Then
                    bHasPrelevementAuto = True
                End If

                If bHasPrelevementAuto Then

                    Dim dtmToday As Date = Date.Today
                    ' The first day of the current month is the starting point for finding the
                    ' actual debit date.
                    Dim dtmPrevLimit As Date = New Date(dtmToday.Year, dtmToday.Month, 1)
                    Dim dtmRealDebit As Date

                    ' dtmRealDebit is read right after this call, so Get_DateDelayed must fill it.
                    BddMod.Get_DateDelayed(dtmPrevLimit, dtmRealDebit)

                    ' The window opens the configured number of days before the actual debit. For
                    ' example, with debit day D and a setting of 5, it opens on D−5.
                    Dim DateTo_Notification As Date = dtmRealDebit.AddDays(-BddMod.GetXml_KeyInteger(BddMod.XmlDocReference, Res.Text(1473716481), String.Empty))

                    Dim DateFrom_Notification As Date = dtmRealDebit

                    'Création de la notification
                    If (Date.Compare(dtmToday, DateTo_Notification) >= 0) AndAlso (Date.Compare(dtmToday, DateFrom_Notification) <= 0) Then

                        ' Because the window spans exactly the configured days, tsDifference.Days
                        ' equals that setting. A reminder is created only when today falls inside
                        ' the window, bounds included.
                        Dim tsDifference As TimeSpan = DateFrom_Notification - DateTo_Notification
                        SchedulerEP_Logon(dtmRealDebit, tsDifference.Days, dtmNotification, bHaveNotification, strNotificationSQL)

                    End If

                End If

            End If 'Notification de prélèvements compte courant

            '----------------------------------------------------------------------------
            'Notification d'actualisation des devises et prix le jour J
            '----------------------------------------------------------------------------
            If BddMod.GetXml_KeyBoolean(BddMod.XmlDocReference, Res.Text(1473716583), String.Empty) Then

                ' Used only to check whether the import process is already running.
                Dim cs As New GesFineClass.ComSystem

                Dim bProcessImportAlreadyLaunch As Boolean = _
                    cs.ExistProcess(Res.Text(1473721802))

                ' The automatic import and split run only when no import process is running and
                ' the last split date is before today.
                If bProcessImportAlreadyLaunch = False AndAlso Date.Compare(HolderInfo.Get_DateSplitLast(), Date.Today) < 0 Then

                    'Importation automatique des devises et des prix
                    Dim _oStatusImport As BddMod.StatutImport = _
                        BddMod.Get_StatusImport(BddMod.oConnection, BddMod.oDataSetMain)

                    ' The currency import is skipped when the import status already reports a data
                    ' or currency import.
                    If _oStatusImport.bImportData = False AndAlso _
                        _oStatusImport.bImportCurrency = False Then

                        BddMod.ImportCurrencyValue(Nothing, Nothing, Nothing, Nothing, Nothing, _
                            0, True, False, bImportCurrencyPriceToday, _
                            BddMod.oConnection, BddMod.oDataSetMain, Nothing, False)

                    End If

                    ' The price import follows the same rule, using the data and price flags.
                    If _oStatusImport.bImportData = False AndAlso _
                        _oStatusImport.bImportPrice = False Then

                        BddMod.ImportPriceValue(Nothing, Nothing, Nothing, Nothing, Nothing, _
                            0, True, False, bImportCurrencyPriceToday, _
                            BddMod.oConnection, BddMod.oDataSetMain, True, False)

                    End If

                    ' The date is stamped only when the import was not the current-day variant. A
                    ' current-day import leaves it unchanged, so the next call repeats the import.
                    If bImportCurrencyPriceToday = False Then
                        HolderInfo.Set_DateSplitLast(Date.Today)
                    End If

                    'Mode mise à jour automatique active
                    HolderInfo.AutoUpdate(True)

                    'Recalcul fractionnement de la séquence
                    BddMod.Get_Split()

                    'Recalcul fractionnement de la séquence effectuer
                    HolderInfo.SplitPending(False)

                End If

                'La mise à jour auto des devises et des prix est active
                If bProcessImportAlreadyLaunch Then

                    'Requêtes
                    strRequest = Res.Text(1473721636)
                    ' With an import process running, the live table is reloaded here. Two object
                    ' columns are added to carry the parsed alert lists between steps.
                    BddMod.LoadTableBddInTableDts(Res.Text(1473721624), strRequest, _
                        BddMod.oConnection, BddMod.oDataSetMain, Nothing)
                    'Je définis deux colonnes d'échange de données de mise à jour
                    BddMod.oDataSetMain.Tables(Res.Text(1473721624)).Columns.Add(Res.Text(1473721615), GetType(Object))
                    ' The second added column is not filled in this method.
                    BddMod.oDataSetMain.Tables(Res.Text(1473721624)).Columns.Add(Res.Text(1473721714), GetType(Object))

                    ' Keying on the id column lets other code find live rows by id.
                    BddMod.oDataSetMain.Tables(Res.Text(1473721624)).PrimaryKey = _
                            New DataColumn() {BddMod.oDataSetMain.Tables(Res.Text(1473721624)).Columns(Res.Text(1473722040))}

                    'Définition du format culturel USA, nécessaire pour convertir
                    Thread.CurrentThread.CurrentCulture = CultureInfo.InvariantCulture

                    ' Each row's alert text is split into alerts, and each alert into fields. The
                    ' fields are, in order: id, signal, growth, threshold, period, begin date and
                    ' end date.
                    For Each drCurrency As DataRow In BddMod.oDataSetMain.Tables(Res.Text(1473721624)).Rows

                        If drCurrency(Res.Text(1473721702)) IsNot DBNull.Value Then

                            'Création de la collection d'alertes live
                            Dim arrayLiveAlert As New ArrayList()

                            'Séparation des alertes live les unes des autres
                            Dim arrayAlertLive As String() = _
                                Split(drCurrency(Res.Text(1473721702)).ToString, Res.Text(1473721706), -1, CompareMethod.Binary)

                            ' Every alert must have at least seven fields, or indexing throws and
                            ' the outer Catch reports it.
                            For I As Integer = 0 To arrayAlertLive.Length - 1

                                'Séparation des éléments de la classe SecurityLiveAlert
                                Dim arrayTripleItem As String() = _
                                    Split(arrayAlertLive(I), Res.Text(1473719419), -1, CompareMethod.Binary)

                                Dim dclSecurityLiveAlert As BddMod.SecurityLiveAlert

                                dclSecurityLiveAlert.iIdAlert = _
                                    CInt(arrayTripleItem(0))
                                dclSecurityLiveAlert.oSASignal = _
                                    CType(CInt(arrayTripleItem(1)), BddMod.SASignal)
                                dclSecurityLiveAlert.oPGrowth = _
                                    CType(CInt(arrayTripleItem(2)), BddMod.PGrowth)
                                ' Parsed while the invariant culture is active, so the threshold's
                                ' decimal separator does not depend on the user's settings.
                                dclSecurityLiveAlert.dcThreshold = _
                                    CDec(arrayTripleItem(3))
                                dclSecurityLiveAlert.iPeriod = _
                                    CInt(arrayTripleItem(4))

                                ' A resource marker in place of a date means no begin date, stored
                                ' as Nothing (MinValue).
                                If arrayTripleItem(5) <> Res.Text(1473721682) Then
                                    dclSecurityLiveAlert.dDateBegin = _
                                        BddMod.FormatDate_BddToDate(arrayTripleItem(5))
                                Else
                                    dclSecurityLiveAlert.dDateBegin = Nothing
                                End If

                                ' Same marker rule for the end date.
                                If arrayTripleItem(6) <> Res.Text(1473721682) Then
                                    dclSecurityLiveAlert.dDateEnd = _
                                        BddMod.FormatDate_BddToDate(arrayTripleItem(6))
                                Else
                                    dclSecurityLiveAlert.dDateEnd = Nothing
                                End If

                                arrayLiveAlert.Add(dclSecurityLiveAlert)

                            Next

                            ' The parsed list is stored in the added object column. The alert loop
                            ' after this branch reads it back.
                            drCurrency(Res.Text(1473721615)) = arrayLiveAlert

                        End If

                    Next

                    'Rétablissement du format culturel courant
                    Thread.CurrentThread.CurrentCulture = oCultureReference

                    'Maj des éléments modifiés
                    BddMod.oDataSetMain.Tables(Res.Text(1473721624)).AcceptChanges()

                    ' Re-enables automatic updating, and flags a pending split for the next call
                    ' without the import process.
                    HolderInfo.AutoUpdate(True) 'Mode mise à jour automatique active

                    HolderInfo.SplitPending(True) 'Recalcul fractionnement de la séquence effectuer

                Else

                    ' A split flagged while the import process was running is computed now, then
                    ' cleared.
                    If HolderInfo.SplitPending() Then
                        'Recalcul fractionnement de la séquence
                        BddMod.Get_Split()
                        HolderInfo.SplitPending(False)
                    End If

                    ' OrElse means ImportPriceLive_Update is called only when the live table
                    ' already exists. A missing table always triggers the live price import.
                    If BddMod.oDataSetMain.Tables(Res.Text(1473721624)) Is Nothing _
                            OrElse ImportPriceLive_Update() Then
                        'Maj des cours live
                        Dim bAutoUpdate As Boolean = HolderInfo.AutoUpdate()
                        ' The main dataset is passed twice, along with one of its tables and the
                        ' current auto-update flag.
                        BddMod.ImportPriceLive(Nothing, Nothing, Nothing, Nothing, Nothing, _
                            0, True, False, bImportCurrencyPriceToday, _
                            BddMod.oConnection, BddMod.oDataSetMain, BddMod.oDataSetMain, _
                            BddMod.oDataSetMain.Tables(Res.Text(1473721669)), bAutoUpdate, False, False)
                        ' Whatever value bAutoUpdate holds after the call is written back to
                        ' HolderInfo.
                        HolderInfo.AutoUpdate(bAutoUpdate)
                    End If

                End If

                'Récupération des alertes directement dans la table des Live
                For Each drCurrency As DataRow In BddMod.oDataSetMain.Tables(Res.Text(1473721624)).Rows

                    ' Deleted rows and rows without a parsed alert list are skipped before the
                    ' cast to ArrayList.
                    If drCurrency.RowState <> DataRowState.Deleted AndAlso _
                        drCurrency(Res.Text(1473721615)) IsNot DBNull.Value Then

                        Dim arrayLiveAlert As ArrayList = _
                            CType(drCurrency(Res.Text(1473721615)), ArrayList)

                        For I As Integer = 0 To arrayLiveAlert.Count - 1

                            Dim oSecurityLiveAlert As BddMod.SecurityLiveAlert = _
                                CType(arrayLiveAlert.Item(I), BddMod.SecurityLiveAlert)

                            ' Each parsed alert is evaluated against its live row by reassurance,
                            ' which adds to the shared SQL and flag.
                            reassurance(drCurrency, oSecurityLiveAlert, dtmNotification, bHaveNotification, strNotificationSQL)

                        Next

                    End If

                Next

                'Notifications utilisant les courbes expertés 
                '---------------------------------------------------------------------------------
                If oSelectedHolder.iIdHolder <> 0 Then

                    ' Selects TS rows with a filter built from a resource string and 100. Their id
                    ' values build the IN-style condition for the live table.
                    Dim drsPercentExpo() As DataRow = _
                        BddMod.oDataSetMain.Tables(Res.Text(1473719616)) _
                            .Select(Res.Text(1473721675) & 100)
                    'Recherche toutes les valeurs de la ligne courante ayant un signal exploitable
                    Dim strRequestIn As String = BddMod.Get_SQLWhereFromDataRow(Res.Text(1473722040), drsPercentExpo, False)

                    ' When no rows matched, the filter text stays empty and the curve check is
                    ' skipped.
                    If strRequestIn <> String.Empty Then

                        Dim drsCurrencyLive() As DataRow = _
                             BddMod.oDataSetMain.Tables(Res.Text(1473721624)) _
                                    .Select(Res.Text(1473721007) & strRequestIn & Res.Text(1473719487), _
                                            Res.Text(1473720991))

                        For Each drCurrency As DataRow In drsCurrencyLive

                            ' ExceedMore receives each matching live row, in the sort order given
                            ' to Select.
                            ExceedMore(drCurrency, dtmNotification, bHaveNotification, strNotificationSQL)

                        Next

                    End If

                End If

            End If 'Notification de d'actualisation des devises et prix le jour J

            'Nettoyage matériel
            BddMod.oDataSetMain.Tables.Remove(Res.Text(1473719616))

            'Création de la notification en BDD
            '------------------------------------------------------------------------
            If strNotificationSQL <> String.Empty Then
                ' All SQL gathered from the helpers runs in a single call.
                BddMod.ExecuteSQLNonQuery(strNotificationSQL, BddMod.oConnection, True, True, False, Nothing, String.Empty)
            End If

            'Présence d'au moins une notification
            If bHaveNotification Then
                ' True whenever any helper left the flag set, even if no SQL was produced.
                Return True
            End If

            Return False

        Catch ex As Exception

            'Rétablissement du format culturel courant
            Thread.CurrentThread.CurrentCulture = oCultureReference

            ' The message and stack trace are shown in a dialog. The function then returns False,
            ' so the caller treats the pass as having no notifications.
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace,
                Res.Text(1473716356),
                System.Windows.Forms.MessageBoxButtons.OK,
                System.Windows.Forms.MessageBoxIcon.None,
                System.Windows.Forms.MessageBoxDefaultButton.Button1,
                System.Windows.Forms.FormStartPosition.CenterScreen)

            Return False

        End Try

    End Function

#End Region

End Class
