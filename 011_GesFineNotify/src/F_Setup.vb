' Settings dialog that loads timer, notification, language and font options from the shared
' XmlDocReference settings document into controls, lets the user preview language and font changes
' live, and writes the options back on OK. Open is the entry point: it attaches handlers,
' translates and scales the form, fills the controls (clamping out-of-range values and writing
' defaults back), then shows the form modally. A tree view on the left and a tab control stay in
' step, each selecting the other. Language and font changes alter process-wide state (UI culture,
' oFontMain) at once; Btn_Cancel_Click, also run after a title-bar close, restores them from the
' stored settings, while Btn_OK_Click stores them and saves the document to stPathSetting.
Imports System.ComponentModel
Imports System.Globalization
Imports System.IO
Imports System.Text
Imports System.Threading
Imports System.Xml

Imports GesFineBdd.BddMod
Imports GesFineMsg

Public Class F_Setup
#Region " code "

    ''' <summary>
    ''' Scaled form size computed by Translate from a 630x460 design size; used both as the opening
    ''' size and as the minimum size.
    ''' </summary>
    Private iWidth As Integer
    Private iHeight As Integer


#Region " Methodes publiques "

    ''' <summary>
    ''' Any exception while loading ends in one message box and the dialog is not shown. Assigning a
    ''' NumericUpDown a value outside its Minimum/Maximum throws, so each clamp range below must fit
    ''' inside the matching control's limits.
    ''' </summary>
    Public Sub Open()
        Try
            Me.XEvents_Add()

            Me.Translate(Me)
            ' Relies on iWidth/iHeight, which Translate has just computed; before that call they
            ' are zero.
            Me.Size = New System.Drawing.Size(Me.iWidth, Me.iHeight)

            ' Nodes are keyed by tab page name in Translate, so this lookup finds the Language
            ' node; selecting it raises AfterSelect, which switches the tab.
            Me.TV_Setup.SelectedNode = Me.TV_Setup.Nodes(Me.TP_Language.Name)


            ' Language
            Get_LangueCombo(Me.CB_Language, NameDataSetCulture, System.Threading.Thread.CurrentThread.CurrentUICulture, ModMain.bComboLoading)
            'Font default
            Me.L_FontDefault.Text = oFontMain.Name

            Dim iTmp As Integer

            ' Each numeric setting follows one pattern: read it, and if it is outside its range,
            ' show the default and write the default back with SetXml_KeyValue, whether the dialog
            ' later ends in OK or Cancel. Example: a stored 0 fails 1..5, so the control shows 2
            ' and 2 is stored. Key and control names do not line up (this key feeds
            ' NUD_TimerMainFirst); Btn_OK_Click writes each control back to the same key, so keep
            ' both sides paired.
            iTmp = GesFineBdd.BddMod.GetXml_KeyInteger(GesFineBdd.BddMod.XmlDocReference, "ProxyGetSystemInterval", String.Empty)
            If iTmp < 1 OrElse iTmp > 5 Then
                iTmp = 2
                SetXml_KeyValue("ProxyGetSystemInterval", 2, String.Empty)
            End If
            Me.NUD_TimerMainFirst.Value = iTmp

            ' Range 15..60, default 30; feeds NUD_TimerMainFrequency.
            iTmp = GesFineBdd.BddMod.GetXml_KeyInteger(GesFineBdd.BddMod.XmlDocReference, "TimerAccountAnalysisInterval", String.Empty)
            If iTmp < 15 OrElse iTmp > 60 Then
                iTmp = 30
                SetXml_KeyValue("TimerAccountAnalysisInterval", 30, String.Empty)
            End If
            Me.NUD_TimerMainFrequency.Value = iTmp

            ' Range 3..120, default 25; a stored 200 becomes 25 in NUD_TimerShowHistory.
            iTmp = GesFineBdd.BddMod.GetXml_KeyInteger(GesFineBdd.BddMod.XmlDocReference, "LiquidationInterval", String.Empty)
            If iTmp < 3 OrElse iTmp > 120 Then
                iTmp = 25
                SetXml_KeyValue("LiquidationInterval", 25, String.Empty)
            End If
            Me.NUD_TimerShowHistory.Value = iTmp


            ' Notification
            Me.CB_EnableAccount.Checked = GesFineBdd.BddMod.GetXml_KeyBoolean(GesFineBdd.BddMod.XmlDocReference, "EnableEvent", String.Empty)

            ' Key TimerMainFirst feeds NUD_AccountAnalysisPeriod, not NUD_TimerMainFirst; range
            ' 7..60, default 30.
            iTmp = GesFineBdd.BddMod.GetXml_KeyInteger(GesFineBdd.BddMod.XmlDocReference, "TimerMainFirst", String.Empty)
            If iTmp < 7 OrElse iTmp > 60 Then
                iTmp = 30
                SetXml_KeyValue("TimerMainFirst", 30, String.Empty)
            End If
            Me.NUD_AccountAnalysisPeriod.Value = iTmp
            Me.CB_EnableSecurity.Checked = GesFineBdd.BddMod.GetXml_KeyBoolean(GesFineBdd.BddMod.XmlDocReference, "EnableGrowth", String.Empty)
            ' The growth rate is the only fractional setting: read as Double, kept within 0..10
            ' with default 0 (so -1 becomes 0), then converted to Decimal for the control.
            Dim dbTmp As Double = GesFineBdd.BddMod.GetXml_KeyDouble(GesFineBdd.BddMod.XmlDocReference, "GrowthLimitRate", String.Empty)

            If dbTmp < 0.0 OrElse dbTmp > 10.0 Then
                dbTmp = 0.0R
                SetXml_KeyValue("GrowthLimitRate", 0, String.Empty)
            End If
            Me.NUD_SecurityGrowth.Value = CType(dbTmp, Decimal)

            ' Check boxes and keys are crossed: CB_EnableEvent reads EnableLiquidation and
            ' CB_EnableLiquidation reads EnableAccount, just as CB_EnableAccount reads
            ' EnableEvent; Btn_OK_Click mirrors this pairing.
            Me.CB_EnableEvent.Checked = GesFineBdd.BddMod.GetXml_KeyBoolean(GesFineBdd.BddMod.XmlDocReference, "EnableLiquidation", String.Empty)

            Me.CB_EnableLiquidation.Checked = GesFineBdd.BddMod.GetXml_KeyBoolean(GesFineBdd.BddMod.XmlDocReference, "EnableAccount", String.Empty)

            ' Range 0..10 inclusive, so 0 is accepted here, unlike the other timers; default 3.
            Dim iPeriod As Integer = GesFineBdd.BddMod.GetXml_KeyInteger(GesFineBdd.BddMod.XmlDocReference, "TimerMainInterval", String.Empty)
            If iPeriod < 0 OrElse iPeriod > 10 Then
                iPeriod = 3
                SetXml_KeyValue("TimerMainInterval", 3, String.Empty)
            End If
            Me.NUD_LiquidationPeriod.Value = iPeriod

            ' BDD
            ModMain.oFormMain.Connexion_Check()

            ' Shows the database file taken from the connection string after Connexion_Check has
            ' run.
            Me.TB_BackupCurrentDirectory.Text = Get_FileBddFromConnectionString(oConnection)

            ' Sauvegarde Backup
            Dim oXmlDoc As New XmlDocument
            Dim stPath As String = String.Empty
            ' The setting file is looked for beside the database file; if the database file is
            ' missing, stPath stays empty and the fallback branch below shows blanks and port
            ' 8080.
            If oFileFolder.FileExists(stPathFileDB) = True Then

                stPath = Path.Combine(Path.GetDirectoryName(stPathFileDB), NomFicSetting)
            End If

            If stPath <> String.Empty AndAlso oFileFolder.FileExists(stPath) = True Then
                ' Loaded into a separate local document, not XmlDocReference; the fields filled
                ' from it are display only, since Btn_OK_Click stores none of them.
                oXmlDoc.Load(stPath)

                ' Values are shown only when EnableAutoBak is set in that file; otherwise the same
                ' blanks as in the missing-file case are used.
                If GetXml_KeyBoolean(oXmlDoc, "EnableAutoBak", String.Empty) = True Then

                    If GetXml_KeyBoolean(oXmlDoc, "EnableCurrentDirectory", String.Empty) = True Then

                        ' Shows a localized label for the chosen backup location rather than a
                        ' path.
                        Me.TB_ProxyGetSystem.Text = oRM.GetString("CurrentDirectory")
                    Else

                        Me.TB_ProxyGetSystem.Text = oRM.GetString("BackupDirectory")
                    End If

                    Me.TB_ProxyName.Text = GetXml_KeyString(oXmlDoc, "ProxyName", String.Empty)

                    Me.TB_ProxyUser.Text = GetXml_KeyString(oXmlDoc, "ProxyUser", String.Empty)

                    Me.TB_ProxyPort.Text = GetXml_KeyInteger(oXmlDoc, "ProxyPort", String.Empty).ToString
                Else

                    Me.TB_ProxyGetSystem.Text = String.Empty
                    Me.TB_ProxyName.Text = String.Empty
                    Me.TB_ProxyUser.Text = String.Empty
                    Me.TB_ProxyPort.Text = "8080"
                End If
            Else

                Me.TB_ProxyGetSystem.Text = String.Empty
                Me.TB_ProxyName.Text = String.Empty
                Me.TB_ProxyUser.Text = String.Empty
                Me.TB_ProxyPort.Text = "8080"
            End If

            ' focus
            Me.Cancel.Select()

            ' TopMost lasts only until the first Shown event, where XEvents_Shown clears it, so
            ' the dialog opens in front without staying pinned above other windows.
            Me.TopMost = True
            ' Blocks until the dialog closes. OK and Cancel both dispose the form, which is how
            ' the check below tells them apart from a title-bar close.
            Me.ShowDialog()
            ' Closed from the title bar: the dialog is only hidden, so revert as Cancel does.
            If Me.IsDisposed = False Then
                Btn_Cancel_Click(Me, EventArgs.Empty)
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Bdd init parameters", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, FormStartPosition.CenterScreen)
        End Try
    End Sub

#End Region

#Region " Traduction "


    ''' <summary>
    ''' Returns as soon as the window handle exists, so a second Open on an instance already shown
    ''' does not attach every handler twice. NUD_SecurityGrowth reuses the NUD_AccountAnalysisPeriod
    ''' handlers, whose Enter handler works on the sender, and it alone gets the decimal-separator
    ''' KeyPress handler.
    ''' </summary>
    Private Sub XEvents_Add()
        Try
            If Me.Created = True Then
                Return
            End If

            AddHandler Me.Load, AddressOf XEvents_Load
            AddHandler Me.Shown, AddressOf XEvents_Shown
            AddHandler Me.Disposed, AddressOf XEvents_Disposed
            AddHandler Me.FormClosed, AddressOf XEvents_FormClosed

            AddHandler Me.TV_Setup.AfterSelect, AddressOf XEvents_TV_Setup
            AddHandler Me.TC_Setup.SelectedIndexChanged, AddressOf XEvents_TC_Setup
            AddHandler OK.Click, AddressOf Btn_OK_Click
            AddHandler Cancel.Click, AddressOf Btn_Cancel_Click
            AddHandler Me.CB_Language.SelectedIndexChanged, AddressOf CB_Language_SelectedIndexChanged
            AddHandler Me.CB_Language.KeyDown, AddressOf XEvents_KeyDown
            AddHandler Btn_Font.Click, AddressOf Btn_Font_Click
            AddHandler NUD_TimerMainFirst.KeyDown, AddressOf NUD_TimerMainFirst_KeyDown
            AddHandler NUD_TimerMainFirst.Enter, AddressOf NUD_TimerMainFirst_Enter
            AddHandler NUD_TimerMainFrequency.KeyDown, AddressOf NUD_TimerMainFrequency_KeyDown
            AddHandler NUD_TimerMainFrequency.Enter, AddressOf NUD_TimerMainFrequency_Enter
            AddHandler NUD_TimerShowHistory.KeyDown, AddressOf NUD_TimerShowHistory_KeyDown
            AddHandler NUD_TimerShowHistory.Enter, AddressOf NUD_TimerShowHistory_Enter
            AddHandler CB_EnableAccount.KeyDown, AddressOf CB_EnableAccount_KeyDown
            AddHandler NUD_AccountAnalysisPeriod.KeyDown, AddressOf NUD_AccountAnalysisPeriod_KeyDown
            AddHandler NUD_AccountAnalysisPeriod.Enter, AddressOf NUD_AccountAnalysisPeriod_Enter
            AddHandler CB_EnableEvent.KeyDown, AddressOf CB_EnableEvent_KeyDown
            AddHandler CB_EnableSecurity.KeyDown, AddressOf CB_EnableSecurity_KeyDown
            AddHandler NUD_SecurityGrowth.KeyDown, AddressOf NUD_AccountAnalysisPeriod_KeyDown
            AddHandler NUD_SecurityGrowth.Enter, AddressOf NUD_AccountAnalysisPeriod_Enter
            AddHandler NUD_SecurityGrowth.KeyPress, AddressOf XEvents_NUD_KeyPress
            AddHandler TB_BackupCurrentDirectory.KeyPress, AddressOf TB_BackupCurrentDirectory_KeyPress
            AddHandler TB_ProxyName.KeyPress, AddressOf TB_ProxyName_KeyPress
            AddHandler TB_ProxyPort.KeyPress, AddressOf TB_ProxyPort_KeyPress
            AddHandler TB_ProxyUser.KeyPress, AddressOf TB_ProxyUser_KeyPress

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Bdd init parameters", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, FormStartPosition.CenterScreen)
        End Try
    End Sub


    ''' <summary>
    ''' Runs when the form loads, after Open has set the values: reselects the Language page and
    ''' fixes the minimum size to the scaled size, so the layout cannot shrink below it.
    ''' </summary>
    Private Sub XEvents_Load(sender As Object, e As System.EventArgs)
        Try
            Me.TV_Setup.SelectedNode = Me.TV_Setup.Nodes(Me.TP_Language.Name)
            Me.MinimumSize = New System.Drawing.Size(Me.iWidth, Me.iHeight)


        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Bdd init parameters", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, FormStartPosition.CenterScreen)
        End Try
    End Sub

    Private Sub XEvents_Shown(sender As Object, e As System.EventArgs)
        Me.TopMost = False
    End Sub


    ''' <summary>
    ''' Runs on every Dispose, whether from OK, Cancel or the title-bar path. It reapplies the LCID
    ''' stored in XmlDocReference, so after OK the newly stored language takes effect and after
    ''' Cancel the previewed one is dropped, then rebuilds oMsg so later message boxes use the
    ''' current oFontMain.
    ''' </summary>
    Private Sub XEvents_Disposed(sender As Object, e As System.EventArgs)
        Try
            Dim LCID As Integer = GetXml_KeyInteger(GesFineBdd.BddMod.XmlDocReference, "LCID", String.Empty)
            Set_LCID(LCID)

            oMsg = New MessageBoxEx(oFontMain, ModResource.IconMain)

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Bdd init parameters", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, FormStartPosition.CenterScreen)
        End Try
    End Sub


    ''' <summary>
    ''' Removes the table named NameDataSetCulture, the name Open passed to Get_LangueCombo, if
    ''' present, so the shared oDataSetMain does not keep it once the dialog has closed.
    ''' </summary>
    Private Sub XEvents_FormClosed(sender As Object, e As FormClosedEventArgs)
        Try
            If oDataSetMain.Tables(NameDataSetCulture) IsNot Nothing Then
                oDataSetMain.Tables.Remove(NameDataSetCulture)
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Bdd init parameters", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, FormStartPosition.CenterScreen)
        End Try
    End Sub

    ''' <summary>
    ''' Applies icon, font, scaling and all localized texts to the form; called from Open, after a
    ''' language preview and after a font change. Failures are caught and reported only by returning
    ''' False.
    ''' </summary>
    Private Function Translate(frm As F_Setup) As Boolean
        Try
            frm.Icon = ModResource.IconMain
            frm.Font = oFontMain

            Set_ScalePanel(frm, frm.Controls, Nothing)

            ' Computes iWidth and iHeight from the 630x460 design size; these fields are set
            ' nowhere else in this class, so the sizing in Open and XEvents_Load depends on this
            ' call.
            Set_ScaleVariableForm(frm, 630, 460, iWidth, iHeight)

            ' Font
            frm.L_Language.Font = Get_FontMainStyleAdd(FontStyle.Bold)
            frm.L_Font.Font = Get_FontMainStyleAdd(FontStyle.Bold)
            frm.L_Timer.Font = Get_FontMainStyleAdd(FontStyle.Bold)
            frm.L_EnableNotification.Font = Get_FontMainStyleAdd(FontStyle.Bold)
            frm.L_Proxy.Font = Get_FontMainStyleAdd(FontStyle.Bold)
            frm.L_Database.Font = Get_FontMainStyleAdd(FontStyle.Bold)


            ' Menu
            frm.TV_Setup.ImageList = ModMain.oFormMain.Get_ImageListMenu
            ' Nodes are rebuilt on every call, which drops the current selection. The order of
            ' these four Add calls must match the tab order, because XEvents_TC_Setup indexes
            ' Nodes by SelectedIndex; each image key equals the resource key that XEvents_TV_Setup
            ' reuses.
            frm.TV_Setup.Nodes.Clear()
            frm.TV_Setup.Nodes.Add(frm.TP_Language.Name, oRM.GetString("mLanguage"), "mLanguage")
            frm.TV_Setup.Nodes.Add(frm.TP_Timer.Name, oRM.GetString("mTimer"), "mTimer")
            frm.TV_Setup.Nodes.Add(frm.TP_Notification.Name, oRM.GetString("mNotification"), "mNotification")
            frm.TV_Setup.Nodes.Add(frm.TP_Maintenance.Name, oRM.GetString("mMaintenance"), "mMaintenance")

            ' Form Text
            frm.Text = oRM.GetString("mSetup")

            ' Button bottom
            frm.OK.Text = TagMenu & oRM.GetString("OK")
            frm.Cancel.Text = TagMenu & oRM.GetString("Cancel")

            ' Language
            frm.L_Language.Text = oRM.GetString("ID_Language")
            frm.L_Font.Text = oRM.GetString("Font")
            frm.Btn_Font.Text = TagMenu & oRM.GetString("SetupFont")

            ' Timer
            frm.L_Timer.Text = oRM.GetString("mTimer")
            frm.L_TimerMainFirst.Text = oRM.GetString("mTimerMainFirst")
            frm.L_TimerMainFirstUnit.Text = oRM.GetString("mTimerHours")
            frm.L_TimerMainFrequency.Text = oRM.GetString("mTimerMainFrequency")
            frm.L_TimerMainFrequencyUnit.Text = oRM.GetString("mTimerHours")
            frm.L_TimerShowHistory.Text = oRM.GetString("mTimerShowHistory")
            frm.L_TimerShowHistoryUnit.Text = oRM.GetString("mTimerUnitSecond")

            ' Notification
            frm.L_EnableNotification.Text = oRM.GetString("mNotification")
            frm.CB_EnableAccount.Text = oRM.GetString("mEnableAccount")
            frm.L_AccountAnalysisPeriod.Text = oRM.GetString("mAccountAnalysisPeriod")
            frm.L_AccountAnalysisPeriodUnit.Text = oRM.GetString("mTimerMinutes")
            frm.CB_EnableSecurity.Text = oRM.GetString("mEnableSecurity")
            frm.L_SecurityGrowth.Text = oRM.GetString("mSecurityGrowth")
            frm.CB_EnableEvent.Text = oRM.GetString("mEnableEvent")
            frm.CB_EnableLiquidation.Text = oRM.GetString("mEnableLiquidation")
            frm.L_LiquidationPeriod.Text = oRM.GetString("mLiquidationPeriod")
            frm.L_LiquidationPeriodUnit.Text = oRM.GetString("mTimerMinutes")

            ' Maintenance
            frm.L_Database.Text = oRM.GetString("mDatabase")
            frm.L_ProxyGetSystem.Text = oRM.GetString("mProxyGetSystem")
            frm.L_Proxy.Text = oRM.GetString("mProxy")
            frm.L_ProxyName.Text = oRM.GetString("mProxyName")
            frm.L_ProxyPort.Text = oRM.GetString("mProxyPort")
            frm.L_ProxyUser.Text = oRM.GetString("mProxyUser")
            frm.L_ProxyNote.Text = oRM.GetString("mProxyNote")
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Maps the selected node to its tab page by name; a node with any other name is ignored.
    ''' </summary>
    Private Sub XEvents_TV_Setup(sender As Object, e As TreeViewEventArgs)
        Try
            Select Case e.Node.Name

                Case Me.TP_Language.Name
                    Me.TC_Setup.SelectTab(Me.TP_Language)
                    e.Node.SelectedImageKey = "mLanguage"
                Case Me.TP_Timer.Name
                    Me.TC_Setup.SelectTab(Me.TP_Timer)
                    e.Node.SelectedImageKey = "mTimer"
                Case Me.TP_Notification.Name
                    Me.TC_Setup.SelectTab(Me.TP_Notification)
                    e.Node.SelectedImageKey = "mNotification"
                Case Me.TP_Maintenance.Name
                    Me.TC_Setup.SelectTab(Me.TP_Maintenance)
                    e.Node.SelectedImageKey = "mMaintenance"

            End Select

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Bdd init parameters", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, FormStartPosition.CenterScreen)
        End Try
    End Sub

    ''' <summary>
    ''' Picks the node at the tab's index, so the tree follows the tab; the resulting AfterSelect
    ''' selects the same tab again, which changes nothing, so the two handlers do not loop.
    ''' </summary>
    Private Sub XEvents_TC_Setup(sender As Object, e As System.EventArgs)
        Try
            Me.TV_Setup.SelectedNode = Me.TV_Setup.Nodes(Me.TC_Setup.SelectedIndex)

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Bdd init parameters", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, FormStartPosition.CenterScreen)
        End Try
    End Sub

    ''' <summary>
    ''' Stores every control in XmlDocReference using the key pairing Open read, then closes and
    ''' disposes the dialog, retranslates the main form and saves the document.
    ''' </summary>
    Private Sub Btn_OK_Click(sender As Object, e As EventArgs)
        Try

            ' Stored first so that XEvents_Disposed, which runs during Dispose below, reads this
            ' new LCID.
            SetXml_KeyValue("LCID", CInt(Me.CB_Language.SelectedValue), String.Empty)

            Dim ciCurrentCulture As CultureInfo = CultureInfo.CurrentCulture
            ' The font is converted to text under the invariant culture, so a size such as 9.75 is
            ' never written as 9,75 and reads back the same in any locale; the previous culture is
            ' restored right after.
            Thread.CurrentThread.CurrentCulture = CultureInfo.InvariantCulture
            Dim oFontConverter As TypeConverter = TypeDescriptor.GetConverter(GetType(Font))
            SetXml_KeyValue("AppFont", oFontConverter.ConvertToString(oFontMain), String.Empty)
            Thread.CurrentThread.CurrentCulture = ciCurrentCulture

            SetXml_KeyValue("ProxyGetSystemInterval", Convert.ToInt32(Me.NUD_TimerMainFirst.Value), String.Empty)
            SetXml_KeyValue("TimerAccountAnalysisInterval", Convert.ToInt32(Me.NUD_TimerMainFrequency.Value), String.Empty)
            SetXml_KeyValue("LiquidationInterval", Convert.ToInt32(Me.NUD_TimerShowHistory.Value), String.Empty)
            SetXml_KeyValue("EnableEvent", Me.CB_EnableAccount.Checked, String.Empty)

            SetXml_KeyValue("TimerMainFirst", Convert.ToInt32(Me.NUD_AccountAnalysisPeriod.Value), String.Empty)
            SetXml_KeyValue("EnableGrowth", Me.CB_EnableSecurity.Checked, String.Empty)
            ' Stored as the control's Decimal value; Open reads it back as Double.
            SetXml_KeyValue("GrowthLimitRate", Me.NUD_SecurityGrowth.Value, String.Empty)
            SetXml_KeyValue("EnableLiquidation", Me.CB_EnableEvent.Checked, String.Empty)
            SetXml_KeyValue("EnableAccount", Me.CB_EnableLiquidation.Checked, String.Empty)
            SetXml_KeyValue("TimerMainInterval", Convert.ToInt32(Me.NUD_LiquidationPeriod.Value), String.Empty)

            ' Order matters: Dispose raises XEvents_Disposed, which applies the LCID stored above
            ' before Translate_F_Main retranslates the main form.
            Me.Close()
            Me.Dispose()

            ModMain.oFormMain.Translate_F_Main()

            ' The file is written only when stPathSetting is set, and it is overwritten (append
            ' False) as UTF-8; without a path the changes stay in the in-memory document.
            If stPathSetting IsNot Nothing AndAlso stPathSetting <> String.Empty Then
                Using sw As TextWriter = New StreamWriter(stPathSetting, False, Encoding.UTF8)
                    XmlDocReference.Save(sw)
                End Using
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Bdd init parameters", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, FormStartPosition.CenterScreen)
        End Try
    End Sub

    ''' <summary>
    ''' Reverts the live previews: language from the stored LCID and font from the stored AppFont
    ''' text, then retranslates the main form and disposes. Defaults written during Open's range
    ''' checks are not undone.
    ''' </summary>
    Private Sub Btn_Cancel_Click(sender As Object, e As EventArgs)
        Try
            Dim LCID As Integer = GetXml_KeyInteger(GesFineBdd.BddMod.XmlDocReference, "LCID", String.Empty)
            Set_LCID(LCID)

            ModMain.oFormMain.Translate_F_Main()

            Dim stFont As String = GetXml_KeyString(GesFineBdd.BddMod.XmlDocReference, "AppFont", String.Empty)
            ' Runs before Dispose, so whatever this restore changes is in place when
            ' XEvents_Disposed rebuilds oMsg from oFontMain.
            Set_FontMain(stFont)

            Me.Close()
            Me.Dispose()

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Bdd init parameters", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, FormStartPosition.CenterScreen)
        End Try
    End Sub

    ''' <summary>
    ''' Live preview: changes the thread's UI culture and retranslates both this form and the main
    ''' form without storing anything; OK stores the LCID, and Cancel reapplies the stored one.
    ''' ModMain.bComboLoading, passed to Get_LangueCombo in Open, keeps this from running while the
    ''' combo is being filled.
    ''' </summary>
    Private Sub CB_Language_SelectedIndexChanged(sender As Object, e As EventArgs)
        Try
            If ModMain.bComboLoading = False Then

                Thread.CurrentThread.CurrentUICulture = CultureInfo.GetCultureInfo(CInt(CB_Language.SelectedValue))

                Me.Translate(Me)

                ModMain.oFormMain.Translate_F_Main()
                ' Translate has just rebuilt the tree nodes, so focus is returned to the tree.
                Me.TV_Setup.Focus()
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Bdd init parameters", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, FormStartPosition.CenterScreen)
        End Try
    End Sub

#End Region

#Region " XEvents "

    ''' <summary>
    ''' Lets Enter in the language combo move on like Tab, as in the check boxes.
    ''' </summary>
    Private Sub XEvents_KeyDown(sender As Object, e As KeyEventArgs)
        ' Tab = 9 , Enter = 13 
        CB_KeyEnterToTab(e)
    End Sub


    ''' <summary>
    ''' Font preview: the dialog starts from the current font and accepts only existing fonts; on OK
    ''' the shared oFontMain is replaced at once, the form is retranslated with it and oMsg is
    ''' rebuilt. Only Btn_OK_Click stores it as AppFont, and Cancel restores the stored one.
    ''' </summary>
    Private Sub Btn_Font_Click(sender As Object, e As EventArgs)
        Try
            With oFontDialog
                .Font = oFontMain
                .FontMustExist = True
            End With
            If oFontDialog.ShowDialog() = DialogResult.OK Then
                ' Lets pending paint messages run, so the area under the closed font dialog
                ' redraws before the longer retranslation.
                Application.DoEvents()
                oFontMain = oFontDialog.Font
                Me.Translate(Me)
                Me.L_FontDefault.Text = oFontMain.Name
                oMsg = New MessageBoxEx(oFontMain, ModResource.IconMain)
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Bdd init parameters", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, FormStartPosition.CenterScreen)
        End Try
    End Sub

    ''' <summary>
    ''' The KeyDown and Enter handlers below delegate to shared helpers: Enter moves on like Tab,
    ''' and entering a NumericUpDown passes it to NUD_Select as a dialog field.
    ''' </summary>
    Private Sub NUD_TimerMainFirst_KeyDown(sender As Object, e As KeyEventArgs)
        NUD_KeyEnterToTab(e)
    End Sub

    Private Sub NUD_TimerMainFirst_Enter(sender As Object, e As EventArgs)
        NUD_Select(Me.NUD_TimerMainFirst, FormType.Dialog)
    End Sub

    Private Sub NUD_TimerMainFrequency_KeyDown(sender As Object, e As KeyEventArgs)
        NUD_KeyEnterToTab(e)
    End Sub

    Private Sub NUD_TimerMainFrequency_Enter(sender As Object, e As EventArgs)
        NUD_Select(Me.NUD_TimerMainFrequency, FormType.Dialog)
    End Sub

    Private Sub NUD_TimerShowHistory_KeyDown(sender As Object, e As KeyEventArgs)
        NUD_KeyEnterToTab(e)
    End Sub

    Private Sub NUD_TimerShowHistory_Enter(sender As Object, e As EventArgs)
        NUD_Select(Me.NUD_TimerShowHistory, FormType.Dialog)
    End Sub

    Private Sub CB_EnableAccount_KeyDown(sender As Object, e As KeyEventArgs)
        CB_KeyEnterToTab(e)
    End Sub

    Private Sub NUD_AccountAnalysisPeriod_KeyDown(sender As Object, e As KeyEventArgs)
        NUD_KeyEnterToTab(e)
    End Sub

    Private Sub NUD_AccountAnalysisPeriod_Enter(sender As Object, e As EventArgs)
        ' Uses the sender, so the same handler also serves NUD_SecurityGrowth.
        NUD_Select(DirectCast(sender, NumericUpDown), FormType.Dialog)
    End Sub

    Private Sub CB_EnableEvent_KeyDown(sender As Object, e As KeyEventArgs)
        CB_KeyEnterToTab(e)
    End Sub

    Private Sub CB_EnableSecurity_KeyDown(sender As Object, e As KeyEventArgs)
        CB_KeyEnterToTab(e)
    End Sub

    Private Sub NUD_SecurityGrowth_KeyDown(sender As Object, e As KeyEventArgs)
        NUD_KeyEnterToTab(e)
    End Sub

    Private Sub NUD_SecurityGrowth_Enter(sender As Object, e As EventArgs)
        NUD_Select(Me.NUD_SecurityGrowth, FormType.Dialog)
    End Sub

    ''' <summary>
    ''' Attached only to NUD_SecurityGrowth, the one field holding a fractional rate; the helper
    ''' receives both the sender and the key press.
    ''' </summary>
    Private Sub XEvents_NUD_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs)
        NUD_KeyDecimalSeparator(sender, e)
    End Sub


    ''' <summary>
    ''' The text boxes hook KeyPress rather than KeyDown and pass it to TB_KeyEnterToTab.
    ''' </summary>
    Private Sub TB_BackupCurrentDirectory_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs)
        TB_KeyEnterToTab(e)
    End Sub

    Private Sub TB_ProxyName_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs)
        TB_KeyEnterToTab(e)
    End Sub

    Private Sub TB_ProxyPort_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs)
        TB_KeyEnterToTab(e)
    End Sub

    Private Sub TB_ProxyUser_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs)
        TB_KeyEnterToTab(e)
    End Sub

#End Region
#End Region

End Class
