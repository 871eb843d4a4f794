' Imports and exports security transaction data for the F_TSOM form, working with a file whose
' path and format id come from a format-selection dialog opened through a plugin. Both menu
' handlers first ask a plugin whether the current tab qualifies, then check that no import is
' already running before opening that dialog. The import side reads the file into lines and hands
' them to BddMod.ImportTSOFormatted, then clears its temporary tables and reports the outcome. The
' export side loads the rows into a temporary DataSet table, builds the file text in a
' StringBuilder and returns a signed result code that the export handler turns into a message.
Imports GesFineClass
Imports GesFineBdd
Imports GesFineBdd.BddMod

Partial Public Class F_TSOM
    Inherits Form

#Region "Events"

    ''' <summary>
    ''' Runs one import for an already chosen file; nothing happens, and no message is shown, unless
    ''' the format id is positive and the file exists. The import status flag is set on entry and
    ''' reset in every branch except the one that opens F_TSOImport, so that window's flow owns the
    ''' reset.
    ''' </summary>
    Private Sub Import(ByVal e As IntPtr, ByVal oFormatFile As BddMod.FormatFile)
        Try
            If oFormatFile.iIdFormat > 0 AndAlso oFileFolder.FileExists(oFormatFile.stFile) Then
                Set_StatusImport(True, BddMod.ImportType.Security, oConnection)
                ' stProgress is passed to Get_FormatImportFromId and is reused below as the prefix
                ' of the four temporary table names removed once the import has run.
                Dim stProgress As String = g.ap(1302211716)
                Dim oFormatImport As BddMod.FormatImport = Get_FormatImportFromId(oConnection, oDataSetMain, oFormatFile.iIdFormat, True, False, stProgress, False)
                'Importation
                Dim oListLines As New System.Collections.ArrayList
                ' The Else branch is reached only when the extension equals the value tested here,
                ' so its Select Case always takes its first case; every other extension is read as
                ' plain text lines.
                If oFormatImport.stExtension <> g.ap(1302211836) Then

                    'Ouverture du fichier en lecture
                    Dim oFile As New System.IO.StreamReader(oFormatFile.stFile, System.Text.Encoding.Default)
                    Dim stTemp As String = String.Empty
                    'On recharge les données ligne par ligne
                    Do
                        ' ReadLine returns Nothing at end of file, which both skips the Add and
                        ' ends the loop; an empty file leaves oListLines empty.
                        stTemp = oFile.ReadLine
                        If stTemp IsNot Nothing Then
                            oListLines.Add(stTemp)
                        End If
                    Loop While (stTemp IsNot Nothing)
                    oFile.Close()
                Else
                    Select Case oFormatImport.stExtension
                        Case g.ap(1302211836)
                            ' For this extension the line list is built by ImportTSOQif from the
                            ' file and the format, replacing the empty list created above.
                            oListLines = BddMod.ImportTSOQif.toArraylistFromFile(oFormatFile.stFile, oFormatImport)
                        Case Else
                    End Select
                End If

                ' These locals start with their defaults and are read again after
                ' ImportTSOFormatted, which receives all of them; the branches below depend on the
                ' values they hold at that point.
                Dim bClearAllTable As Boolean = False

                'List de toutes les erreurs
                Dim iSortedListError As New System.Collections.SortedList
                Dim iYear As New System.Collections.SortedList
                Dim iCount As Integer = 0
                Dim bShowError As Boolean = True

                ' The plugin DLL path is built from the application folder each time; the returned
                ' object is taken as the StatusStrip handed to the import routine.
                Dim statusStrip1 As StatusStrip = BddMod.Run_FunctionStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, g.ap(1302231248)), g.ap(1302231246), g.ap(1302211810), Nothing)

                ' The two calls around the import pass 0 and then 100 out of 100 with the same
                ' localized text, so progress shows as started before the lines are processed and
                ' as finished after.
                BddMod.Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, g.ap(1302231248)), g.ap(1302231246), g.ap(1302223847), 1, 0, 100, oRM.GetString(g.ap(1302231044)), False, String.Empty, True)
                BddMod.ImportTSOFormatted(Me, statusStrip1, g.ap(1302211776), System.Globalization.CultureInfo.CurrentCulture, oConnection, oDataSetMain, BddMod.ImportOriginType.Security, oFormatImport, oListLines, stProgress, iSortedListError, iCount, bShowError, bClearAllTable)
                BddMod.Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, g.ap(1302231248)), g.ap(1302231246), g.ap(1302223847), 1, 100, 100, oRM.GetString(g.ap(1302231044)), False, String.Empty, True)

                ' The four temporary tables share the stProgress prefix; each is removed only if
                ' present, so a run that never created one does not fail here.
                If oDataSetMain.Tables(stProgress & g.ap(1302211644)) IsNot Nothing Then oDataSetMain.Tables.Remove(stProgress & g.ap(1302211644))
                If oDataSetMain.Tables(stProgress & g.ap(1302211631)) IsNot Nothing Then oDataSetMain.Tables.Remove(stProgress & g.ap(1302211631))
                If oDataSetMain.Tables(stProgress & g.ap(1302211604)) IsNot Nothing Then oDataSetMain.Tables.Remove(stProgress & g.ap(1302211604))
                If oDataSetMain.Tables(stProgress & g.ap(1302211588)) IsNot Nothing Then oDataSetMain.Tables.Remove(stProgress & g.ap(1302211588))

                ' Results are reported only when bClearAllTable comes back True; otherwise the
                ' status flag is simply reset.
                If bClearAllTable Then
                    ' Errors or a positive count open the import result window with the sorted
                    ' error list and the count, instead of the short message below.
                    If iSortedListError.Count > 0 OrElse iCount > 0 Then
                        Dim oFrmImport As New F_TSOImport
                        Dim m_FormType As Type = oFrmImport.[GetType]()
                        ' A non-public instance property of F_TSOImport, found by reflection under
                        ' the name given here, is set to True before the window is opened.
                        Dim m_CompatibleProperty As System.Reflection.PropertyInfo = m_FormType.GetProperty(g.ap(1302211703), System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance)
                        m_CompatibleProperty.SetValue(oFrmImport, True, Nothing)

                        ' The handle received by the menu handler is stored on the window as its
                        ' parent handle before Open is called.
                        oFrmImport.oHandleParent = e
                        oFrmImport.Open(Me, iSortedListError, iCount)
                        oFrmImport.Activate()

                    Else
                        Dim iNews As Integer
                        ' iNews is -1 only when nothing was counted and bShowError was turned off;
                        ' for example iCount 0 with bShowError True gives 0. The value picks the
                        ' message ImportTSOMsg shows.
                        If iCount = 0 AndAlso bShowError = False Then
                            iNews = -1
                        Else
                            iNews = 0
                        End If
                        SecurityTSVariable.ImportTSOMsg(iNews)
                        Set_StatusImport(False, BddMod.ImportType.Security, oConnection)
                    End If
                Else
                    Set_StatusImport(False, BddMod.ImportType.Security, oConnection)
                End If
            End If
        Catch ex As Exception
            ' On any failure the status flag is reset first, then progress is forced to 100 out of
            ' 100 with an empty text, a further plugin routine is called with True, and the
            ' exception text and stack trace are shown.
            Set_StatusImport(False, BddMod.ImportType.Security, oConnection)
            BddMod.Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, g.ap(1302231248)), g.ap(1302231246), g.ap(1302223847), 1, 100, 100, String.Empty, True, String.Empty, True)

            BddMod.Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, g.ap(1302231248)), g.ap(1302231246), g.ap(1302231102), True)
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, g.ap(1302232829), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    ''' <summary>
    ''' Import menu entry; e is the handle later given to F_TSOImport as its parent. The plugin
    ''' check must return a positive value, otherwise an information message is shown and nothing is
    ''' imported.
    ''' </summary>
    Private Sub mnuSec_Import_TSO_Click(ByVal e As IntPtr)
        Try
            'Controle si la ligne trésorerie est l'objet de la fiche
            Dim iOnglet As Integer = BddMod.Run_FunctionStaticFromPlugin(IO.Path.Combine(IO.Path.Combine(My.Application.Info.DirectoryPath, g.ap(1302223671)), g.ap(1302223649)), g.ap(1302223642), g.ap(1302223734), Nothing)

            If iOnglet > 0 Then
                ' A zero handle from this plugin call lets a new import start; a non-zero handle
                ' is passed back to the plugin below, and the form it returns is brought forward
                ' with Select instead.
                Dim oFormatFile1 As Object = BddMod.Run_FunctionStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, g.ap(1302231248)), g.ap(1302231246), g.ap(1302211974), g.ap(1302225096))
                If CType(oFormatFile1, IntPtr) = IntPtr.Zero Then
                    ' A second import is refused while the shared status flag says one is running,
                    ' since Import sets that flag for the whole run.
                    If BddMod.Get_StatusImport(oConnection, oDataSetMain).bImportData = False Then
                        ' The selection dialog receives the format type, an integer pair made of a
                        ' key read from the reference XML and 4, and this form's handle; Nothing
                        ' means the user chose no file.
                        Dim oFormatFileForm = BddMod.Run_FunctionStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, g.ap(1302231248)), g.ap(1302231246), g.ap(1302211682), New Object() {BddMod.FormatType.Security, New Integer() {BddMod.GetXml_KeyInteger(BddMod.XmlDocReference, g.ap(1302211675), String.Empty), 4}, Me.Handle})
                        If oFormatFileForm IsNot Nothing Then
                            ' DoEvents lets the closed dialog repaint before the progress display
                            ' starts and the import blocks the UI thread.
                            Application.DoEvents()
                            BddMod.Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, g.ap(1302231248)), g.ap(1302231246), g.ap(1302231081), BddMod.oRM.GetString(g.ap(1302231044)), True)
                            Dim oFormatFile As BddMod.FormatFile = CType(oFormatFileForm, BddMod.FormatFile)
                            Import(e, oFormatFile)

                            ' The same closing plugin call is made whether Import succeeded or
                            ' handled its own exception.
                            BddMod.Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, g.ap(1302231248)), g.ap(1302231246), g.ap(1302231102), True)

                        End If

                    Else
                        oMsg.ShowDialog(BddMod.oRM.GetString(g.ap(1302212513)), BddMod.oRM.GetString(g.ap(1302231135)), MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                Else
                    Dim oFrmOpen = BddMod.Run_FunctionStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, g.ap(1302231248)), g.ap(1302231246), g.ap(1302212089), New Object() {CType(oFormatFile1, IntPtr)})
                    If oFrmOpen IsNot Nothing Then
                        DirectCast(oFrmOpen, Form).Select()
                    End If
                End If
            Else
                oMsg.ShowDialog(BddMod.oRM.GetString(g.ap(1302212511)), BddMod.oRM.GetString(g.ap(1302231135)), MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, g.ap(1302232829), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

#End Region

#Region "Functions"

    ''' <summary>
    ''' Returns the number of rows loaded for export on success, 0 when nothing was written (invalid
    ''' format, empty output or no rows), -1 when writing the file failed, -2 on an exception, and
    ''' -3 when the user declined to overwrite an existing file.
    ''' </summary>
    Private Function Export(ByVal oFormatFile As BddMod.FormatFile) As Long
        Try
            Dim bUserOk As Boolean = False
            Dim MyResult As Int32 = 0

            'Verification si le fichier existe
            If oFileFolder.FileExists(oFormatFile.stFile) Then
                ' Overwriting needs explicit confirmation, with Cancel as the default button; the
                ' wait cursor is only set once the user accepts.
                If oMsg.ShowDialog(BddMod.oRM.GetString(g.ap(1302212490)), BddMod.oRM.GetString(g.ap(1302212579)), MessageBoxButtons.OKCancel, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.OK Then
                    Cursor.Current = Cursors.WaitCursor
                    Application.DoEvents()
                    bUserOk = True
                Else
                    ' On Cancel the export dialog is opened again through the menu handler, so a
                    ' new export runs inside this call before -3 is returned; the caller shows no
                    ' message for -3.
                    mnuSec_Export_TSO_Click()
                    MyResult = -3
                End If
            Else
                bUserOk = True
            End If

            If bUserOk Then
                Dim oFormatFile2 As BddMod.FormatImport = BddMod.Get_FormatImportFromId(oConnection, oDataSetMain, oFormatFile.iIdFormat, False, False, Nothing, False)
                Dim myTable As String = g.ap(1302212315)

                ' Export proceeds only with a valid format id and either a non-empty column list
                ' or the extension handled by qq, which needs no column list.
                If oFormatFile2.iIdFormat > 0 AndAlso ((oFormatFile2.oListOfColumns IsNot Nothing AndAlso oFormatFile2.oListOfColumns.Length > 0) OrElse oFormatFile2.stExtension = g.ap(1302211836)) Then

                    'requete sur les données existantes pour créer la table temporaire
                    Dim SqlQuery As String = String.Empty
                    ' The security filter clause is added only for a positive security id;
                    ' otherwise an empty string is inserted and only the account id restricts the
                    ' rows.
                    If oFormatFile.iIdSecurity > 0 Then
                        SqlQuery = g.ap(1302216213) & oFormatFile.iIdSecurity.ToString & g.ap(1302216681)
                    End If
                    'Affectation d'information de requete
                    Dim oResult2 As String = String.Concat(New String() {g.ap(1302212561), CStr(oFormatFile.iIdSecurityAccount), SqlQuery, g.ap(1302212424), CStr(100), g.ap(1302222849), CStr(200), g.ap(1302222849), CStr(120), g.ap(1302222849), CStr(130), g.ap(1302222849), CStr(10), g.ap(1302222849), CStr(140), g.ap(1302222849), CStr(150), g.ap(1302222849), CStr(170), g.ap(1302222849), CStr(180), g.ap(1302212268)})
                    ' The result is loaded into the temporary table named by myTable inside
                    ' oDataSetMain; its row count becomes the success value further down.
                    BddMod.LoadTableBddInTableDts(myTable, oResult2, oConnection, oDataSetMain, Nothing)


                    Dim oSBuilder As New Text.StringBuilder
                    'Ajout du contenu complémentaire
                    Select Case oFormatFile2.stExtension
                        Case g.ap(1302211836)
                            ' For this extension the whole file body is built by qq from the
                            ' temporary table, and no header row or separator is used.
                            qq(myTable, oFormatFile2, oSBuilder)
                        Case Else

                            'Affectation des titres et separateurs si existant
                            Dim stSeparateur As String = BddMod.ImportFormatFieldSeparator(oFormatFile2.oFieldSeparator)

                            'Attribution des titres
                            If oFormatFile2.bStartRow = True Then 'Sauf Qif Fichier
                                Dim stFormatText As String = String.Empty

                                For Each oRow As DataRow In oDataSetMain.Tables(g.ap(1302212296)).Rows
                                    Select Case CInt(oRow(g.ap(1302225882)).ToString)
                                        Case 305 'Information ID
                                            stFormatText = BddMod.ExportFormatText(oRM.GetString(g.ap(1302212138)), oFormatFile2)
                                        Case 310 'Date
                                            stFormatText = BddMod.ExportFormatText(oRM.GetString(g.ap(1302212102)), oFormatFile2)
                                        Case 315 'Security
                                            stFormatText = BddMod.ExportFormatText(oRM.GetString(g.ap(1302231331)), oFormatFile2)
                                        Case 320 'Groupe
                                            stFormatText = BddMod.ExportFormatText(oRM.GetString(g.ap(1302224431)), oFormatFile2)
                                        Case 322 'Account
                                            stFormatText = BddMod.ExportFormatText(oRM.GetString(g.ap(1302224409)), oFormatFile2)
                                        Case 325 'Currency
                                            stFormatText = BddMod.ExportFormatText(oRM.GetString(g.ap(1302224508)), oFormatFile2)
                                        Case 330 'Type
                                            stFormatText = BddMod.ExportFormatText(oRM.GetString(g.ap(1302224488)), oFormatFile2)
                                        Case 335 'Action
                                            stFormatText = BddMod.ExportFormatText(oRM.GetString(g.ap(1302212222)), oFormatFile2)
                                        Case 340 'Montant
                                            stFormatText = BddMod.ExportFormatText(oRM.GetString(g.ap(1302223295)), oFormatFile2)
                                        Case 345 'Montant CT
                                            stFormatText = BddMod.ExportFormatText(oRM.GetString(g.ap(1302223273)), oFormatFile2)
                                        Case 350 'Cours
                                            stFormatText = BddMod.ExportFormatText(oRM.GetString(g.ap(1302223234)), oFormatFile2)
                                        Case 355 'Nombre Securities
                                            stFormatText = BddMod.ExportFormatText(oRM.GetString(g.ap(1302223330)), oFormatFile2)
                                        Case 360 'Accrued coupon
                                            stFormatText = BddMod.ExportFormatText(oRM.GetString(g.ap(1302223301)), oFormatFile2)
                                        Case 365 'Frais
                                            stFormatText = BddMod.ExportFormatText(oRM.GetString(g.ap(1302223163)), oFormatFile2)
                                        Case 370 'Rate
                                            stFormatText = BddMod.ExportFormatText(oRM.GetString(g.ap(1302223120)), oFormatFile2)
                                        Case 375 'Dividends
                                            stFormatText = BddMod.ExportFormatText(oRM.GetString(g.ap(1302212181)), oFormatFile2)
                                        Case 380 'Devise Correlation
                                            stFormatText = BddMod.ExportFormatText(oRM.GetString(g.ap(1302212161)), oFormatFile2)
                                        Case 390 'Remarques
                                            stFormatText = BddMod.ExportFormatText(oRM.GetString(g.ap(1302211001)), oFormatFile2)
                                        Case Else
                                    End Select

                                    'Construction de la ligne
                                    oSBuilder.Append(stFormatText)
                                    oSBuilder.Append(stSeparateur)
                                Next
                                ' Each caption is followed by the separator, so one trailing
                                ' character is removed before the line break ends the header row.
                                oSBuilder.Remove(oSBuilder.Length - 1, 1)
                                oSBuilder.AppendLine()
                            End If

                            ' Data rows are appended after the header, using the same column table
                            ' and separator so fields line up with the captions.
                            ExportSecurityTS(myTable, g.ap(1302212296), oFormatFile2, stSeparateur, oSBuilder)
                    End Select

                    ' Nothing is written when the builder is empty, so an existing file is left as
                    ' is and the result stays 0.
                    If oSBuilder.Length > 0 Then
                        Dim stContProduct As String = oSBuilder.ToString

                        Dim stErrMsg As String = String.Empty
                        ' The file is written with the default ANSI encoding; on success the
                        ' result is the number of rows in the temporary table, for example 12 rows
                        ' give 12 and a success message with the file path.
                        If oFileFolder.FileTextWriteMeth2(oFormatFile.stFile, stContProduct, System.Text.Encoding.Default, stErrMsg) = True Then
                            MyResult = oDataSetMain.Tables(myTable).Rows.Count
                        Else
                            MyResult = -1
                        End If
                    End If

                    'Suppression de la table temporaire
                    oDataSetMain.Tables.Remove(myTable)
                End If

                'Suppression de la table temporaire
                If oDataSetMain.Tables(g.ap(1302212296)) IsNot Nothing Then oDataSetMain.Tables.Remove(g.ap(1302212296))
            End If

            Return MyResult
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, g.ap(1302232829), MessageBoxButtons.OK, MessageBoxIcon.None)
            Return -2
        End Try
    End Function

#End Region

    ''' <summary>
    ''' Export menu entry; it runs the same tab and import-status checks as the import handler, then
    ''' maps the result of Export to a message: above 0 success with the file path, 0 nothing
    ''' exported, -1 write error with an extra hint, -2 a general error, and -3 nothing.
    ''' </summary>
    Private Sub mnuSec_Export_TSO_Click()
        Try
            'Controle si la ligne trésorerie est l'objet de la fiche
            Dim iOnglet As Integer = BddMod.Run_FunctionStaticFromPlugin(IO.Path.Combine(IO.Path.Combine(My.Application.Info.DirectoryPath, g.ap(1302223671)), g.ap(1302223649)), g.ap(1302223642), g.ap(1302223734), Nothing)

            If iOnglet > 0 Then
                If BddMod.Get_StatusImport(oConnection, oDataSetMain).bImportData = False Then
                    ' The selection dialog is opened with the export format type, the same XML key
                    ' and 4, and this form's handle; Nothing means the user cancelled.
                    Dim oFormatFileForm = BddMod.Run_FunctionStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, g.ap(1302231248)), g.ap(1302231246), g.ap(1302211682), New Object() {BddMod.FormatType.SecurityExport, New Integer() {BddMod.GetXml_KeyInteger(BddMod.XmlDocReference, g.ap(1302211675), String.Empty), 4}, Me.Handle})
                    If oFormatFileForm IsNot Nothing Then
                        Application.DoEvents()
                        BddMod.Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, g.ap(1302231248)), g.ap(1302231246), g.ap(1302231081), BddMod.oRM.GetString(g.ap(1302231044)), True)
                        Dim oFormatFile As BddMod.FormatFile = CType(oFormatFileForm, BddMod.FormatFile)
                        Dim iResult As Long = Export(oFormatFile)
                        If iResult > 0 Then
                            oMsg.ShowDialog(BddMod.oRM.GetString(g.ap(1302210966)) + Environment.NewLine + Environment.NewLine + oFormatFile.stFile, BddMod.oRM.GetString(g.ap(1302231135)), MessageBoxButtons.OK, MessageBoxIcon.Information)
                        ElseIf iResult = 0 Then
                            oMsg.ShowDialog(BddMod.oRM.GetString(g.ap(1302210948)), BddMod.oRM.GetString(g.ap(1302231135)), MessageBoxButtons.OK, MessageBoxIcon.Information)
                        ElseIf iResult = -1 Then
                            oMsg.ShowDialog(BddMod.oRM.GetString(g.ap(1302211058)) + Environment.NewLine + Environment.NewLine + BddMod.oRM.GetString(g.ap(1302211040)), BddMod.oRM.GetString(g.ap(1302231135)), MessageBoxButtons.OK, MessageBoxIcon.Error)
                        ElseIf iResult = -2 Then
                            oMsg.ShowDialog(BddMod.oRM.GetString(g.ap(1302211058)), BddMod.oRM.GetString(g.ap(1302231135)), MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End If

                        ' The closing plugin call runs after the message for every result code,
                        ' including -3.
                        BddMod.Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, g.ap(1302231248)), g.ap(1302231246), g.ap(1302231102), True)
                    End If

                Else
                    oMsg.ShowDialog(BddMod.oRM.GetString(g.ap(1302212513)), BddMod.oRM.GetString(g.ap(1302231135)), MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            Else
                oMsg.ShowDialog(BddMod.oRM.GetString(g.ap(1302212511)), BddMod.oRM.GetString(g.ap(1302231135)), MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, g.ap(1302232829), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
End Class
