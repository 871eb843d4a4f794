' Records account-alert and idea notifications both in the database table Tnotification and in the
' in-memory table cTnotificationPeriodVerify of oDataSetMain. AddNotificationValue and
' AddNotificationEvolIdea look for a matching in-memory notification stamped today or later, then
' create one, update the match or, for account alerts, delete the matches. Creation calls
' AddNotificationGeneric, which inserts the database row and reads its id back, then
' AddNotificationInMemory, which needs that id to mirror the row. Updates and deletes change only
' in-memory rows; the matching SQL is appended to the caller's stLogNoti and blNewNoti is raised.
Option Explicit On
Imports System.Data.SQLite
Imports GesFineClass
Imports GesFineBdd.BddMod
Imports GesFineMsg.MsgMod
Imports GesFineNotify.MainMod
Imports GesFineNotify.EvoluMod

Partial Public Class F_Main
    Inherits System.Windows.Forms.Form

#Region "Attributes"

    Private oHolderInfo As Holder

#End Region

#Region "Private functions and sub"

    ''' <summary>
    ''' Inserts one notification into Tnotification and returns its new id, found by re-reading rows
    ''' with the same holder and reference; returns 0 when nothing is found or anything fails.
    ''' </summary>
    Private Function AddNotificationGeneric(ByVal e As Notification) As Integer

        Dim stIdHolder As String
        Dim stValueReference As String

        Dim stSQL As String
        Dim stWhere As String
        Dim iIdExistent As Integer

        Try

            ' A holder id of 0 is written as a NULL id_holder, meaning the notification belongs to
            ' no holder.
            If e.iIdHolder = 0 Then
                stIdHolder = Constants.cNullNumeric
            Else
                stIdHolder = e.iIdHolder.ToString
            End If

            ' A reference value of 0 is stored as NULL, so a real amount of zero and no amount are
            ' stored the same way.
            If e.dcValueReference = 0 Then
                stValueReference = Constants.cNullNumeric
            Else
                ' Invariant culture keeps the decimal point a dot, e.g. 1234.5 and not "1234,5",
                ' which would read as two values inside the VALUES list.
                stValueReference = e.dcValueReference.ToString(System.Globalization.CultureInfo.InvariantCulture)
            End If

            ' Title and text pass through SQLQuoteSecure because they are the only free text in
            ' the statement; enum fields go in as their integer values and dates through the
            ' FormatDate helpers.
            stSQL = "INSERT INTO Tnotification " & _
                           "(id_holder,id_reference,date_reference,value_reference,type,criticality,icon,title,text,time,already_show) " & _
                    "VALUES (" & stIdHolder & ", " & _
                                 e.iIdReference.ToString & ", '" & _
                                 FormatDate_DateToBdd(e.dDateReference) & "', " & _
                                 stValueReference & ", " & _
                                 CStr(e.oType) & ", " & _
                                 CStr(e.oCriticality) & ", " & _
                                 CStr(e.oIcon) & ", '" & _
                                 SQLQuoteSecure(e.stTitle) & "', '" & _
                                 SQLQuoteSecure(e.stText) & "', '" & _
                                 FormatDate_TimeToBdd(e.dTime) & "', " & _
                                 CStr(e.oAlreadyShow) & ")"

            ExecuteSQLNonQuery(stSQL, oConnection, True, True, False, Nothing, String.Empty)

            'REcuperer l'identifiant de la notification créée


            If stIdHolder = Constants.cNullNumeric Then
                ' SQL "= NULL" never matches, so a holder-less notification must be looked up with
                ' IS NULL.
                stWhere = "id_holder IS NULL AND id_reference = " & e.iIdReference.ToString
            Else
                stWhere = "id_holder = " & stIdHolder & " AND id_reference = " & e.iIdReference.ToString
            End If

            ' Matching rows are ordered by id, newest first, so the row just inserted comes first
            ' and its id is returned.
            stSQL = "SELECT * " & _
                    "FROM Tnotification " & _
                    "WHERE " & stWhere & _
                    " ORDER BY id DESC"

            ' The result is loaded as a temporary table named cTnotification inside the shared
            ' oDataSetMain.
            LoadTableBddInTableDts(Constants.cTnotification, stSQL, oConnection, oDataSetMain, Nothing)

            iIdExistent = 0
            ' No matching row, or a NULL id, leaves the result at 0, the same value returned on
            ' error, so callers cannot tell the two apart.
            If oDataSetMain.Tables(Constants.cTnotification).Rows.Count > 0 Then
                If oDataSetMain.Tables(Constants.cTnotification).Rows(0)("id") IsNot DBNull.Value Then
                    iIdExistent = oDataSetMain.Tables(Constants.cTnotification).Rows(0)("id")
                End If
            End If

            ' The temporary table is dropped right after reading so it does not stay in
            ' oDataSetMain between calls.
            oDataSetMain.Tables.Remove(Constants.cTnotification)

            AddNotificationGeneric = iIdExistent

        Catch ex As Exception
            ' On any exception the error is shown and 0 is returned; the INSERT may already have
            ' run by then.
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, "Erreur", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, FormStartPosition.CenterScreen)
            AddNotificationGeneric = 0
        End Try

    End Function

    ''' <summary>
    ''' Mirrors a notification already written to the database as a row of the in-memory table
    ''' cTnotificationPeriodVerify, which the Add* methods search for today's notifications.
    ''' </summary>
    Private Sub AddNotificationInMemory(ByVal e As Notification)

        Dim oNewRow As DataRow

        Try

            oNewRow = oDataSetMain.Tables(Constants.cTnotificationPeriodVerify).NewRow

            ' iIdNotification must already hold the id returned by AddNotificationGeneric,
            ' otherwise the in-memory row carries 0.
            oNewRow(cFieldId) = e.iIdNotification

            ' Only a positive holder id is kept; zero or below becomes NULL, matching the "IS
            ' NULL" filter used when no holder is selected.
            If e.iIdHolder > 0 Then
                oNewRow(cFieldNotificationIdHolder) = e.iIdHolder
            Else
                oNewRow(cFieldNotificationIdHolder) = DBNull.Value
            End If

            ' Same rule as the database insert: a zero reference value is kept as NULL.
            If e.dcValueReference = 0 Then
                oNewRow(cFieldNotificationValueReference) = DBNull.Value
            Else
                oNewRow(cFieldNotificationValueReference) = e.dcValueReference
            End If

            oNewRow(cFieldNotificationIdReference) = e.iIdReference
            oNewRow(cFieldNotificationDateReference) = e.dDateReference
            ' The growth value is kept only in memory; the database INSERT has no column for it.
            oNewRow(cFieldNotificationGrowth) = e.oGrowth
            oNewRow(cFieldNotificationType) = CInt(e.oType)
            oNewRow(cFieldNotificationCriticality) = CInt(e.oCriticality)
            oNewRow(cFieldNotificationIcon) = CInt(e.oIcon)
            oNewRow(cFieldNotificationTitle) = e.stTitle
            oNewRow(cFieldNotificationText) = e.stText
            oNewRow(cFieldNotificationTime) = e.dTime
            oNewRow(cFieldNotificationAlreadyShow) = CInt(e.oAlreadyShow)

            ' Inserting at index 0 puts the newest notification at the top of the table.
            oDataSetMain.Tables(Constants.cTnotificationPeriodVerify).Rows.InsertAt(oNewRow, 0)
            ' AcceptChanges marks the row Unchanged, so it is not treated as a pending addition;
            ' the database row already exists.
            oDataSetMain.Tables(Constants.cTnotificationPeriodVerify).AcceptChanges()

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, "Erreur", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, FormStartPosition.CenterScreen)
        End Try

    End Sub

    ''' <summary>
    ''' Creates, refreshes or deletes the account-alert notification for one account row e, for the
    ''' selected holder, working on the in-memory table and logging any UPDATE or DELETE SQL into
    ''' stLogNoti.
    ''' </summary>
    Private Sub AddNotificationValue(ByVal e As DataRow, ByVal eNotiAccountAlert As NotificationAccountAlert, ByVal oNoType As NotificationType, ByVal oCrit As Criticality, ByVal oIcon As NotificationIcon, ByVal stTitle As String, ByVal dNow As Date, ByRef blNewNoti As Boolean, ByRef stLogNoti As String)

        Dim dValRef As Decimal
        Dim dDatRef As Date
        Dim blExist As Boolean
        Dim oNotiSEL() As DataRow
        Dim stSelect As String
        Dim iTmp As Integer
        Dim dcAmountNotif As Decimal
        Dim oEncryption As EncryptData
        Dim stNotifText() As String
        Dim stNotifComplete As String
        Dim oNotiRead As Notification
        Dim dcOldValueReference As Decimal

        Try

            stSelect = String.Empty
            blExist = False
            ' The notification type decides which account columns give the reference amount and
            ' date; blExist stays False when the account has no such event.
            Select Case oNoType
                Case NotificationType.AccountAlert_Debt_WarningBeforeDueDate, _
                     NotificationType.AccountAlert_DebtCard_WarningBeforeDueDate, _
                     NotificationType.AccountAlert_LoanRevolving_WarningBeforeDueDate
                    ' A last due date equal to Date.MinValue means no due date is known, so no
                    ' due-date warning is raised.
                    If CDate(e(cFieldAccountFU_LastDueDate)) <> Date.MinValue Then
                        dValRef = e(cFieldAccountFU_LastAmountDue)
                        dDatRef = e(cFieldAccountFU_LastDueDate)
                        blExist = True
                    End If

                    ' The three sibling due-date types are searched together, so a debt, card or
                    ' revolving warning for the same account counts as one notification.
                    stSelect = " AND type IN (" & CStr(NotificationType.AccountAlert_Debt_WarningBeforeDueDate) & _
                               ", " & CStr(NotificationType.AccountAlert_DebtCard_WarningBeforeDueDate) & _
                               ", " & CStr(NotificationType.AccountAlert_LoanRevolving_WarningBeforeDueDate) & ")"

                Case NotificationType.AccountAlert_Debt_Overdrawn, _
                     NotificationType.AccountAlert_DebtCard_Overdrawn, _
                     NotificationType.AccountAlert_LoanRevolving_Overdrawn
                    ' The overdrawn column must be neither NULL nor Date.MinValue; the reference
                    ' date is then the last consultation date, not the overdrawn date.
                    If e(cFieldAccountFU_Overdrawn) IsNot DBNull.Value Then
                        If CDate(e(cFieldAccountFU_Overdrawn)) <> Date.MinValue Then
                            dValRef = e(cFieldAccountFU_LastAmountOverdrawn)
                            dDatRef = e(cFieldAccountFU_OverdrawnLastConsultation)
                            blExist = True
                        End If
                    End If

                    stSelect = " AND type IN (" & CStr(NotificationType.AccountAlert_Debt_Overdrawn) & _
                               ", " & CStr(NotificationType.AccountAlert_DebtCard_Overdrawn) & _
                               ", " & CStr(NotificationType.AccountAlert_LoanRevolving_Overdrawn) & ")"

            End Select


            With oDataSetMain.Tables(Constants.cTnotificationPeriodVerify)
                ' Example: holder 7, account 42 gives "id_holder = 7 AND type IN (...) AND
                ' id_reference = 42 AND time >= today"; with no holder the filter uses "id_holder
                ' IS NULL". For any other type stSelect is empty, so every type for the account
                ' matches and blExist stays False.
                oNotiSEL = .Select("id_holder" & If(oSelectedHolder.iIdHolder > 0, " = " & oSelectedHolder.iIdHolder, " IS NULL") & stSelect & _
                                   " AND id_reference = " & CInt(e(cFieldAccountID)) & _
                                   " AND time >= '" & FormatDate_DateToBdd(Date.Today) & "'")
            End With

            Select Case eNotiAccountAlert
                Case NotificationAccountAlert.Delete

                    ' Deleting removes every match from memory and logs one DELETE per id; with no
                    ' match nothing happens and blNewNoti is untouched.
                    If oNotiSEL.Length > 0 Then
                        For iTmp = 0 To oNotiSEL.Length - 1
                            stLogNoti &= System.Environment.NewLine & "DELETE FROM Tnotification WHERE id = " & CInt(oNotiSEL(iTmp)(cFieldId)) & Constants.cRB
                            oNotiSEL(iTmp).Delete()
                        Next
                        oDataSetMain.Tables(Constants.cTnotificationPeriodVerify).AcceptChanges()
                        ' A removal also counts as a change for the caller, and the sub ends here.
                        blNewNoti = True
                        Exit Sub
                    End If

                Case Else
                    'La notification ne doit être considérée que si il n'y a pas déjà d'autre pour cette évolution

                    If blExist = True Then

                        oEncryption = New EncryptData(Get_StringId(0, Int32.MaxValue), Get_StringId(0, Int32.MaxValue))

                        'Normalment en évolutif, le montant n'a pas autorisation d'etre comparé dans le temps
                        'c'est pour cela qu'il n'est pas mis dans la comparaison ci-dessous (ni ecart)

                        Select Case oCrit
                            ' Criticality picks the threshold column shown in the text; any other
                            ' criticality leaves the amount at 0.
                            Case Criticality.Information
                                dcAmountNotif = e(cFieldNotificationAmountInfo)
                            Case Criticality.Important
                                dcAmountNotif = e(cFieldNotificationAmountWarning)
                            Case Criticality.Vigilance
                                dcAmountNotif = e(cFieldNotificationAmountVigilance)
                        End Select

                        ' Two labels are built for the two text lines, and both go through
                        ' PadnTextOrNumeric together before being joined.
                        ReDim stNotifText(1)
                        stNotifText(0) = "Notification" & SpaceEx(1) & oRM.GetString("Maturity") & SpaceEx(1) & ":"
                        stNotifText(1) = "Notification" & SpaceEx(1) & oRM.GetString("MaturityBis") & SpaceEx(1) & ":"

                        PadnTextOrNumeric(stNotifText, False, False)

                        ' First line: the MaturityBis label, the reference amount with currency
                        ' symbol, the DueDaBis word and the reference date; second line: the
                        ' Maturity label and the threshold amount.
                        stNotifComplete = stNotifText(1) & _
                                          SpaceEx(2) & FormatNumber_Transaction(dValRef, CInt(e(cFieldDevise)), CInt(e(cFieldNade)), True, False) & _
                                          SpaceEx(1) & e(cFieldDevise_Symbol).ToString & _
                                          SpaceEx(2) & oRM.GetString("DueDaBis") & _
                                          SpaceEx(2) & dDatRef.ToShortDateString & _
                                          System.Environment.NewLine & stNotifText(0) & _
                                          SpaceEx(2) & FormatNumber_Transaction(dcAmountNotif, CInt(e(cFieldDevise)), CInt(e(cFieldNade)), True, False) & _
                                          SpaceEx(1) & e(cFieldDevise_Symbol).ToString

                        If oNotiSEL.Length = 0 Then
                            'Il n'y a pas de notification pour cette evolution --> On la crée

                            oNotiRead = New Notification

                            oNotiRead.iIdHolder = oSelectedHolder.iIdHolder
                            oNotiRead.iIdReference = CInt(e(cFieldAccountID))
                            oNotiRead.dcValueReference = dValRef
                            oNotiRead.oGrowth = PGrowth.NoApplicable
                            oNotiRead.oType = oNoType
                            oNotiRead.oCriticality = oCrit
                            oNotiRead.oIcon = oIcon
                            oNotiRead.stTitle = stTitle
                            oNotiRead.stText = stNotifComplete
                            oNotiRead.dDateReference = dDatRef
                            oNotiRead.dTime = dNow
                            oNotiRead.oAlreadyShow = Nothing
                            ' The database insert runs first because the in-memory row needs the
                            ' id it returns.
                            oNotiRead.iIdNotification = AddNotificationGeneric(oNotiRead)
                            AddNotificationInMemory(oNotiRead)

                            blNewNoti = True

                        Else
                            'Il faut comparer la date et le montant par rapport à ce qui existe
                            'si ce n'est pas cohérent (pas la meme date ou le meme montant) --> il faut la mettre à jour

                            dcOldValueReference = 0
                            ' A NULL stored value reads as 0, the same convention used when
                            ' saving, so an unchanged zero amount compares equal.
                            If oNotiSEL(0)(cFieldNotificationValueReference) IsNot DBNull.Value Then
                                dcOldValueReference = oNotiSEL(0)(cFieldNotificationValueReference)
                            End If

                            ' Only the reference date and amount decide an update; e.g. a stored
                            ' 150.00 due on the same date stays as is, while a new 175.00 triggers
                            ' an update. A change of criticality, title or threshold alone does
                            ' not.
                            If dDatRef <> CDate(oNotiSEL(0)(cFieldNotificationDateReference)) OrElse _
                               dValRef <> dcOldValueReference Then

                                oNotiSEL(0)(cFieldNotificationValueReference) = dValRef
                                oNotiSEL(0)(cFieldNotificationDateReference) = dDatRef
                                oNotiSEL(0)(cFieldNotificationType) = CInt(oNoType)
                                oNotiSEL(0)(cFieldNotificationCriticality) = CInt(oCrit)
                                oNotiSEL(0)(cFieldNotificationIcon) = CInt(oIcon)
                                oNotiSEL(0)(cFieldNotificationTitle) = stTitle
                                oNotiSEL(0)(cFieldNotificationText) = stNotifComplete
                                oNotiSEL(0)(cFieldNotificationTime) = dNow
                                ' Resetting the status to NotShow lets the updated notification be
                                ' shown again.
                                oNotiSEL(0)(cFieldNotificationAlreadyShow) = CInt(NotificationStatus.NotShow)

                                oDataSetMain.Tables(Constants.cTnotificationPeriodVerify).AcceptChanges()

                                ' The database row is not changed here; the equivalent UPDATE is
                                ' only appended to stLogNoti, with the amount in invariant
                                ' culture.
                                stLogNoti &= System.Environment.NewLine & "UPDATE Tnotification SET value_reference = " & dValRef.ToString(System.Globalization.CultureInfo.InvariantCulture) & _
                                                                          ", date_reference = '" & FormatDate_DateToBdd(dDatRef) & _
                                                                          "', type = " & CStr(oNoType) & _
                                                                          ", criticality = " & CStr(oCrit) & _
                                                                          ", icon = " & CStr(oIcon) & _
                                                                          ", title = '" & SQLQuoteSecure(stTitle) & _
                                                                          "', text = '" & SQLQuoteSecure(stNotifComplete) & _
                                                                          "', time = '" & FormatDate_TimeToBdd(dNow) & _
                                                                          "', already_show = " & CStr(NotificationStatus.NotShow) & _
                                                                          " WHERE id = " & CStr(CInt(oNotiSEL(0)(cFieldId))) & Constants.cRB

                                blNewNoti = True
                            End If
                        End If
                    End If

            End Select

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, "Erreur", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, FormStartPosition.CenterScreen)
        End Try

    End Sub

    ''' <summary>
    ''' Creates or refreshes the notification for one idea row e, matched by idea id and type Ideas
    ''' among in-memory notifications stamped today or later, regardless of holder.
    ''' </summary>
    Private Sub AddNotificationEvolIdea(ByVal e As DataRow, ByVal dNow As Date, ByRef blNewNoti As Boolean, ByRef stLogNoti As String)

        Dim oNotiSEL() As DataRow
        Dim stNotifText As String
        Dim oNotiRead As Notification

        Try

            With oDataSetMain.Tables(Constants.cTnotificationPeriodVerify)
                oNotiSEL = .Select("type = " & CStr(NotificationType.Ideas) & _
                                   " AND id_reference = " & CInt(e(cFieldIdeaId)) & _
                                   " AND time >= '" & FormatDate_DateToBdd(Date.Today) & "'")
            End With

            ' The text embeds the idea's start date, so a changed start date also shows up as a
            ' changed text.
            stNotifText = "Notification" & SpaceEx(1) & oRM.GetString("Ideas") & SpaceEx(1) & ":" & _
                          SpaceEx(2) & CDate(e(cFieldIdeaDateStart)).ToShortDateString & System.Environment.NewLine & e(cFieldNotificationText).ToString

            If oNotiSEL.Length = 0 Then

                'Il n'y a pas de notification pour cette evolution --> On la crée

                oNotiRead = New Notification

                oNotiRead.iIdHolder = oSelectedHolder.iIdHolder
                oNotiRead.iIdReference = CInt(e(cFieldIdeaId))
                oNotiRead.dcValueReference = 0
                oNotiRead.oGrowth = PGrowth.NoApplicable
                oNotiRead.oType = NotificationType.Ideas
                ' The idea row's criticality integer is cast straight to the Criticality enum.
                oNotiRead.oCriticality = CType(CInt(e(cFieldNotificationCriticality)), Criticality)
                oNotiRead.oIcon = NotificationIcon.Info
                oNotiRead.stTitle = e(cFieldNotificationTitle).ToString
                oNotiRead.stText = stNotifText
                oNotiRead.dDateReference = CDate(e(cFieldIdeaDateStart))
                oNotiRead.dTime = dNow
                oNotiRead.oAlreadyShow = Nothing
                oNotiRead.iIdNotification = AddNotificationGeneric(oNotiRead)
                AddNotificationInMemory(oNotiRead)

                blNewNoti = True

            Else
                ' Title, full text and criticality are compared with the first match; when all
                ' three are equal nothing is changed and blNewNoti stays as it was.
                If e(cFieldNotificationTitle).ToString = oNotiSEL(0)(cFieldNotificationTitle).ToString AndAlso _
                   stNotifText = oNotiSEL(0)(cFieldNotificationText).ToString AndAlso _
                   CInt(e(cFieldNotificationCriticality)) = CInt(oNotiSEL(0)(cFieldNotificationCriticality)) Then
                    'C'est exactement la meme notification --> rien faire
                Else
                    'C'est different --> We must update the notification

                    oNotiSEL(0)(cFieldNotificationTitle) = e(cFieldNotificationTitle).ToString
                    oNotiSEL(0)(cFieldNotificationText) = stNotifText
                    ' The update leaves type, icon and reference value as they were and only
                    ' rewrites the fields taken from the idea.
                    oNotiSEL(0)(cFieldNotificationDateReference) = CDate(e(cFieldIdeaDateStart))
                    oNotiSEL(0)(cFieldNotificationCriticality) = CInt(e(cFieldNotificationCriticality))
                    oNotiSEL(0)(cFieldNotificationTime) = dNow
                    oNotiSEL(0)(cFieldNotificationAlreadyShow) = CInt(NotificationStatus.NotShow)
                    oDataSetMain.Tables(Constants.cTnotificationPeriodVerify).AcceptChanges()

                    ' As for account alerts, the database change is only logged into stLogNoti,
                    ' each statement ending with Constants.cRB.
                    stLogNoti &= System.Environment.NewLine & "UPDATE Tnotification SET title = '" & SQLQuoteSecure(e(cFieldNotificationTitle).ToString) & _
                                                              "', text = '" & SQLQuoteSecure(stNotifText) & _
                                                              "', date_reference = '" & FormatDate_DateToBdd(CDate(e(cFieldIdeaDateStart))) & _
                                                              "', criticality = " & CStr(CInt(e(cFieldNotificationCriticality))) & _
                                                              ", time = '" & FormatDate_TimeToBdd(dNow) & _
                                                              "', already_show = " & CStr(NotificationStatus.NotShow) & _
                                                              " WHERE id = " & CStr(CInt(oNotiSEL(0)(cFieldId))) & Constants.cRB

                    blNewNoti = True
                End If
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, "Erreur", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, FormStartPosition.CenterScreen)
        End Try

    End Sub

#End Region

End Class
