' Toolbar and menu actions for the F_TSOM form. The largest routine, rd, collects ids from the
' detail table, checks the date control for each affected account, and asks the user to confirm.
' It then runs one SQL batch, recalculates by-period accounts, removes the matching rows from the
' in-memory tables, rebuilds with SecurityTSBuild and refreshes the plugins. Other routines toggle
' panels and keep that state in the XML settings, check or uncheck every detail row, reset the
' search fields and switch multi-security mode. The remaining event handlers only forward to
' parameterless routines. Shared state includes oDataSetMain, XmlDocReference,
' SecurityTSSetting.EnableMultiSecurity and SecurityTSVariable.bGlobalInProgress.
Imports System.Globalization

Imports GesFineBdd
Imports GesFineBdd.BddMod

Partial Public Class F_TSOM
    Inherits Form

#Region "Declaration fonction/sub"

    ''' <summary>
    ''' Deletion runs only after every check and confirmation passes. Each GoTo Fin jumps to the end
    ''' of the Try without touching the database or the grid. If an exception comes from
    ''' ExecuteSQLNonQuery, no in-memory row has been removed yet, because the SQL runs before any
    ''' row is deleted.
    ''' </summary>
    Private Sub rd()
        ' Counts type-1 rows and is shown in the second confirmation prompt.
        Dim iIdSecurityTS As Integer
        ' Counts rows whose status column is not 160 and is shown in the first confirmation
        ' prompt.
        Dim iIdSecurityTSP As Integer

        Try
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

            Dim oAH As AccountHolder
            Dim bOk As Boolean

            Dim oDTAlready As SortedList
            Dim oDTTrasnaction As SortedList
            Dim oDTControl As SortedList
            Dim oAC As AccountHolder
            Dim sAuthor As String
            Dim oCheck As ACtrlDateType
            Dim oTrans As Transaction
            Dim sSubKindPaid As String
            Dim sResult As String
            Dim sBuilderIdBest As System.Text.StringBuilder
            Dim sBuilderIdDetail As System.Text.StringBuilder
            Dim p As DataRow
            Dim iIdDetail As Integer
            Dim iSecurityTS As Integer
            Dim bSubTS_Build As Boolean
            Dim sSQL As String

            '1) Préparer le calcul de la mise à jour +++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
            oDTAlready = New SortedList
            ' oDTAlready and oDTTrasnaction are both SortedLists keyed by the same account ids.
            ' Because of that shared key, GetByIndex(i) returns the matching date and account
            ' holder from each list in the control loop below.
            oDTTrasnaction = New SortedList
            oDTControl = New SortedList
            oAC = Nothing  'Account
            oTrans = Nothing  'Transaction
            sBuilderIdBest = New System.Text.StringBuilder
            sBuilderIdDetail = New System.Text.StringBuilder

            iIdSecurityTS = 0
            iIdSecurityTSP = 0

            ' Every id is appended after a separator prefix, so each list starts with that
            ' separator. Substring(1) removes it before the list goes into SQL or is split.
            For Each p In oDataSetMain.Tables(g.ap(1302213760)).Rows
                If CInt(p.Item(g.ap(1302225603))) <> 160 Then 'not validation
                    sBuilderIdDetail.Append(g.ap(1302222849) & p.Item(g.ap(1302231824)).ToString)
                    iIdSecurityTSP = iIdSecurityTSP + 1
                End If
                ' A row adds to the type-specific lists only when both its type column and its
                ' linked-id column are non-null.
                If p.Item(g.ap(1302225717)) Is DBNull.Value = False AndAlso p.Item(g.ap(1302225722)) Is DBNull.Value = False Then
                    Select Case CInt(p.Item(g.ap(1302225717)))
                        Case 1 'Recup info from Best_TSOM
                            sBuilderIdBest.Append(g.ap(1302222849) & p.Item(g.ap(1302225722)).ToString)
                            iIdSecurityTS = iIdSecurityTS + 1
                            oAC = Get_AccountFromIdTransaction(CInt(p.Item(g.ap(1302225722))), TCorTCPorTSO.TCI, False)
                            oTrans = Get_TCData(CInt(p.Item(g.ap(1302225722))))
                            ' Keeps the earliest value date for each account. For example, account
                            ' 7 is seen first at 10 Mar and is added. A later row at 2 Mar is
                            ' earlier, so it replaces the date. A following row at 5 Mar is not
                            ' earlier, so Continue For skips it.
                            If oDTAlready.ContainsKey(oAC.iIdAccount) Then
                                If oTrans.dDateValue >= CDate(oDTAlready(oAC.iIdAccount)) Then Continue For
                                oDTAlready(oAC.iIdAccount) = oTrans.dDateValue
                            Else
                                oDTTrasnaction.Add(oAC.iIdAccount, oAC)
                                oDTAlready.Add(oAC.iIdAccount, oTrans.dDateValue)
                            End If

                        Case 2, 3
                            ' Types 2 and 3 add their linked id to the same list as the deletion
                            ' ids but do not change either counter.
                            sBuilderIdDetail.Append(g.ap(1302222849) & p.Item(g.ap(1302225722)).ToString)

                        Case Else 'Nothing

                    End Select
                End If
            Next
            sResult = sBuilderIdDetail.ToString
            sSubKindPaid = sBuilderIdBest.ToString

            '0) Installation contrôle des dates validés +++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
            oAH = Nothing
            sAuthor = String.Empty
            ' Each account with a positive id that fails Ctrl_DateTCInfDateCompare against its
            ' earliest date is recorded. Its upper-cased name is added to sAuthor, and oCheck
            ' keeps the highest ACtrlDateType seen, starting from the enum's default.
            For i As Integer = 0 To oDTTrasnaction.Count - 1
                oAH = CType(oDTTrasnaction.GetByIndex(i), AccountHolder)
                If oAH.iIdAccount > 0 AndAlso Ctrl_DateTCInfDateCompare(oAH, CDate(oDTAlready.GetByIndex(i))) = False Then
                    oDTControl.Add(oAH.iIdAccount, False)
                    If sAuthor = String.Empty Then
                        sAuthor = oAH.stNameDecrypted.ToUpper
                    Else
                        sAuthor = sAuthor & g.ap(1302222849) & SpaceEx(1) & oAH.stNameDecrypted.ToUpper
                    End If
                    If oAH.oValidatedCheckDate > oCheck Then oCheck = oAH.oValidatedCheckDate
                End If
            Next
            bOk = True
            ' WarningType lets the user continue, with No as the default button. ValideType always
            ' stops the run. NoType goes ahead silently.
            If oDTControl.Count > 0 Then
                Select Case oCheck
                    Case ACtrlDateType.WarningType
                        If oMsg.ShowDialog(String.Format(oRM.GetString(g.ap(1302213328)), sAuthor) & Environment.NewLine & Environment.NewLine & oRM.GetString(g.ap(1302222952)), oRM.GetString(g.ap(1302231135)), MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) = DialogResult.No Then bOk = False
                    Case ACtrlDateType.NoType
                        'nothing
                    Case ACtrlDateType.ValideType
                        oMsg.ShowDialog(String.Format(oRM.GetString(g.ap(1302213175)), sAuthor), oRM.GetString(g.ap(1302231135)), MessageBoxButtons.OK, MessageBoxIcon.Error)
                        bOk = False
                End Select
            End If

            '1) Confirmer la mise à jour ++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
            If bOk = False Then GoTo Fin

            ' With no detail ids there is nothing to delete, so the routine ends even when type-1
            ' ids were collected.
            If sResult <> String.Empty Then
                If oMsg.ShowDialog(String.Format(oRM.GetString(g.ap(1302213166)), iIdSecurityTSP), oRM.GetString(g.ap(1302231135)), MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then GoTo Fin
            Else
                GoTo Fin
            End If

            ' Lets the closed dialog repaint before the slower work starts.
            Application.DoEvents()

            '2) Reconstituer l'identifiant +++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
            iIdDetail = GetXml_KeyInteger(XmlDocReference, g.ap(1302223836), String.Empty)
            iSecurityTS = CInt(Run_FunctionStaticFromPlugin(IO.Path.Combine(IO.Path.Combine(My.Application.Info.DirectoryPath, g.ap(1302223671)), g.ap(1302223649)), g.ap(1302223642), g.ap(1302223734), Nothing))
            bSubTS_Build = False

            '3) Preparer les requetes SQLite +++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
            sSQL = g.ap(1302213133) & sResult.Substring(1) & g.ap(1302223856)
            If sSubKindPaid <> String.Empty Then
                If oMsg.ShowDialog(String.Format(oRM.GetString(g.ap(1302213201)), iIdSecurityTS), oRM.GetString(g.ap(1302231135)), MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                    sSQL = sSQL & Environment.NewLine & g.ap(1302212016) & sSubKindPaid.Substring(1) & g.ap(1302223856)
                    bSubTS_Build = True
                End If
            End If

            Application.DoEvents()

            '3) Execution SQLite +++++++++++++++++++++++++++++++++++++++++++++++++++++++++
            ExecuteSQLNonQuery(sSQL, oConnection, True, True, True, Nothing, String.Empty)

            '4) Update Account CTP par période +++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
            For j As Integer = 0 To oDTTrasnaction.Count - 1
                oAH = CType(oDTTrasnaction.GetByIndex(j), AccountHolder)
                If (oAH.Kind = AType.CTP OrElse oAH.Kind = AType.LPendingBudget) AndAlso oAH.KindPaid = APaidType.CTP_ByPeriod Then
                    UpdatePaidAccountByPeriod(iSecurityTS, oAH.iIdAccount, oAH.iNbDecimalMax, oAH.iNbMonthToDisplayTCP, oAH.ValuePeriodByPeriod, oAH.PaymentDateByPeriod, Today, CultureInfo.CurrentCulture, bLoadingGesFine, False)
                End If
            Next

            '2) Mise à jour grid +++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
            For Each s As String In sResult.Substring(1).Split(","c)
                p = oDataSetMain.Tables(g.ap(1302231919)).Rows.Find(CInt(s))
                If p Is Nothing = False Then
                    p.Delete()
                    p.AcceptChanges()
                End If
            Next

            ' These rows are removed only when their SQL statement was actually added to the
            ' batch.
            If sSubKindPaid <> String.Empty Then
                If bSubTS_Build = True Then
                    For Each s As String In sSubKindPaid.Substring(1).Split(","c)
                        p = oDataSetMain.Tables(g.ap(1302213350)).Rows.Find(CInt(s))
                        If p Is Nothing = False Then
                            p.Delete()
                            p.AcceptChanges()
                        End If
                    Next
                End If
            End If

            '5) Mise à jour Best_TS ++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
            SecurityTSBuild(iIdDetail, iSecurityTS, g.ap(1302223523), g.ap(1302223513), Today.AddDays(1D).AddMinutes(-1D), True, False, True, Nothing, True, Nothing, True)

            '6) Mise à jour des plugins +++++++++++++++++++++++++++++++++++++++++++++++++++++++++
            Update_PluginData(RefreshType.RefreshAll, String.Empty)

Fin:
        Catch ex As Exception
            ' An error reports the message and stack trace. In-memory deletions made before the
            ' error stay in place.
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, g.ap(1302232829), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' Sets the check column of every detail row whose value differs from bCheck, then copies the
    ''' same value to the matching row in the second table, found by the detail row's id. The loop
    ''' variable is reused to hold that partner row. If no partner exists, the resulting exception
    ''' is reported by the Catch and rows already changed keep their new value.
    ''' </summary>
    Private Sub qq(ByVal bCheck As Boolean)

        Try
            For Each p As DataRow In oDataSetMain.Tables(g.ap(1302213760)).Rows  'All detail
                If CBool(p.Item(g.ap(1302215070))) = Not (bCheck) Then
                    p.BeginEdit()
                    p.Item(g.ap(1302215070)) = bCheck
                    p.EndEdit()
                    p = oDataSetMain.Tables(g.ap(1302216581)).Rows.Find(p.Item(g.ap(1302231824)))
                    p.BeginEdit()
                    p.Item(g.ap(1302215070)) = bCheck
                    p.EndEdit()
                End If
            Next
            ' Commits both tables so the edits do not remain as pending changes.
            oDataSetMain.Tables(g.ap(1302213760)).AcceptChanges()
            oDataSetMain.Tables(g.ap(1302216581)).AcceptChanges()

            ' Repaints the check column of the tree and moves focus to cboYear.
            gtvwTreeView.InvalidateColumn(0)
            cboYear.Select()
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, g.ap(1302232829), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' Toggles the left panel of SplitContainer. When the panel is shown again, tlsVSB is hidden
    ''' first and then shown only if its saved setting is true.
    ''' </summary>
    Private Sub qr(ByVal bReset As Boolean)

        Try
            If SplitContainer.Panel1Collapsed = True Then
                tlsVSB.Visible = False
                SplitContainer.Panel1Collapsed = False
                If GetXml_KeyBoolean(XmlDocReference, g.ap(1302213536), g.ap(1302232829)) = True Then tlsVSB.Visible = True
                tlstVS.CheckState = CheckState.Checked
            Else
                SplitContainer.Panel1Collapsed = True
                tlstVS.CheckState = CheckState.Unchecked
            End If

            ' Saves the new collapsed state, which the check below reads back.
            SetXml_KeyValue(g.ap(1302215598), SplitContainer.Panel1Collapsed, g.ap(1302232829))

            If bReset = True Then qq(CType(Nothing, TreeView))
            ' The outer panel collapses only when the saved collapsed state is true and the saved
            ' tlsVSB setting is false. re applies the same rule.
            If GetXml_KeyBoolean(XmlDocReference, g.ap(1302215598), g.ap(1302232829)) = True Then
                If GetXml_KeyBoolean(XmlDocReference, g.ap(1302213536), g.ap(1302232829)) = False Then
                    SplitContainer_All.Panel1Collapsed = True
                    Exit Sub
                End If
            End If
            SplitContainer_All.Panel1Collapsed = False
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, g.ap(1302232829), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' Flips tlsVSB visibility, saves the new value and mirrors it on tlstVSO. It then applies the
    ''' same outer-panel rule as qr.
    ''' </summary>
    Private Sub re()

        Try
            If tlsVSB.Visible = True Then
                tlsVSB.Visible = False
                SetXml_KeyValue(g.ap(1302213536), False, g.ap(1302232829))
                tlstVSO.CheckState = CheckState.Unchecked
            Else
                tlsVSB.Visible = True
                SetXml_KeyValue(g.ap(1302213536), True, g.ap(1302232829))
                tlstVSO.CheckState = CheckState.Checked
            End If

            If GetXml_KeyBoolean(XmlDocReference, g.ap(1302215598), g.ap(1302232829)) = True Then
                If GetXml_KeyBoolean(XmlDocReference, g.ap(1302213536), g.ap(1302232829)) = False Then
                    SplitContainer_All.Panel1Collapsed = True
                    Exit Sub
                End If
            End If
            SplitContainer_All.Panel1Collapsed = False
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, g.ap(1302232829), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' The search fields are reset only when the saved collapsed setting is false or bForce is
    ''' true. A forced call does only that reset and skips both plugin steps below.
    ''' </summary>
    Private Sub qq(ByVal bUpdatePlugin As Boolean, ByVal bForce As Boolean)

        '*************************************************************************
        'Remet à blanc tous les champs de recherche.
        '-bUpdatePlugin : Mettre à jour le plugin
        '*************************************************************************

        Try

            If GetXml_KeyBoolean(XmlDocReference, g.ap(1302215598), g.ap(1302232829)) = False OrElse bForce = True Then

                '0) Sauvgarde du mode initiale +++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
                SetXml_KeyValue(g.ap(1302218047), 0, g.ap(1302232829))
                SetXml_KeyValue(g.ap(1302218017), 0, g.ap(1302232829))

                ' The flag is raised while the controls are reset and lowered afterwards. The
                ' Catch also lowers it, so an error does not leave it set.
                SecurityTSVariable.bGlobalInProgress = True
                cboKind.SelectedIndex = 0
                cboSubKind.SelectedIndex = 0
                cboKind.Invalidate()
                cboSubKind.Invalidate()
                CType(dtpStartDate, DateTimePicker).Checked = False
                CType(dtpEndDate, DateTimePicker).Checked = False
                txtSearch.Text = String.Empty

                cboNudOperator.SelectedIndex = 0

                nudValue.Value = 0

                cboNudOperator2.SelectedIndex = 0

                nudValue2.Value = 0

                ' Reapplies the operator display after both operators and values return to their
                ' first entries.
                Set_OperatorNUDDisplay(cboNudOperator, cboNudOperator2, nudValue2)

                'Period Detection
                cboYear.SelectedIndex = -1
                cboMonth.SelectedIndex = -1
                cboTrimester.SelectedIndex = -1

                SecurityTSVariable.bGlobalInProgress = False
            End If

            '4) Update du plugin
            If SecurityTSSetting.EnableMultiSecurity = True AndAlso bForce = False Then
                Dim ExtendComponent As Object = Get_Plugin(g.ap(1302232876), False)
                If ExtendComponent Is Nothing = False Then CType(ExtendComponent, PluginUIInterface.IPlugin).ResetData()
            End If

            If bUpdatePlugin = True AndAlso bForce = False Then
                qq(CType(Nothing, TreeView))
                Update_PluginDone(g.ap(1302232829))
            End If

        Catch ex As Exception
            SecurityTSVariable.bGlobalInProgress = False
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, g.ap(1302232829), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' This handler and the ones below have no logic of their own; they forward to the routine of
    ''' the same or a related name.
    ''' </summary>
    Private Sub qs(ByVal sender As Object, ByVal e As System.EventArgs)

        qs()

    End Sub

    Private Sub qt(ByVal sender As Object, ByVal e As System.EventArgs)

        qt()

    End Sub

    Private Sub qu(ByVal sender As Object, ByVal e As System.EventArgs)

        qu()

    End Sub

    Private Sub qv(ByVal sender As Object, ByVal e As System.EventArgs)

        ra()

    End Sub

    Private Sub qw(ByVal sender As Object, ByVal e As System.EventArgs)

        qr(True)

    End Sub

    Private Sub qx(ByVal sender As Object, ByVal e As System.EventArgs)

        re()

    End Sub

    Private Sub qy(ByVal sender As Object, ByVal e As System.EventArgs)

        qq(True, False)

    End Sub

    Private Sub qz(ByVal sender As Object, ByVal e As System.EventArgs)

        Run_Calc()

    End Sub

    Private Sub ra(ByVal sender As Object, ByVal e As System.EventArgs)

        ra()

    End Sub

    Private Sub rb(ByVal sender As Object, ByVal e As System.EventArgs)

        rb()

    End Sub

    ''' <summary>
    ''' Calls re, then sets tlstVSO from the resulting visibility of tlsVSB.
    ''' </summary>
    Private Sub rc(ByVal sender As Object, ByVal e As System.EventArgs)

        Try
            re()
            If tlsVSB.Visible = True Then
                tlstVSO.CheckState = CheckState.Checked 'Cela reactive l'event Click
            Else
                tlstVSO.CheckState = CheckState.Unchecked
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, g.ap(1302232829), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' Toggles the left panel with a reset, then sets tlstVS to match the resulting collapsed
    ''' state.
    ''' </summary>
    Private Sub rd(ByVal sender As Object, ByVal e As System.EventArgs)

        Try
            qr(True)
            If SplitContainer.Panel1Collapsed = True Then
                tlstVS.CheckState = CheckState.Unchecked
            Else
                tlstVS.CheckState = CheckState.Checked
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, g.ap(1302232829), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' Switches the mode first, then reloads the plugin tables in single mode and refreshes all
    ''' plugin data.
    ''' </summary>
    Private Sub re(ByVal sender As Object, ByVal e As System.EventArgs)

        rf()
        Update_PluginTables(g.ap(1302232829), False, MultiOrSingleMode.SingleMode)
        Update_PluginData(RefreshType.RefreshAll, String.Empty)

    End Sub

    ''' <summary>
    ''' Toggles multi-security mode. Turning it off tells the plugin to apply ticking with 1.
    ''' Turning it on first closes any window reported by another plugin, then applies ticking with
    ''' 0. In both cases the tlstMultiVersion visibility follows the mode.
    ''' </summary>
    Private Sub rf()

        Try
            Dim oOject As Object
            Dim oForm As Object

            If SecurityTSSetting.EnableMultiSecurity = True Then
                'Désactive
                SecurityTSSetting.EnableMultiSecurity = False
                CType(Get_Plugin(g.ap(1302232876), True), PluginUIInterface.IPlugin).ApplyMultiModeTicking(1, False)
                tlstMultiVersion.Visible = False
            Else
                'Close 
                oOject = Run_FunctionStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, g.ap(1302231248)), g.ap(1302231246), g.ap(1302211974), New Object() {g.ap(1302225096)}) 'Return handle
                ' A Nothing result converts to IntPtr.Zero in VB, so the lookup and close step is
                ' skipped.
                If CType(oOject, IntPtr) <> IntPtr.Zero Then
                    oForm = Run_FunctionStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, g.ap(1302231248)), g.ap(1302231246), g.ap(1302212089), New Object() {CType(oOject, IntPtr)})
                    If oForm Is Nothing = False Then
                        CType(oForm, Form).Close()
                    End If
                End If
                'Active 
                SecurityTSSetting.EnableMultiSecurity = True
                CType(Get_Plugin(g.ap(1302232876), True), PluginUIInterface.IPlugin).ApplyMultiModeTicking(0, False)
                tlstMultiVersion.Visible = True
            End If

            'Update du plugin
            Dim p As DataRow
            ' The plugin table row is updated under oLock_T_Plugin and committed right away.
            SyncLock oLock_T_Plugin
                p = oDataSetMain.Tables(g.ap(1302212063)).Rows.Find(g.ap(1302232829))
                p.Item(g.ap(1302212032)) = CType(Get_Plugin(g.ap(1302232829), True), PluginUIInterface.IPlugin).ReturnPluginSelectToShow
                p.AcceptChanges()
            End SyncLock

            Exit Sub

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, g.ap(1302232829), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' Checks every detail row; rg below unchecks them all.
    ''' </summary>
    Private Sub rf(ByVal sender As Object, ByVal e As System.EventArgs)

        qq(True)

    End Sub

    Private Sub rg(ByVal sender As Object, ByVal e As System.EventArgs)

        qq(False)

    End Sub

    Private Sub rh(ByVal sender As Object, ByVal e As System.EventArgs)

        qs()

    End Sub

    Private Sub ri(ByVal sender As Object, ByVal e As System.EventArgs)

        qt()

    End Sub

    Private Sub rj(ByVal sender As Object, ByVal e As System.EventArgs)

        qu()

    End Sub

    Private Sub rk(ByVal sender As Object, ByVal e As System.EventArgs)

        qv()

    End Sub

    Private Sub rl(ByVal sender As Object, ByVal e As System.EventArgs)

        qw()

    End Sub

    Private Sub rm(ByVal sender As Object, ByVal e As System.EventArgs)

        qx()

    End Sub

    Private Sub rn(ByVal sender As Object, ByVal e As System.EventArgs)

        qy()

    End Sub

    ''' <summary>
    ''' Forwards a TSStatus value to another qq overload; rp below does the same with a different
    ''' status.
    ''' </summary>
    Private Sub ro(ByVal sender As Object, ByVal e As System.EventArgs)

        qq(TSStatus.AllValidated)

    End Sub

    Private Sub rp(ByVal sender As Object, ByVal e As System.EventArgs)

        qq(TSStatus.ControlValidated)

    End Sub

    Private Sub rq(ByVal sender As Object, ByVal e As System.EventArgs)

        qz()

    End Sub

    Private Sub rr(ByVal sender As Object, ByVal e As System.EventArgs)

        rc()

    End Sub

    Private Sub rs(ByVal sender As Object, ByVal e As System.EventArgs)

        rd()

    End Sub

    ''' <summary>
    ''' Processes pending window messages before rg runs.
    ''' </summary>
    Private Sub rt(ByVal sender As Object, ByVal e As System.EventArgs)

        Application.DoEvents()
        rg()

    End Sub

    Private Sub ru(ByVal sender As Object, ByVal e As System.EventArgs)

        Application.DoEvents()
        ' Passes this form's window handle to another qq overload after pending messages are
        ' processed.
        qq(Me.Handle)

    End Sub

#End Region

End Class
