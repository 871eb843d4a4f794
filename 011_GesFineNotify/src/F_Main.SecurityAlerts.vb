' Creates or refreshes in-app notifications for security alerts, for gaps measured against a
' reference percentage, and for a periodic scheduler reminder, all kept in the notification table
' of oDataSetMain. Each routine first selects matching rows by holder, alert kind, reference and
' date. When none match, it fills a Notification, stores the id returned by AddNotificationGeneric
' and hands the object to AddNotificationInMemory. Otherwise it may rewrite the matched row in
' place. Callers pass r and rTextForLog by reference: r turns True when something was created or
' changed, and rTextForLog gathers field=value pairs for in-place edits. IsBusyDay tests the
' weekday in two time zones together with the market table.
Option Strict On
Option Explicit On
Option Infer Off

Imports GesFineBdd.BddMod
Imports System.Globalization

Partial Public Class F_Main
    Inherits System.Windows.Forms.Form


    Dim oHolder As GesFineBdd.BddMod.Holder

    ''' <summary>
    ''' Keeps one notification per alert and price date that is not tied to a holder: the lookup
    ''' filters on a null holder, and a new object gets iIdHolder 0. e is a row carrying price,
    ''' price date, display decimals, currency and security name. oSLA supplies the alert id,
    ''' threshold, growth state and signal. r is only ever set to True here, never reset, so a
    ''' caller can chain several calls and test r once at the end.
    ''' </summary>
    Private Sub reassurance(ByVal e As DataRow, ByVal oSLA As GesFineBdd.BddMod.SecurityLiveAlert, ByVal oToday_France As Date, ByRef r As Boolean, ByRef rTextForLog As String)
        ' Nothing runs unless both the price date and the price are non-null. The lookup matches a
        ' null holder, idReference equal to oSLA.iIdAlert, and dateLastNotification equal to the
        ' price date. That date is written by FormatDate_DateToBdd inside # delimiters, which is
        ' the date literal syntax of DataTable.Select.
        Try
            'If the two necessary field are not null
            If e(GesFineBdd.BddMod.sDataSetMainTableAlert_V_Holding_Field_PriceDate) IsNot DBNull.Value AndAlso e(GesFineBdd.BddMod.sDataSetMainTableAlert_V_Holding_Field_SecurityPrice) IsNot DBNull.Value Then

                'Create Reassurance notification
                Dim dataRowNotification() As DataRow = oDataSetMain.Tables(GesFineBdd.BddMod.sDataSetMainTableNotification).Select(GesFineBdd.BddMod.sDataSetMainTableAlert_Field_idHolder & " IS NULL AND " &
                                                                                                                                      GesFineBdd.BddMod.sDataSetMainTableAlert_Field_idReference & "=" & oSLA.iIdAlert & " AND " &
                                                                                                                                      GesFineBdd.BddMod.sDataSetMainTableAlert_Field_dateLastNotification & "=#" & FormatDate_DateToBdd(CDate(e(GesFineBdd.BddMod.sDataSetMainTableAlert_V_Holding_Field_PriceDate))) & "#")

                ' Two labels are built from resource keys that append the signal value to the same
                ' prefix. Index 0 labels the threshold line and index 1 labels the price line, in
                ' that order, inside exceedInfo.
                Dim stMsgTitle(1) As String
                stMsgTitle(0) = SpaceEx(1) & oRM.GetString("enumSecurityLiveAlertTitle" & SASignal.Stable_Reassurance) & SpaceEx(1) & "="
                stMsgTitle(1) = SpaceEx(1) & oRM.GetString("enumSecurityLiveAlertTitle" & SASignal.Upside_Breakout) & SpaceEx(1) & "="

                ' Both labels go through PadnTextOrNumeric as one array. The elements are read
                ' back afterwards, so any change it makes to them appears in the notification
                ' text.
                PadnTextOrNumeric(stMsgTitle, False, False)

                ' The text has two lines. The first holds the price, using the security's decimal
                ' count and currency, followed by the "since" wording and the short price date.
                ' The second holds oSLA.dcThreshold in the same format. A growth sentence is
                ' appended after them.
                Dim exceedInfo As String = stMsgTitle(1) & SpaceEx(2) &
                        FormatNumber_Transaction(CDec(e(GesFineBdd.BddMod.sDataSetMainTableAlert_V_Holding_Field_SecurityPrice)), CInt(e(GesFineBdd.BddMod.sDataSetMainTableSecurity_Criteria_Field_decimalDisplaySecurity)), CInt(e(GesFineBdd.BddMod.sDataSetMainTableSecurity_Criteria_Field_idCurrency)), True, False) & SpaceEx(2) & oRM.GetString("SLAExceedSince") & SpaceEx(2) & CDate(e(GesFineBdd.BddMod.sDataSetMainTableAlert_V_Holding_Field_PriceDate)).ToShortDateString & Environment.NewLine &
                         stMsgTitle(0) & SpaceEx(2) & FormatNumber_Transaction(oSLA.dcThreshold, CInt(e(GesFineBdd.BddMod.sDataSetMainTableSecurity_Criteria_Field_decimalDisplaySecurity)), CInt(e(GesFineBdd.BddMod.sDataSetMainTableSecurity_Criteria_Field_idCurrency)), True, False) & Environment.NewLine

                ' A PGrowth value other than these three appends nothing, leaving the text ending
                ' on the newline.
                Select Case oSLA.oPGrowth
                    Case GesFineBdd.BddMod.PGrowth.UnaffectedBAM : exceedInfo &= oRM.GetString("GrowthEqualBAM")
                    Case GesFineBdd.BddMod.PGrowth.GrowthUpperBAM : exceedInfo &= oRM.GetString("GrowthUpperBAM")
                    Case GesFineBdd.BddMod.PGrowth.GrowthLowerBAM : exceedInfo &= oRM.GetString("GrowthLowerBAM")
                End Select

                If dataRowNotification.Length = 0 Then

                    Dim oNotif As New GesFineBdd.BddMod.Notification
                    oNotif.iIdHolder = 0 'For all holding
                    oNotif.iIdReference = oSLA.iIdAlert
                    ' The price stored here is what the update branch compares against on a later
                    ' pass for the same alert and date.
                    oNotif.dcValueReference = CDec(e(GesFineBdd.BddMod.sDataSetMainTableAlert_V_Holding_Field_SecurityPrice))
                    oNotif.oGrowth = GesFineBdd.BddMod.PGrowth.UnaffectedBAM
                    oNotif.oType = GesFineBdd.BddMod.NotificationType.zSystemAlert_Reassurance
                    oNotif.oCriticality = GesFineBdd.BddMod.Criticality.LEVEL_1_PRIORITY
                    ' Only these two signals set a title and an icon. Any other signal leaves
                    ' stTitle and oIcon at whatever the new Notification holds by default.
                    Select Case oSLA.oSASignal
                        Case GesFineBdd.BddMod.SASignal.Upside_Breakout
                            oNotif.stTitle = String.Format(oRM.GetString("SLAUpsideBreakout"), e(GesFineBdd.BddMod.sDataSetMainTableSecurity_Field_nameSecurity).ToString.ToUpper)
                            oNotif.oIcon = GesFineBdd.BddMod.NotificationIcon.LEVEL_3_STATUS_HB_GREEN
                        Case GesFineBdd.BddMod.SASignal.Stable_Reassurance
                            oNotif.stTitle = String.Format(oRM.GetString("SLAStableReassurance"), e(GesFineBdd.BddMod.sDataSetMainTableSecurity_Field_nameSecurity).ToString.ToUpper)
                            oNotif.oIcon = NotificationIcon.LEVEL_2_STATUS_HB_YELLOW
                    End Select
                    oNotif.stText = exceedInfo
                    oNotif.dDateReference = CDate(e(GesFineBdd.BddMod.sDataSetMainTableAlert_V_Holding_Field_PriceDate))
                    oNotif.dTime = oToday_France
                    oNotif.oAlreadyShow = NotificationStatus.NEXT_TO_BE_SHOWN
                    ' The id returned by AddNotificationGeneric is assigned before
                    ' AddNotificationInMemory runs, so the in-memory copy carries it. Swapping the
                    ' two calls would hand over an object without its id.
                    oNotif.iIdNotification = AddNotificationGeneric(oNotif)
                    AddNotificationInMemory(oNotif)
                    r = True
                Else
                    ' An existing row is rewritten only when today's price differs from the stored
                    ' reference. For example, a stored 102.50 against a current 103.00 triggers
                    ' the update. An equal price changes nothing and leaves r and rTextForLog as
                    ' they were.
                    If CDec(e(GesFineBdd.BddMod.sDataSetMainTableAlert_V_Holding_Field_SecurityPrice)) <> CDec(dataRowNotification(0).Item(GesFineBdd.BddMod.sDataSetMainTableNotification_Field_dcValueReference)) Then 'if the value are different for the day D, this mean that we have changed the threshold value
                        dataRowNotification(0).Item(GesFineBdd.BddMod.sDataSetMainTableNotification_Field_dcValueReference) = CDec(e(GesFineBdd.BddMod.sDataSetMainTableAlert_V_Holding_Field_SecurityPrice))
                        dataRowNotification(0).Item(GesFineBdd.BddMod.sDataSetMainTableNotification_Field_stText) = exceedInfo
                        dataRowNotification(0).Item(GesFineBdd.BddMod.sDataSetMainTableNotification_Field_dTime) = oToday_France
                        dataRowNotification(0).Item(GesFineBdd.BddMod.sDataSetMainTableNotification_Field_yAlreadyShow) = CInt(NotificationStatus.NEXT_TO_BE_SHOWN)
                        ' After AcceptChanges the edited row no longer reports as Modified. The
                        ' rTextForLog entry built next is therefore the description of what
                        ' changed.
                        GesFineBdd.BddMod.oDataSetMain.Tables(GesFineBdd.BddMod.sDataSetMainTableNotification).AcceptChanges()

                        ' Appends a newline and then comma-separated pairs: reference value, text,
                        ' time, shown status and notification id. The decimal uses the invariant
                        ' culture, so it always has a dot separator, for example 103.5. The text
                        ' goes through SQLQuoteSecure and the time through FormatDate_TimeToBdd.
                        rTextForLog &= Environment.NewLine & _
                            GesFineBdd.BddMod.sDataSetMainTableNotification_Field_dcValueReference & "=" & CDec(e(GesFineBdd.BddMod.sDataSetMainTableAlert_V_Holding_Field_SecurityPrice)).ToString(System.Globalization.CultureInfo.InvariantCulture) & "," &
                            GesFineBdd.BddMod.sDataSetMainTableNotification_Field_stText & "=" & SQLQuoteSecure(exceedInfo) & "," &
                            GesFineBdd.BddMod.sDataSetMainTableNotification_Field_dTime & "=" & FormatDate_TimeToBdd(oToday_France) & "," &
                            GesFineBdd.BddMod.sDataSetMainTableNotification_Field_yAlreadyShow & "=" & NotificationStatus.NEXT_TO_BE_SHOWN & "," &
                            GesFineBdd.BddMod.sDataSetMainTableNotification_Field_idNotification & "=" & CInt(dataRowNotification(0).Item(GesFineBdd.BddMod.sDataSetMainTableNotification_Field_idNotification))

                        r = True
                    End If
                End If

            End If

        Catch ex As Exception
            ' Any exception is shown with its stack trace and then swallowed. r and rTextForLog
            ' keep whatever was set before the throw.
            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, GesFineBdd.BddMod.sTitleError, MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, FormStartPosition.CenterScreen)
        End Try
    End Sub

    ''' <summary>
    ''' Raises a per-holder notification when the absolute percentage change reaches the limit read
    ''' from the XML reference document. With a limit of 5, a change of -6.2 qualifies (6.2 &gt;= 5)
    ''' and 4.9 does not. If the limit is 0 or negative, every row with the four fields filled
    ''' qualifies, since an absolute value is never below it.
    ''' </summary>
    Private Sub ExceedMore(ByVal e As DataRow, ByVal oToday_France As Date, ByRef r As Boolean, ByRef rTextForLog As String)
        ' The lookup uses the selected holder's id when it is above 0, otherwise a null holder. It
        ' also matches idAlert 8, idReference equal to the security id, and dateLastNotification
        ' equal to the price date.
        Try
            'If all necessary field are not null
            If e(GesFineBdd.BddMod.sDataSetMainTableAlert_V_Holding_Field_DateChangeVsBam) IsNot DBNull.Value AndAlso e(GesFineBdd.BddMod.sDataSetMainTableAlert_V_Holding_Field_PriceDate) IsNot DBNull.Value AndAlso e(GesFineBdd.BddMod.sDataSetMainTableAlert_V_Holding_Field_PercentageChangeVsBam) IsNot DBNull.Value AndAlso e(GesFineBdd.BddMod.sDataSetMainTableAlert_V_Holding_Field_SecurityPrice) IsNot DBNull.Value AndAlso _
                 Math.Abs(CDec(e(GesFineBdd.BddMod.sDataSetMainTableAlert_V_Holding_Field_PercentageChangeVsBam))) >= GesFineBdd.BddMod.GetXml_KeyDouble(GesFineBdd.BddMod.XmlDocReference, GesFineBdd.BddMod.XmlNode_temp_Limitgap, String.Empty) Then

                'Create ExceedMore notification
                Dim dataRowNotification() As DataRow = oDataSetMain.Tables(GesFineBdd.BddMod.sDataSetMainTableNotification).Select(GesFineBdd.BddMod.sDataSetMainTableNotification_Field_idHolder & If(oSelectedHolder.iIdHolder > 0, "=" & oSelectedHolder.iIdHolder, " IS NULL") & " AND " &
                                                                                                                              GesFineBdd.BddMod.sDataSetMainTableAlert_Field_idAlert & "=" & 8 & " AND " &
                                                                                                                              GesFineBdd.BddMod.sDataSetMainTableAlert_Field_idReference & "=" & CInt(e(GesFineBdd.BddMod.sDataSetMainTableSecurity_Field_idSecurity)) & " AND " &
                                                                                                                              GesFineBdd.BddMod.sDataSetMainTableAlert_Field_dateLastNotification & "=#" & FormatDate_DateToBdd(CDate(e(GesFineBdd.BddMod.sDataSetMainTableAlert_V_Holding_Field_PriceDate))) & "#")

                Dim GrowthMessage As String
                ' The sign of the percentage chooses the wording. Positive maps to upper, negative
                ' to lower, and exactly zero to equal.
                Select Case CDec(e(GesFineBdd.BddMod.sDataSetMainTableAlert_V_Holding_Field_PercentageChangeVsBam))
                    Case Is > 0 : GrowthMessage = oRM.GetString("GrowthUpperBAM")
                    Case Is < 0 : GrowthMessage = oRM.GetString("GrowthLowerBAM")
                    Case Else : GrowthMessage = oRM.GetString("GrowthEqualBAM")
                End Select
                Dim stMsgTitle(1) As String
                stMsgTitle(0) = GesFineBdd.BddMod.SpaceEx(1) & GrowthMessage
                stMsgTitle(1) = GesFineBdd.BddMod.SpaceEx(1) & oRM.GetString("PChangeVsBam")

                ' As in reassurance, the two labels are processed together before concatenation,
                ' and the array elements are read back afterwards.
                PadnTextOrNumeric(stMsgTitle, False, False)

                ' The first line gives the growth label, the percentage and then the price. The
                ' percentage is formatted with True as the last flag where the price uses False.
                ' The second line gives the change label and the short price date.
                Dim exceedInfo As String = stMsgTitle(0) & GesFineBdd.BddMod.SpaceEx(2) &
                FormatNumber_Transaction(CDec(e(GesFineBdd.BddMod.sDataSetMainTableAlert_V_Holding_Field_PercentageChangeVsBam)), CInt(e(GesFineBdd.BddMod.sDataSetMainTableSecurity_Criteria_Field_decimalDisplaySecurity)), CInt(e(GesFineBdd.BddMod.sDataSetMainTableSecurity_Criteria_Field_idCurrency)), True, True) & " " & GesFineBdd.BddMod.SpaceEx(1) & " " &
                FormatNumber_Transaction(CDec(e(GesFineBdd.BddMod.sDataSetMainTableAlert_V_Holding_Field_SecurityPrice)), CInt(e(GesFineBdd.BddMod.sDataSetMainTableSecurity_Criteria_Field_decimalDisplaySecurity)), CInt(e(GesFineBdd.BddMod.sDataSetMainTableSecurity_Criteria_Field_idCurrency)), True, False) & "." & Environment.NewLine &
                                            stMsgTitle(1) & GesFineBdd.BddMod.SpaceEx(2) & CDate(e(GesFineBdd.BddMod.sDataSetMainTableAlert_V_Holding_Field_PriceDate)).ToShortDateString

                If dataRowNotification.Length = 0 Then

                    Dim oNotif As New GesFineBdd.BddMod.Notification
                    oNotif.iIdHolder = oSelectedHolder.iIdHolder
                    oNotif.iIdReference = CInt(e(GesFineBdd.BddMod.sDataSetMainTableSecurity_Field_idSecurity))
                    ' The percentage, not the price, is stored as the reference value. The update
                    ' branch compares the next percentage against it.
                    oNotif.dcValueReference = CDec(e(GesFineBdd.BddMod.sDataSetMainTableAlert_V_Holding_Field_PercentageChangeVsBam))
                    oNotif.oGrowth = GesFineBdd.BddMod.PGrowth.UnaffectedBAM
                    oNotif.oType = GesFineBdd.BddMod.NotificationType.zSystemAlert_ExceedMore
                    oNotif.oCriticality = GesFineBdd.BddMod.Criticality.LEVEL_1_PRIORITY
                    Select Case CDec(e(GesFineBdd.BddMod.sDataSetMainTableAlert_V_Holding_Field_PercentageChangeVsBam))
                        Case Is > 0
                            oNotif.oIcon = GesFineBdd.BddMod.NotificationIcon.ARROW_UP
                        Case Is < 0
                            oNotif.oIcon = GesFineBdd.BddMod.NotificationIcon.ARROW_DOWN
                        Case Else
                            oNotif.oIcon = GesFineBdd.BddMod.NotificationIcon.EMPTY
                    End Select
                    ' The limit is read again here. A positive limit selects the "exceeded" title.
                    ' A zero or negative limit selects the "away" title.
                    If GesFineBdd.BddMod.GetXml_KeyDouble(GesFineBdd.BddMod.XmlDocReference, GesFineBdd.BddMod.XmlNode_temp_Limitgap, String.Empty) > 0 Then
                        oNotif.stTitle = String.Format(oRM.GetString("AlertMoreThanExceeded"), e(GesFineBdd.BddMod.sDataSetMainTableSecurity_Field_nameSecurity).ToString.ToUpper)
                    Else
                        oNotif.stTitle = String.Format(oRM.GetString("AlertMoreThanAway"), e(GesFineBdd.BddMod.sDataSetMainTableSecurity_Field_nameSecurity).ToString.ToUpper)
                    End If

                    oNotif.stText = exceedInfo
                    oNotif.dDateReference = CDate(e(GesFineBdd.BddMod.sDataSetMainTableAlert_V_Holding_Field_PriceDate))
                    oNotif.dTime = oToday_France
                    oNotif.oAlreadyShow = NotificationStatus.NEXT_TO_BE_SHOWN
                    oNotif.iIdNotification = AddNotificationGeneric(oNotif)
                    AddNotificationInMemory(oNotif)
                    r = True
                Else

                    'Check if perf change and in SQLite
                    Dim dcPchange As Decimal = 0
                    ' A null stored reference counts as 0. With a null reference, any non-zero
                    ' current percentage then forces an update.
                    If dataRowNotification(0).Item(GesFineBdd.BddMod.sDataSetMainTableNotification_Field_dcValueReference) IsNot DBNull.Value Then
                        dcPchange = CDec(dataRowNotification(0).Item(GesFineBdd.BddMod.sDataSetMainTableNotification_Field_dcValueReference))
                    End If
                    ' The row is rewritten when the percentage moved, or when DateChangeVsBam is
                    ' later than the stored dTime. For example, a stored 5.2 written at 10:00,
                    ' with a change dated 11:00, updates even though 5.2 equals 5.2.
                    If CDec(e(GesFineBdd.BddMod.sDataSetMainTableAlert_V_Holding_Field_PercentageChangeVsBam)) <> dcPchange OrElse _
                        CDate(e(GesFineBdd.BddMod.sDataSetMainTableAlert_V_Holding_Field_DateChangeVsBam)) > CDate(dataRowNotification(0).Item(GesFineBdd.BddMod.sDataSetMainTableNotification_Field_dTime)) Then 'if the value are different for the day D, this mean that we have changed the threshold value

                        'Do we save the value update into user database
                        dataRowNotification(0).Item(GesFineBdd.BddMod.sDataSetMainTableNotification_Field_dcValueReference) = CDec(e(GesFineBdd.BddMod.sDataSetMainTableAlert_V_Holding_Field_PercentageChangeVsBam))

                        'Do we save the value update into user database
                        Select Case CDec(e(GesFineBdd.BddMod.sDataSetMainTableAlert_V_Holding_Field_PercentageChangeVsBam))
                            ' The icon follows the sign of the new percentage, the same way it
                            ' does for a new notification.
                            Case Is > 0 : dataRowNotification(0).Item(GesFineBdd.BddMod.sDataSetMainTableNotification_Field_idNotificationIcon) = CInt(GesFineBdd.BddMod.NotificationIcon.ARROW_UP)
                            Case Is < 0 : dataRowNotification(0).Item(GesFineBdd.BddMod.sDataSetMainTableNotification_Field_idNotificationIcon) = CInt(GesFineBdd.BddMod.NotificationIcon.ARROW_DOWN)
                            Case Else : dataRowNotification(0).Item(GesFineBdd.BddMod.sDataSetMainTableNotification_Field_idNotificationIcon) = CInt(GesFineBdd.BddMod.NotificationIcon.EMPTY)
                        End Select

                        ' dcPchange still holds the old value, because it was captured before the
                        ' overwrite above. The growth field therefore reflects the movement
                        ' between passes. For example, old 5.2 and new 6.0 give +0.8, which maps
                        ' to GrowthUpperBAM. Old 5.2 and new 4.0 map to GrowthLowerBAM.
                        Select Case CDec(e(GesFineBdd.BddMod.sDataSetMainTableAlert_V_Holding_Field_PercentageChangeVsBam)) - dcPchange
                            Case Is > 0 : dataRowNotification(0).Item(GesFineBdd.BddMod.sDataSetMainTableNotification_Field_idPGrowth) = GesFineBdd.BddMod.PGrowth.GrowthUpperBAM
                            Case Is < 0 : dataRowNotification(0).Item(GesFineBdd.BddMod.sDataSetMainTableNotification_Field_idPGrowth) = GesFineBdd.BddMod.PGrowth.GrowthLowerBAM
                            Case Else : dataRowNotification(0).Item(GesFineBdd.BddMod.sDataSetMainTableNotification_Field_idPGrowth) = GesFineBdd.BddMod.PGrowth.UnaffectedBAM
                        End Select

                        dataRowNotification(0).Item(GesFineBdd.BddMod.sDataSetMainTableNotification_Field_stText) = exceedInfo
                        dataRowNotification(0).Item(GesFineBdd.BddMod.sDataSetMainTableNotification_Field_dTime) = oToday_France
                        dataRowNotification(0).Item(GesFineBdd.BddMod.sDataSetMainTableNotification_Field_yAlreadyShow) = CInt(GesFineBdd.BddMod.NotificationStatus.NEXT_TO_BE_SHOWN)
                        ' Commits the row state as in reassurance, so the log text below is the
                        ' only account of the edit.
                        GesFineBdd.BddMod.oDataSetMain.Tables(GesFineBdd.BddMod.sDataSetMainTableNotification).AcceptChanges()

                        ' Same pair format as in reassurance, with the icon id added after the
                        ' reference value.
                        rTextForLog &= Environment.NewLine & _
                            GesFineBdd.BddMod.sDataSetMainTableNotification_Field_dcValueReference & "=" & CDec(e(GesFineBdd.BddMod.sDataSetMainTableAlert_V_Holding_Field_PercentageChangeVsBam)).ToString(System.Globalization.CultureInfo.InvariantCulture) & "," &
                            GesFineBdd.BddMod.sDataSetMainTableNotification_Field_idNotificationIcon & "=" & CInt(dataRowNotification(0).Item(GesFineBdd.BddMod.sDataSetMainTableNotification_Field_idNotificationIcon)) & "," &
                            GesFineBdd.BddMod.sDataSetMainTableNotification_Field_stText & "=" & SQLQuoteSecure(exceedInfo) & "," &
                            GesFineBdd.BddMod.sDataSetMainTableNotification_Field_dTime & "=" & FormatDate_TimeToBdd(oToday_France) & "," &
                            GesFineBdd.BddMod.sDataSetMainTableNotification_Field_yAlreadyShow & "=" & GesFineBdd.BddMod.NotificationStatus.NEXT_TO_BE_SHOWN & "," &
                            GesFineBdd.BddMod.sDataSetMainTableNotification_Field_idNotification & "=" & CInt(dataRowNotification(0).Item(GesFineBdd.BddMod.sDataSetMainTableNotification_Field_idNotification))


                        r = True
                    End If

                End If

            End If

        Catch ex As Exception
            ' Exceptions are displayed and swallowed, and partial edits already applied to the row
            ' stay in place.
            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, GesFineBdd.BddMod.sTitleError, MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, FormStartPosition.CenterScreen)
        End Try
    End Sub

    ''' <summary>
    ''' Adds at most one reminder for each holder, periodic date and local calendar day. idReference
    ''' is CInt of the OLE Automation date, which rounds rather than truncates. A midnight date
    ''' gives its whole day count, while a date at 18:00 (fraction .75) rounds up to the next day's
    ''' number.
    ''' </summary>
    Private Sub SchedulerEP_Logon(ByVal EnablePeriodic As Date, ByVal iTimeEpDelay As Integer, ByVal oToday_France As Date, ByRef r As Boolean, ByRef rTextForLog As String)
        Try
            'Create EP_Logon notification
            Dim MyData() As DataRow = oDataSetMain.Tables(GesFineBdd.BddMod.sDataSetMainTableNotification).Select(GesFineBdd.BddMod.sDataSetMainTableNotification_Field_idHolder & If(oSelectedHolder.iIdHolder > 0, "=" & oSelectedHolder.iIdHolder, " IS NULL") & " AND " & _
                                                                                                                  GesFineBdd.BddMod.sDataSetMainTableAlert_Field_idAlert & "=" & 9 & " AND " & _
                                                                                                                  GesFineBdd.BddMod.sDataSetMainTableAlert_Field_idReference & "=" & CInt(EnablePeriodic.ToOADate) & " AND " & _
                                                                                                                  GesFineBdd.BddMod.sDataSetMainTableAlert_Field_dateLastNotification & "=#" & FormatDate_DateToBdd(DateTime.Today) & "#")
            ' There is no update path. Once a matching row exists for today, later calls in the
            ' same day do nothing and leave r unchanged. The lookup uses DateTime.Today, the
            ' machine's local date, while dTime is stamped with oToday_France.
            If MyData.Length = 0 Then
                Dim oNotif As New GesFineBdd.BddMod.Notification
                oNotif.iIdHolder = oSelectedHolder.iIdHolder
                oNotif.iIdReference = CInt(EnablePeriodic.ToOADate)
                oNotif.oGrowth = GesFineBdd.BddMod.PGrowth.UnaffectedBAM
                oNotif.oType = GesFineBdd.BddMod.NotificationType.zSchedulerEnablePeriodic
                oNotif.oCriticality = GesFineBdd.BddMod.Criticality.LEVEL_1_PRIORITY
                oNotif.oIcon = NotificationIcon.EMPTY
                ' The title names the month of EnablePeriodic through Translate_Month. The text
                ' holds two lines: the periodic date and the delay value iTimeEpDelay.
                oNotif.stTitle = String.Format(oRM.GetString("CeiAlert2"), GesFineBdd.BddMod.Translate_Month(EnablePeriodic.Month))
                oNotif.stText = String.Format(oRM.GetString("CeiAlert3"), EnablePeriodic.ToShortDateString) & Environment.NewLine & _
                    String.Format(oRM.GetString("CeiAlert4"), iTimeEpDelay)
                oNotif.dDateReference = EnablePeriodic
                oNotif.dTime = oToday_France
                oNotif.oAlreadyShow = NotificationStatus.NEXT_TO_BE_SHOWN
                ' The id is assigned before the in-memory add, for the same reason as in the other
                ' routines.
                oNotif.iIdNotification = AddNotificationGeneric(oNotif)
                AddNotificationInMemory(oNotif)
                r = True
            End If
        Catch ex As Exception
            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, GesFineBdd.BddMod.sTitleError, MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, FormStartPosition.CenterScreen)
        End Try
    End Sub

    ''' <summary>
    ''' Returns False only when both zones fall on a Saturday or Sunday and the market table exists
    ''' with at least one row. Every other path returns True, except an exception, which returns
    ''' False. For example, Saturday in both zones with three market rows gives False, while
    ''' Saturday in one zone and Friday in the other gives True.
    ''' </summary>
    Private Function IsBusyDay() As Boolean
        Try
            ' Some Windows version dont extain this ID, so try ... catch... to avoid crash
            Dim date_Paris As DateTime = TimeZoneInfo.ConvertTime(Date.Now, TimeZoneInfo.GetSystemTimeZones().Item(15)) 'Paris = 15
            Dim date_TaiBeon As DateTime = TimeZoneInfo.ConvertTime(Date.Now, TimeZoneInfo.GetSystemTimeZones().Item(81)) 'Taibeon = 81
            ' The market table test runs only inside both weekend checks. Looking up a missing
            ' table name in the Tables collection yields Nothing rather than throwing, so that
            ' case falls through to True.
            If date_Paris.DayOfWeek = DayOfWeek.Saturday OrElse date_Paris.DayOfWeek = DayOfWeek.Sunday Then
                If date_TaiBeon.DayOfWeek = DayOfWeek.Saturday OrElse date_TaiBeon.DayOfWeek = DayOfWeek.Sunday Then
                    If GesFineBdd.BddMod.oDataSetMain.Tables(GesFineBdd.BddMod.sDataSetMainTableMarket) IsNot Nothing AndAlso GesFineBdd.BddMod.oDataSetMain.Tables(GesFineBdd.BddMod.sDataSetMainTableMarket).Rows.Count > 0 Then
                        Return False
                    End If
                End If
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

End Class
