' Backs a security edit form: it checks typed keys and names against database tables, looks a
' security up on a chosen online source, and shows or enables the source-dependent controls. Each
' table check loads a whole table into the shared dataset oDataSetMain, scans it
' case-insensitively, then removes the table again, so every check reads fresh rows. mKeyTmp and
' mSecurityNameTmp hold the values the record had before editing, and eFormType decides whether a
' clashing entry is put back to that value or cleared. Most handlers catch every exception and
' show its message and stack trace, so errors reach the user as a dialog rather than escaping the
' form.
Imports GesFineBdd.BddMod
Imports GesFineClass.ClassMod
Imports GesFineIcon
Imports SelectSecurity.SecurityVariable

Partial Public Class F_S
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Key the record had before editing; a match with it is not treated as a clash in
    ''' Bt_Restore_Click and Search, and Create mode restores it.
    ''' </summary>
    Private mKeyTmp As String
    ''' <summary>
    ''' Name the record had before editing; Bt_Right_Click1 skips its check when the typed name
    ''' still equals it, and Create mode restores it.
    ''' </summary>
    Private mSecurityNameTmp As String

    ''' <summary>
    ''' Passed to ImportNetData as its first argument during Search.
    ''' </summary>
    Private ParentFrm As F_SM

    Private Sub Bt_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Me.Close()
        Catch ex As Exception
            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, GesFineClass.ClassMod.sCaptionAppliGesFine, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Rejects a changed key that already exists in the security type table. Create mode puts back
    ''' the original key, while Duplicate and Modify clear the box. Focus then returns to the key
    ''' box before the error dialog opens.
    ''' </summary>
    Private Sub Bt_Restore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' AndAlso means the table load in ControlKey runs only when the key really changed.
            ' For example, mKeyTmp "AAA" and a typed " aaa " trim and compare equal ignoring case,
            ' so no lookup happens.
            If String.Compare(mKeyTmp, TB_Key.Text.Trim, True) <> 0 AndAlso ControlKey(TB_Key.Text.Trim) = True Then
                Select Case eFormType

                    Case GesFineBdd.BddMod.FormType.Create

                        TB_Key.Text = mKeyTmp.Trim

                    Case GesFineBdd.BddMod.FormType.Duplicate, GesFineBdd.BddMod.FormType.Modify

                        TB_Key.Text = String.Empty

                End Select

                TB_Key.Select()

                GesFineBdd.BddMod.oMsg.ShowDialog(GesFineBdd.BddMod.oRM.GetString("Ko_Message_Key_Question"), GesFineBdd.BddMod.oRM.GetString("KHeader"), MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Catch ex As Exception
            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, GesFineClass.ClassMod.sCaptionAppliGesFine, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when strIn matches any SecurityKey in the security type table, ignoring case,
    ''' so "abc" matches a stored "ABC". The loop stops at the first match. On any exception it
    ''' shows the error and returns True, so callers treat the key as taken and refuse it.
    ''' </summary>
    Private Function ControlKey(strIn As String) As Boolean

        Try

            Dim bResult As Boolean

            Dim sqlCmd As String

            sqlCmd = "SELECT SecurityKey FROM " & oRefBase.Get_TableName(oTB.SECURITY_TYPE)

            GesFineBdd.BddMod.LoadTableBddInTableDts(oRefBase.Get_Object_DataTable(oTB.SECURITY_TYPE), sqlCmd, GesFineBdd.BddMod.oConnection, GesFineBdd.BddMod.oDataSetMain, Nothing)

            bResult = False

            For Each row As DataRow In GesFineBdd.BddMod.oDataSetMain.Tables(oRefBase.Get_Object_DataTable(oTB.SECURITY_TYPE)).Rows

                If String.Compare(row("SecurityKey").ToString, strIn, True) = 0 Then
                    bResult = True
                    Exit For
                End If

            Next row

            ' Dropping the table keeps the shared dataset free of it, so the next call loads it
            ' again instead of reusing stale rows.
            GesFineBdd.BddMod.oDataSetMain.Tables.Remove(oRefBase.Get_Object_DataTable(oTB.SECURITY_TYPE))

            Return bResult


        Catch ex As Exception

            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, GesFineClass.ClassMod.sCaptionAppliGesFine, MessageBoxButtons.OK, MessageBoxIcon.None)

            Return True

        End Try

    End Function

    ''' <summary>
    ''' Same pattern as Bt_Restore_Click, but for the security name against T_Security. The typed
    ''' name first has SpaceEx(1) removed, and that stripped form is used both for the unchanged
    ''' test and for the table comparison.
    ''' </summary>
    Private Sub Bt_Right_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try

            If String.Compare(TB_SecurityName.Text.Replace(GesFineBdd.BddMod.SpaceEx(1), String.Empty), mSecurityNameTmp, True) <> 0 Then

                Dim sqlCmd As String
                Dim row As System.Data.DataRow
                Dim bSecurityFind As Boolean

                sqlCmd = "SELECT " & SQLField("SecurityName", "T_Security") & " FROM " & SQLTable("T_Security")

                GesFineBdd.BddMod.LoadTableBddInTableDts("T_Security", sqlCmd, GesFineBdd.BddMod.oConnection, GesFineBdd.BddMod.oDataSetMain, Nothing)

                bSecurityFind = False

                For Each row In GesFineBdd.BddMod.oDataSetMain.Tables("T_Security").Rows

                    ' Blank names in the table are skipped, so they never count as a clash.
                    If row.Item("SecurityName").ToString <> String.Empty Then

                        If String.Compare(row.Item("SecurityName").ToString, TB_SecurityName.Text.Replace(GesFineBdd.BddMod.SpaceEx(1), String.Empty), True) = 0 Then
                            bSecurityFind = True
                            Exit For
                        End If

                    End If

                Next row

                ' Removed from the shared dataset once scanned, as in ControlKey, so each check
                ' reloads the table.
                GesFineBdd.BddMod.oDataSetMain.Tables.Remove("T_Security")

                If bSecurityFind = True Then

                    ' Create mode puts back the original name; Duplicate and Modify clear the box
                    ' so the user must type another.
                    Select Case eFormType

                        Case GesFineBdd.BddMod.FormType.Create

                            TB_SecurityName.Text = mSecurityNameTmp

                        Case GesFineBdd.BddMod.FormType.Duplicate, GesFineBdd.BddMod.FormType.Modify

                            TB_SecurityName.Text = String.Empty

                    End Select

                    TB_SecurityName.Select()

                    GesFineBdd.BddMod.oMsg.ShowDialog(GesFineBdd.BddMod.oRM.GetString("Ko_Message_Security_Question"), GesFineBdd.BddMod.oRM.GetString("KHeader"), MessageBoxButtons.OK, MessageBoxIcon.Error)

                End If

            End If

        Catch ex As Exception

            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, GesFineClass.ClassMod.sCaptionAppliGesFine, MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try

    End Sub

    ''' <summary>
    ''' Button entry point; all the work is in Search.
    ''' </summary>
    Private Sub Bt_Search_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Search()

    End Sub

    ''' <summary>
    ''' Looks the typed security name up on the source chosen in CB_SearchSource and proposes the
    ''' code it returns as the key. It needs a non-empty name, a selected source above 0, and a
    ''' passing internet check, and each failed condition shows its own message. A returned code is
    ''' refused when it already exists in the key table, unless it equals mKeyTmp, the record's own
    ''' key.
    ''' </summary>
    Private Sub Search()
        ' Lets the Catch block close the splash only while it is open; it is reset right after the
        ' normal close so an exception after that point does not close it twice.
        Dim bSplashShown As Boolean = False
        Try

            Dim strSource As String

            If TB_SecurityName.Text.Trim <> String.Empty Then

                ' A missing selection converts to 0 here, so it falls to the mandatory-criteria
                ' message.
                If CInt(CB_SearchSource.SelectedValue) > 0 Then

                    ' Passed to the connection check, and shown as the warning text when the check
                    ' fails.
                    strSource = String.Empty

                    If GesFineBdd.BddMod.CheckInternetConnection(False, strSource, GesFineClass.ClassMod.sCaptionAppliGesFine) = True Then

                        'Splash
                        GesFineBdd.BddMod.Run_SubStaticFromPlugin(System.IO.Path.Combine(GesFineClass.ClassMod.FineIni.Info.DirectoryPath, "GesFineIcon.dll"), "GesFineIcon.FormIPSplash", "ShowSplash", GesFineBdd.BddMod.oRM.GetString("KMsgLoadingData"), True)
                        bSplashShown = True

                        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

                        ' A single import entry is built: its code list holds the trimmed name as
                        ' both key and value, and its row array has room for one DataRow.
                        Dim aoSourceDataToImport(0) As GesFineBdd.BddMod.SourceDataToImport

                        With aoSourceDataToImport(0)

                            'Don't import quotes & historique
                            .dDateEnd = Nothing
                            .dDateLast = Nothing

                            .slListCodeReference = New SortedList
                            .slListCodeReference.Add(TB_SecurityName.Text.Trim, TB_SecurityName.Text.Trim)

                            .oDataRowInOut = New DataRow(0) {}

                        End With

                        ' ImportNetData fills this with a SortedList whose first value is read
                        ' below as the found code.
                        Dim sCodeReturn As Object = Nothing

                        Dim oStatusStrip As StatusStrip = GesFineBdd.BddMod.Run_FunctionStaticFromPlugin(System.IO.Path.Combine(GesFineClass.ClassMod.FineIni.Info.DirectoryPath, "GesFineIcon.dll"), "GesFineIcon.FormIPSplash", "Get_StatusStrip", Nothing)

                        GesFineBdd.BddMod.ImportNetData(ParentFrm,
                                                        oStatusStrip,
                                                        oIcon.ImageList_connection,
                                                        oConnection,
                                                        oDataSetMain,
                                                        Nothing,
                                                        GesFineBdd.BddMod.Get_SourceFromId(CInt(CB_SearchSource.SelectedValue), oConnection, oDataSetMain),
                                                        aoSourceDataToImport,
                                                        sCodeReturn,
                                                        Nothing, 0, 0)

                        'Splash
                        GesFineBdd.BddMod.Run_SubStaticFromPlugin(System.IO.Path.Combine(GesFineClass.ClassMod.FineIni.Info.DirectoryPath, "GesFineIcon.dll"), "GesFineIcon.FormIPSplash", "CloseSplash", True)
                        bSplashShown = False

                        System.Windows.Forms.Cursor.Current = Cursors.Default

                        ' All three tests must pass: a result exists, it has at least one entry,
                        ' and the first value is not empty; otherwise the user is told nothing was
                        ' found.
                        If sCodeReturn Is Nothing = False AndAlso CType(sCodeReturn, SortedList).Count > 0 AndAlso CType(sCodeReturn, SortedList).GetByIndex(0).ToString <> String.Empty Then

                            Dim sSecurityName As String = CType(sCodeReturn, SortedList).GetByIndex(0).ToString

                            ' ControlKey False means no security type row uses this code yet.
                            ' Equality with mKeyTmp means the code is the record's own original
                            ' key, so it is allowed either way.
                            If ControlKey(sSecurityName) = False OrElse String.Compare(mKeyTmp, sSecurityName, True) = 0 Then

                                ' An empty key box is filled silently. A different key asks before
                                ' replacing it. A key equal to the code, ignoring case, only
                                ' reports that it was found.
                                If TB_Key.Text = String.Empty Then
                                    TB_Key.Text = sSecurityName
                                ElseIf String.Compare(TB_Key.Text.Trim, sSecurityName, True) <> 0 Then
                                    If GesFineBdd.BddMod.oMsg.ShowDialog(String.Format(GesFineBdd.BddMod.oRM.GetString("KEnterpriseFind"), sSecurityName), GesFineBdd.BddMod.oRM.GetString("KHeader"), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                                        TB_Key.Text = sSecurityName
                                    End If
                                Else
                                    GesFineBdd.BddMod.oMsg.ShowDialog(String.Format(GesFineBdd.BddMod.oRM.GetString("KEnterpriseFindStatus"), sSecurityName), GesFineBdd.BddMod.oRM.GetString("KHeader"), MessageBoxButtons.OK, MessageBoxIcon.Information)
                                End If
                            Else
                                GesFineBdd.BddMod.oMsg.ShowDialog(String.Format(GesFineBdd.BddMod.oRM.GetString("Ko_Message_Key_Question"), sSecurityName), GesFineBdd.BddMod.oRM.GetString("KHeader"), MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                        Else
                            GesFineBdd.BddMod.oMsg.ShowDialog(GesFineBdd.BddMod.oRM.GetString("KEnterpriseNotFind"), GesFineBdd.BddMod.oRM.GetString("KHeader"), MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                    Else
                        GesFineBdd.BddMod.oMsg.ShowDialog(strSource, GesFineBdd.BddMod.oRM.GetString("KHeader"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                Else
                    GesFineBdd.BddMod.oMsg.ShowDialog(GesFineBdd.BddMod.oRM.GetString("KMsgMandatoryCriteria"), GesFineBdd.BddMod.oRM.GetString("KHeader"), MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            Else
                GesFineBdd.BddMod.oMsg.ShowDialog(GesFineBdd.BddMod.oRM.GetString("KMsgMandatorySecurityName"), GesFineBdd.BddMod.oRM.GetString("KHeader"), MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception

            ' Restores the splash and cursor state before showing the error, because the exception
            ' may have come from inside the import.
            If bSplashShown = True Then
                GesFineBdd.BddMod.Run_SubStaticFromPlugin(System.IO.Path.Combine(GesFineClass.ClassMod.FineIni.Info.DirectoryPath, "GesFineIcon.dll"), "GesFineIcon.FormIPSplash", "CloseSplash", True)
            End If

            System.Windows.Forms.Cursor.Current = Cursors.Default

            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, GesFineClass.ClassMod.sCaptionAppliGesFine, MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try

    End Sub

    ''' <summary>
    ''' Turns Enter into a move to the next control; the other one-line KeyPress and KeyDown
    ''' handlers below do the same for their boxes.
    ''' </summary>
    Private Sub TB_Key_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        GesFineBdd.BddMod.TB_KeyEnterToTab(e)

    End Sub

    ''' <summary>
    ''' Shows the splash with this form's handle, then refills the currency combo. The current
    ''' selection text is passed when there is one, and an empty string when there is none.
    ''' </summary>
    Private Sub F_S_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try

            GesFineBdd.BddMod.Run_SubStaticFromPlugin(System.IO.Path.Combine(GesFineClass.ClassMod.FineIni.Info.DirectoryPath, "GesFineIcon.dll"), "GesFineIcon.FormIPSplash", "ShowSplash", Me.Handle)

            If CB_Currency.SelectedItem IsNot Nothing Then
                GesFineBdd.BddMod.Get_CurrencyCombo(CB_Currency, False, CB_Currency.SelectedItem.ToString, SecurityVariable.bGlobalInProgress)
            Else
                GesFineBdd.BddMod.Get_CurrencyCombo(CB_Currency, False, String.Empty, SecurityVariable.bGlobalInProgress)
            End If

        Catch ex As Exception

            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, GesFineClass.ClassMod.sCaptionAppliGesFine, MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try

    End Sub

    Private Sub CB_Source_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

        GesFineBdd.BddMod.CB_KeyEnterToTab(e)

    End Sub

    Private Sub TB_SecurityName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        GesFineBdd.BddMod.TB_KeyEnterToTab(e)

    End Sub

    Private Sub CB_DividendsSource_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

        GesFineBdd.BddMod.CB_KeyEnterToTab(e)

    End Sub

    Private Sub CB_ADPSource_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

        GesFineBdd.BddMod.CB_KeyEnterToTab(e)

    End Sub

    ''' <summary>
    ''' Ignored while bGlobalInProgress is set, so programmatic filling does not change visibility.
    ''' A source value of 1 hides the quotes checkbox and the feed controls; any other value shows
    ''' the checkbox and lets its checked state decide the feed controls.
    ''' </summary>
    Private Sub CB_Source_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try

            If SecurityVariable.bGlobalInProgress = False Then
                If CInt(CB_Source.SelectedValue) = 1 Then
                    CB_Quotes.Visible = False
                    Activation_Feed(False)
                Else
                    CB_Quotes.Visible = True
                    Activation_Feed(CB_Quotes.Checked)
                End If

            End If

        Catch ex As Exception

            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, GesFineClass.ClassMod.sCaptionAppliGesFine, MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try

    End Sub

    ''' <summary>
    ''' Shows or hides the ODP quote, bond source, frequency, accrued and price controls together.
    ''' Hiding also sets the three combos' SelectedIndex to -1, so no hidden selection stays behind;
    ''' the accrued and price controls are only hidden.
    ''' </summary>
    Private Sub Activation_Feed(ByVal ask As Boolean)

        Try

            If ask = True Then

                LB_ODPQuote.Visible = True
                CB_ODPQuote.Visible = True
                LB_BondSource.Visible = True
                CB_BondSource.Visible = True
                LB_ODPFrequency.Visible = True
                CB_ODPFrequency.Visible = True
                CB_ODPAccrued.Visible = True
                CB_ODPPrice.Visible = True

            Else

                LB_ODPQuote.Visible = False
                CB_ODPQuote.Visible = False
                CB_ODPQuote.SelectedIndex = -1
                LB_BondSource.Visible = False
                CB_BondSource.Visible = False
                CB_BondSource.SelectedIndex = -1
                LB_ODPFrequency.Visible = False
                CB_ODPFrequency.Visible = False
                CB_ODPFrequency.SelectedIndex = -1
                CB_ODPAccrued.Visible = False
                CB_ODPPrice.Visible = False

            End If

        Catch ex As Exception

            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, GesFineClass.ClassMod.sCaptionAppliGesFine, MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try

    End Sub

    ''' <summary>
    ''' Keeps the feed controls in step with the checkbox each time it changes.
    ''' </summary>
    Private Sub CB_Quotes_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Activation_Feed(CB_Quotes.Checked)
    End Sub

    Private Sub CB_Currency_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

        GesFineBdd.BddMod.CB_KeyEnterToTab(e)

    End Sub

    ''' <summary>
    ''' CB_DividendsSource has both this KeyPress handler and the KeyDown handler above, using the
    ''' text-box and combo forms of the Enter helper.
    ''' </summary>
    Private Sub CB_DividendsSource_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        GesFineBdd.BddMod.TB_KeyEnterToTab(e)

    End Sub

    ''' <summary>
    ''' The next three handlers pass the chosen source id and the section tag (Source1, Source2,
    ''' Source4) to Activation_SourceFireld. Like CB_Source, they do nothing while bGlobalInProgress
    ''' is set.
    ''' </summary>
    Private Sub CB_DividendsSource_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If SecurityVariable.bGlobalInProgress = False Then
            Activation_SourceFireld(CInt(CB_DividendsSource.SelectedValue), GesFineBdd.BddMod.SourceImportedData.Source1)
        End If

    End Sub

    Private Sub CB_ADPSource_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If SecurityVariable.bGlobalInProgress = False Then
            Activation_SourceFireld(CInt(CB_ADPSource.SelectedValue), GesFineBdd.BddMod.SourceImportedData.Source2)
        End If

    End Sub

    Private Sub CB_BondSource_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If SecurityVariable.bGlobalInProgress = False Then
            Activation_SourceFireld(CInt(CB_BondSource.SelectedValue), GesFineBdd.BddMod.SourceImportedData.Source4)
        End If

    End Sub

    ''' <summary>
    ''' Enables or disables the controls of one section based on the source behind id. A Manual
    ''' reference, or a reference value of 0 or less, disables them. Any other reference enables
    ''' them.
    ''' </summary>
    Private Sub Activation_SourceFireld(ByVal id As Integer, ByVal caller As GesFineBdd.BddMod.SourceImportedData)

        Try

            Dim NewSource As GesFineBdd.BddMod.Source = GesFineBdd.BddMod.Get_SourceFromId(id, GesFineBdd.BddMod.oConnection, GesFineBdd.BddMod.oDataSetMain)

            ' Get_SourceFromId resolves id through the shared connection and dataset each time, so
            ' a source edited in the database takes effect on the next selection.
            If NewSource.oSourceReference = GesFineBdd.BddMod.SourceReference.Manual OrElse NewSource.oSourceReference <= 0 Then
                Select Case caller

                    Case GesFineBdd.BddMod.SourceImportedData.Source1

                        ' The dividends and ADP sections also reset their calc or quote combo to
                        ' no selection when disabled; the bond section only toggles Enabled.
                        LB_DividendsCalc.Enabled = False
                        CB_DividendsCalc.Enabled = False
                        LB_DividendsFeed.Enabled = False
                        CB_DividendsCalc.SelectedIndex = -1
                        CB_DividendsFeed.Enabled = False

                    Case GesFineBdd.BddMod.SourceImportedData.Source2

                        LB_ADPQuote.Enabled = False
                        CB_ADPQuote.Enabled = False
                        LB_ADPPrice.Enabled = False
                        CB_ADPQuote.SelectedIndex = -1
                        CB_ADPPrice.Enabled = False

                    Case GesFineBdd.BddMod.SourceImportedData.Source4

                        CB_ODPAccrued.Enabled = False
                        CB_ODPPrice.Enabled = False

                End Select
            Else
                Select Case caller

                    Case GesFineBdd.BddMod.SourceImportedData.Source1

                        LB_DividendsCalc.Enabled = True
                        CB_DividendsCalc.Enabled = True
                        LB_DividendsFeed.Enabled = True
                        CB_DividendsFeed.Enabled = True

                    Case GesFineBdd.BddMod.SourceImportedData.Source2

                        LB_ADPQuote.Enabled = True
                        CB_ADPQuote.Enabled = True
                        LB_ADPPrice.Enabled = True
                        CB_ADPPrice.Enabled = True

                    Case GesFineBdd.BddMod.SourceImportedData.Source4

                        CB_ODPAccrued.Enabled = True
                        CB_ODPPrice.Enabled = True

                End Select
            End If

        Catch ex As Exception

            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, GesFineClass.ClassMod.sCaptionAppliGesFine, MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try

    End Sub

    Private Sub CB_ADPQuote_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

        GesFineBdd.BddMod.CB_KeyEnterToTab(e)

    End Sub

    Private Sub CB_ODPQuote_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

        GesFineBdd.BddMod.CB_KeyEnterToTab(e)

    End Sub

    Private Sub CB_ODPAccrued_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

        GesFineBdd.BddMod.CB_KeyEnterToTab(e)

    End Sub

    Private Sub CB_ODPPrice_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

        GesFineBdd.BddMod.CB_KeyEnterToTab(e)

    End Sub

    Private Sub CB_DividendsCalc_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

        GesFineBdd.BddMod.CB_KeyEnterToTab(e)

    End Sub

    ''' <summary>
    ''' Hands the chosen calculation value and the Source1 tag to Activation_QuoteField; the next
    ''' handler does the same for the ADP quote with Source2.
    ''' </summary>
    Private Sub CB_DividendsCalc_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Activation_QuoteField(CInt(CB_DividendsCalc.SelectedValue), GesFineBdd.BddMod.SourceImportedData.Source1)

    End Sub

    Private Sub CB_ADPQuote_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Activation_QuoteField(CInt(CB_ADPQuote.SelectedValue), GesFineBdd.BddMod.SourceImportedData.Source2)

    End Sub
End Class
