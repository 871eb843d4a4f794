' Runs the setup form's system-maintenance actions: purging unused third parties and reloading the
' list, exporting third parties that no invoice references, and resetting the import status. It
' also holds key handlers that pass Enter handling on combos, numeric fields and text boxes to
' shared helpers. The maintenance handlers work through the shared oConnection and oDataSetMain
' and report through oMsg. The first two also set the main form's status label and wait cursor,
' then restore the ready status and default cursor. In all three, an exception is caught and shown
' with its message and stack trace.
Imports System.Text
Imports GesFineBdd
Imports GesFineBdd.BddMod

Partial Public Class F_Setup
    Inherits System.Windows.Forms.Form

#Region "EVENEMENTS"

#Region "Group System"
    ''' <summary>
    ''' Purge third party not more used (All)
    ''' </summary>
    Private Sub PurgeAndLoadThirdParty(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' The status text is set and the bar refreshed before the long work, so the message
            ' shows while the UI thread is busy.
            SharedContext.MainForm.StatusLabelOne.Text = oRM.GetString("Winstatus_Purge")
            SharedContext.MainForm.StatusBar.Refresh() : Windows.Forms.Cursor.Current = Cursors.WaitCursor
            ' The purge runs first so that the list reloaded below reflects the removals.
            Call Purge_ThirdPartyNotMoreUsed()
            '/-----
            Dim iThirdPartyRef As Integer = CType(Run_FunctionStaticFromPlugin(IO.Path.Combine(IO.Path.Combine(My.Application.Info.DirectoryPath, AC_PLUGINNAME), AC_PLUGINFILEUI), AC_PLUGINMAINCLASS, AC_PLUGINMETH_GETTHIRDPARTYREFADD, Nothing), Integer)
            ' Both values come from static plugin methods in files under the plugin folder beside
            ' the executable: the reference from the UI file and the first-add flag from the main
            ' file. The results are cast, so an unexpected return type throws and goes to the
            ' Catch.
            Dim bFirstThirdPartyAdd As Boolean = CType(Run_FunctionStaticFromPlugin(IO.Path.Combine(IO.Path.Combine(My.Application.Info.DirectoryPath, AC_PLUGINNAME), AC_PLUGINFILE), AC_PLUGINMAINCLASS, AC_PLUGINMETH_GETFIRSTTHIRDPARTYADD, Nothing), Boolean)
            ' The third-party list is reloaded using the plugin's first-add flag and reference.
            Call Get_ThirdPartyList(bFirstThirdPartyAdd, iThirdPartyRef)
            '/-----
            If ExecuteSQLNonQuery("DROP index ie_thirdparty_name", oConnection, False, True, False, Nothing, String.Empty) Then
                If ExecuteSQLNonQuery("CREATE INDEX ie_thirdparty_name ON " & _
                                      C_TABLE_THIRDPARTY & " (" & AC_FIELD_THIRD_PARTY_NAME & ")", oConnection, True, True, False, Nothing, String.Empty) Then
                    oMsg.ShowDialog(oRM.GetString("Msg_ImportAddressBook_Update"), _
                                    oRM.GetString("Msg_Title_Information"), Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Information)
                End If
            End If

            ' This is skipped when an exception occurs, so in that case the purge status text and
            ' wait cursor stay as set above.
            SharedContext.MainForm.StatusLabelOne.Text = oRM.GetString("Winstatus_ReadySetup")
            Windows.Forms.Cursor.Current = Cursors.Default
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Msg_Title_Error", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Export Third party not more used
    ''' </summary>
    Private Sub ExportBddLog(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            SharedContext.MainForm.StatusLabelOne.Text = oRM.GetString("Winstatus_Purge")
            SharedContext.MainForm.StatusBar.Refresh() : Windows.Forms.Cursor.Current = Cursors.WaitCursor
            ' The condition keeps third parties whose reference matches no invoice's third-party
            ' reference.
            Dim stQuery As String = AC_FIELD_THIRD_PARTY_REFERENCE & _
                                    " not in (Select distinct " & AC_FIELD_INVOICE_THIRDPARTY_REFERENCE & " from " & AC_TABLE_INVOICE & ")"
            ' The table loaded here into the shared dataset is removed again after the export,
            ' unless an exception skips that removal.
            LoadTableBddInTableDts(C_TABLE_THIRDPARTY, _
                                    stQuery, oConnection, oDataSetMain, Nothing)
            Dim oExport As String = String.Empty
            Dim bHasNotUsed As Boolean = False

            ' A single row whose first column equals AC_NODATA marks an empty result. In that case
            ' the flag set here skips the export.
            If oDataSetMain.Tables(C_TABLE_THIRDPARTY).Rows.Count = 1 AndAlso _
               oDataSetMain.Tables(C_TABLE_THIRDPARTY).Rows(0)(0).ToString() = AC_NODATA Then
                oMsg.ShowDialog(oRM.GetString("Msg_PurgeThirdPartyNotMoreUsed_DATASETVOID"), _
                                oRM.GetString("Msg_Title_Information"), Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Information)
                bHasNotUsed = True
            End If

            If Not bHasNotUsed Then
                'Create only data file that can be beginning with NEW keyword
                Dim stDataToExport As String = BddMod.Get_LogHeader() & AC_NEWKEYWORD & FormCallbacks.GetFileHeader() & _
                                               Environment.NewLine & Environment.NewLine
                ' Only the first column of each row is written, one value per line, after the
                ' header text built above.
                Dim oData As New StringBuilder()
                For Each oDataRow As DataRow In oDataSetMain.Tables(C_TABLE_THIRDPARTY).Rows
                    oData.Append(oDataRow(0).ToString())
                    oData.AppendLine()
                Next

                'export file --------------------------------------------------------------------------
                If oFileFolder.FileExists(stPathFileDB) Then
                    ' The file is written next to the database file, with the system default
                    ' encoding, and only when that file exists. The confirmation message below is
                    ' shown either way.
                    oFileFolder.FileTextWriteMeth2(System.IO.Path.Combine(System.IO.Path.GetDirectoryName(stPathFileDB), AC_EXPORTFANDCfile), _
                                                   stDataToExport & oData.ToString(), System.Text.Encoding.Default, String.Empty)
                End If

                'end -------------------------------------------------------------------------------------
                oMsg.ShowDialog(oRM.GetString("Msg_ExportData") & Environment.NewLine & _
                                Environment.NewLine & oRM.GetString("Msg_SeeFileExport") & SpaceEx(1) & AC_EXPORTFANDCfile, _
                                oRM.GetString("Msg_Title_Information"), Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Information)
            End If
            'delete dtset
            oDataSetMain.Tables.Remove(C_TABLE_THIRDPARTY)
            '------------------------
            SharedContext.MainForm.StatusLabelOne.Text = oRM.GetString("Winstatus_ReadySetup")
            Windows.Forms.Cursor.Current = Cursors.Default
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Msg_Title_Error", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Report status import generate by import third party (active to inactive)
    ''' </summary>
    Private Sub ResetImportStatus(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' The information message appears only when Reset_StatusImport returns True; a False
            ' return shows nothing.
            If Reset_StatusImport(oConnection) Then
                oMsg.ShowDialog(oRM.GetString("Msg_InitStatusImported"), oRM.GetString("Msg_Title_Information"), Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Msg_Title_Error", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.None)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' The combo handlers are identical and both pass the key event to CB_KeyEnterToTab.
    ''' </summary>
    Private Sub ComboFirstKeyEnterToTab(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Call CB_KeyEnterToTab(e)
    End Sub
    Private Sub ComboSecondKeyEnterToTab(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Call CB_KeyEnterToTab(e)
    End Sub
    ''' <summary>
    ''' Numeric fields use their own helper, NUD_KeyEnterToTab, for the same Enter handling.
    ''' </summary>
    Private Sub NumericKeyEnterToTab(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Call NUD_KeyEnterToTab(e)
    End Sub
    Private Sub NumericSelectOnEnter(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The sender is ignored, so this handler always selects NumericUpDown59, whatever control
        ' it is wired to.
        NUD_Select(NumericUpDown59, BddMod.FormType.FormMain)
    End Sub
    ''' <summary>
    ''' Text boxes are handled on KeyPress rather than KeyDown, so they pass a KeyPressEventArgs to
    ''' TB_KeyEnterToTab.
    ''' </summary>
    Private Sub TextBoxKeyPressEnterToTab(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Call TB_KeyEnterToTab(e)
    End Sub

#End Region

End Class
