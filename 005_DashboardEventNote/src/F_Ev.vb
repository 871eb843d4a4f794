' Runs a modal dialog that adds or edits one EventNotification. Add and Modify copy the caller's
' notification into strEventNoteTmp, wire the handlers once, then translate and scale the form.
' They then lay out the controls for the notification's oFormParent, fill the fields, show the
' dialog and write the working copy back through the ByRef argument. The OK handler copies the
' fields into the working copy; only for a TCor parent does it also build insert or update entries
' and run the SQL from Get_SQLUpdateEvent. The caller must set eFormType before calling Add or
' Modify, because Translate_Form, Form_Load, the OK handler and Form_FormClosed all branch on it.
Imports PluginUIInterface.BddMod
Imports System.Data.SQLite
Imports GesFineBdd
Imports GesFineBdd.BddMod
Imports GesFineClass
Imports GesFineMsg
Imports GesFineIcon

Public Class F_Ev

    ''' <summary>
    ''' Base width and height, passed with 475 and 440 to Set_ScaleVariableForm in Scale_Form and
    ''' read afterwards as the starting point for the form size and MinimumSize.
    ''' </summary>
    Private stWidthMin As Integer
    Private stHeightMin As Integer
    ''' <summary>
    ''' Vertical gap taken out of the layout when a row above Panel_Ev is hidden;
    ''' Display_ColFormParent sets it and the sizing code subtracts it. It stays 0 for a TCor
    ''' Reference event, where nothing is hidden. Example: Panel_Ev at Y=120 and L_Note at Y=90 give
    ''' 30, the panel moves up to 90 and the form becomes 30 pixels shorter.
    ''' </summary>
    Private stHeightDescToAdd As Integer = 0
    ''' <summary>
    ''' Working copy that the controls edit; the caller's variable receives it only after ShowDialog
    ''' returns.
    ''' </summary>
    Private strEventNoteTmp As EventNotification
    ''' <summary>
    ''' Set True once the OK handler has stored data (Add with a TCor parent) or accepted values for
    ''' a non-TCor parent; Form_FormClosed turns it into bNeedUpdateData in Add mode.
    ''' </summary>
    Private bUpdateDased As Boolean = False
    ''' <summary>
    ''' Handle passed to CloseFormTopMost from both the closing and the closed handler.
    ''' </summary>
    Public oHandleParent As IntPtr
    Public eFormType As FormType

#Region "Launch"

    ''' <summary>
    ''' Prepares and shows the dialog for a new notification, then returns the working copy through
    ''' strEventSelected, including after Cancel or a close without saving.
    ''' </summary>
    Public Sub Add(ByRef strEventSelected As EventNotification)
        Try
            ' Calls cFuncName_EventNote_FormStatus_Edit through the plugin with the Add button
            ' text and True before the form is built; the OK handler repeats this call for TCor
            ' parents.
            Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, sXmlEventNoteFileName), _
                                    sXmlSubParamPlugin, _
                                    cFuncName_EventNote_FormStatus_Edit, _
                                    New Object() {oRM.GetString("KeyEventNoteBtnAdd"), True})
            strEventNoteTmp = strEventSelected
            Load_Form()
            Translate_Form(Me, strEventNoteTmp.oFormParent)
            Scale_Form(Me)
            ' Panel height captured after scaling but before Display_ColFormParent moves the
            ' panel, so it can be restored once the form has been resized below.
            Dim iHeightPan As Integer = Panel_Ev.Height
            Display_ColFormParent()
            TB_Wording.Text = strEventNoteTmp.stTitleDecrypted
            ' Date.MinValue marks an unset deadline, so the picker falls back to today instead of
            ' receiving a value outside its range.
            If strEventNoteTmp.dDeadline = Date.MinValue Then
                DTP_DeadLine.Value = Date.Today
            Else
                DTP_DeadLine.Value = strEventNoteTmp.dDeadline
            End If
            ' A new notification starts checked whatever oStatus the caller supplied.
            CB_ActiveEvent.Checked = True
            TB_Description.Text = strEventNoteTmp.stTextDecrypted
            Get_CriticityCombo(CB_Criticality, CN_Criticality, strEventNoteTmp.oCriticality, EventNoteVariable.bGlobalInProgress)
            NUD_NbDaysForNotification.Value = strEventNoteTmp.iDaysForNotification
            TB_Wording.Select()
            Dim iHeightCurr As Integer
            ' Only TCor parents get the L_LastData area. Its extra height LastDataSplitScale is
            ' added and the hidden-row gap taken off. Example: with stHeightMin 440,
            ' LastDataSplitScale 60 and a gap of 30, the height is 470 and the splitter moves up
            ' by 30. Form_Load uses the same formula for MinimumSize in Add mode.
            If strEventNoteTmp.oFormParent = TCorTCPorTSO.TCor Then
                iHeightCurr = Split_Ev.SplitterDistance
                Me.Size = New Size(stWidthMin, stHeightMin + LastDataSplitScale - stHeightDescToAdd)
                Split_Ev.SplitterDistance = iHeightCurr - stHeightDescToAdd
                L_LastData.Height = LastDataHeightScale
                L_LastData.Location = New Point(L_LastData.Location.X, LastDataLocationScale)
                L_LastData.Text = oRM.GetString("KeyEventNoteWhatLastWasCreated")
            Else
                L_LastData.Visible = False
                Me.Size = New Size(stWidthMin, stHeightMin - stHeightDescToAdd)
            End If
            Panel_Ev.Height = iHeightPan
            Me.TopMost = True
            ' Blocks until the dialog closes. OK, Cancel and Form_FormClosed may all have changed
            ' strEventNoteTmp by the time it is copied back.
            Me.ShowDialog()
            strEventSelected = strEventNoteTmp
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, MsgTitle_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Same sequence as Add, but the fields come from an existing notification and L_LastData is
    ''' never shown.
    ''' </summary>
    Public Sub Modify(ByRef strEventSelected As EventNotification)
        Try
            Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, sXmlEventNoteFileName), _
                                    sXmlSubParamPlugin, _
                                    cFuncName_EventNote_FormStatus_Edit, _
                                    New Object() {oRM.GetString("KeyEventNoteBtnAdd"), True})
            strEventNoteTmp = strEventSelected
            Load_Form()
            Translate_Form(Me, strEventNoteTmp.oFormParent)
            Scale_Form(Me)
            Dim iHeightPan As Integer = Panel_Ev.Height
            Display_ColFormParent()
            TB_Wording.Text = strEventNoteTmp.stTitleDecrypted
            ' No Date.MinValue fallback here, so the stored deadline must lie within the picker's
            ' allowed range.
            DTP_DeadLine.Value = strEventNoteTmp.dDeadline
            ' The checkbox mirrors the stored status; the OK handler maps it back to Active or
            ' Inactive.
            If strEventNoteTmp.oStatus = EventNotificationStatus.Active Then
                CB_ActiveEvent.Checked = True
            Else
                CB_ActiveEvent.Checked = False
            End If
            TB_Description.Text = strEventNoteTmp.stTextDecrypted
            Get_CriticityCombo(CB_Criticality, CN_Criticality, strEventNoteTmp.oCriticality, EventNoteVariable.bGlobalInProgress)
            NUD_NbDaysForNotification.Value = strEventNoteTmp.iDaysForNotification
            L_LastData.Visible = False
            ' Focus goes to Cancel rather than to the wording box, and the form is sized without
            ' the L_LastData area.
            Cancel.Select()
            Me.Size = New Size(stWidthMin, stHeightMin - stHeightDescToAdd)
            Panel_Ev.Height = iHeightPan
            Me.TopMost = True
            Me.ShowDialog()
            strEventSelected = strEventNoteTmp
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, MsgTitle_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

#End Region

#Region "Load"

    ''' <summary>
    ''' Attaches every event handler while the window does not yet exist. The Created check keeps a
    ''' later call on an already-created instance from attaching each handler a second time.
    ''' </summary>
    Private Sub Load_Form()
        Try
            If (Me.Created = False) Then
                AddHandler Me.Load, AddressOf Form_Load
                AddHandler Me.Shown, AddressOf Form_Shown
                AddHandler Me.FormClosing, AddressOf Form_FormClosing
                AddHandler Me.FormClosed, AddressOf Form_FormClosed
                AddHandler Me.Cancel.Click, AddressOf Form_Btn_Cancel_Click
                AddHandler Me.OK.Click, AddressOf Form_Btn_OK_Click
                AddHandler Me.TB_Wording.KeyPress, AddressOf Form_TB_Wording_KeyPress
                AddHandler Me.DTP_DeadLine.KeyPress, AddressOf Form_DTP_DeadLine_KeyPress
                AddHandler Me.CB_ActiveEvent.KeyDown, AddressOf Form_CB_ActiveEvent_KeyDown
                AddHandler Me.CB_Criticality.KeyPress, AddressOf Form_CB_Criticality_KeyPress
                AddHandler Me.NUD_NbDaysForNotification.ValueChanged, AddressOf Form_NUD_NbDaysForNotification_ValueChanged
                AddHandler Me.NUD_NbDaysForNotification.KeyDown, AddressOf Form_NUD_NbDaysForNotification_KeyDown
                AddHandler Me.NUD_NbDaysForNotification.Enter, AddressOf Form_NUD_NbDaysForNotification_Enter
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, MsgTitle_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Sets the caption, button texts and L_Last for the parent kind and eFormType, then the labels
    ''' shared by all cases. Any exception makes it return False, and Add and Modify do not check
    ''' the result.
    ''' </summary>
    Private Function Translate_Form(ByVal oForm As F_Ev, ByVal strOption As TCorTCPorTSO) As Boolean
        Try
            Select Case strOption
                ' TSO and TCP parents get identical texts, whatever eFormType is.
                Case TCorTCPorTSO.TSO
                    oForm.Text = oRM.GetString("KeyEventNoteCorFormTitle")
                    oForm.OK.Text = cShortcutClickLaunch & oRM.GetString("KeyEventNoteBtnUpdate")
                    oForm.Cancel.Text = cShortcutClickLaunch & oRM.GetString("KeyEventNoteBtnCancel")
                    oForm.L_Last.Text = String.Empty
                Case TCorTCPorTSO.TCP
                    oForm.Text = oRM.GetString("KeyEventNoteCorFormTitle")
                    oForm.OK.Text = cShortcutClickLaunch & oRM.GetString("KeyEventNoteBtnUpdate")
                    oForm.Cancel.Text = cShortcutClickLaunch & oRM.GetString("KeyEventNoteBtnCancel")
                    oForm.L_Last.Text = String.Empty
                Case Else
                    Select Case oForm.eFormType
                        Case FormType.Add
                            ' In Add mode the caption needs a value held by a separate tools
                            ' plugin. Two strings are fetched from it, and the second is decrypted
                            ' with an EncryptData built from Get_StringId and the first, then
                            ' formatted into the title.
                            Dim sIVEventNote As String = Run_FunctionStaticFromPlugin(IO.Path.Combine(IO.Path.Combine(My.Application.Info.DirectoryPath, sPCGesFineTools), sIDGesFineTools), _
                                         cXmlSubParamPlugin, _
                                         cFuncName_GetHardwareAccountData, _
                                         Nothing).ToString
                            Dim sIDEventNote As String = Run_FunctionStaticFromPlugin(IO.Path.Combine(IO.Path.Combine(My.Application.Info.DirectoryPath, sPCGesFineTools), sIDGesFineTools), _
                                                                                  cXmlSubParamPlugin, _
                                                                                  cFuncName_GetEventNoteData, _
                                                                                  Nothing).ToString
                            Dim CDataProtect As New EncryptData(Get_StringId(0, Integer.MaxValue), sIVEventNote)
                            oForm.Text = String.Format(oRM.GetString("KeyEventNoteTSOFormTitleAddNewWording"), CDataProtect.DecryptData(sIDEventNote))
                            oForm.OK.Text = cShortcutClickLaunch & oRM.GetString("KeyEventNoteTSOFormTitleAddBtnOk")
                            oForm.Cancel.Text = cShortcutClickLaunch & oRM.GetString("KeyEventNoteTSOFormTitleAddBtnCancel")
                            oForm.L_Last.Text = oRM.GetString("KeyEventNoteTSOFormTitleAddLast")
                        Case FormType.Modify
                            oForm.Text = oRM.GetString("KeyEventNoteTSOFormTitleMod")
                            oForm.OK.Text = cShortcutClickLaunch & oRM.GetString("KeyEventNoteBtnUpdate")
                            oForm.Cancel.Text = cShortcutClickLaunch & oRM.GetString("KeyEventNoteBtnCancel")
                            oForm.L_Last.Text = String.Empty
                    End Select
            End Select
            ' Applied after every branch, so the field labels are the same for every parent kind
            ' and form type.
            oForm.L_Wording.Text = oRM.GetString("KeyEventNoteWording")
            oForm.L_DeadLine.Text = oRM.GetString("KeyEventNoteDescrDateEvent")
            oForm.CB_ActiveEvent.Text = oRM.GetString("KeyEventNoteReadDone")
            oForm.L_Description.Text = oRM.GetString("KeyEventNoteDescrEvent")
            oForm.L_Criticality.Text = oRM.GetString("KeyEventNoteCriticity")
            oForm.L_Notification.Text = oRM.GetString("KeyEventNoteNotificationActive")
            oForm.L_NbDaysForNotification.Text = oRM.GetString("KeyEventNoteNotificationDuringApp")
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Applies icon and main font and scales the panels. It also obtains the base size and gives
    ''' the input controls a bold copy of the main font, with L_LastData one point smaller. It
    ''' returns False on any exception.
    ''' </summary>
    Private Function Scale_Form(ByVal [oF] As F_Ev) As Boolean
        Try
            [oF].Icon = oIconLogoGesFine
            [oF].Font = oFontMain
            Set_ScalePanel([oF], [oF].Controls, Nothing)
            Set_ScaleVariableForm([oF], 475, 440, stWidthMin, stHeightMin)
            ' Set_FontStyleAddOnly receives the main font's style and Bold, so each control's font
            ' is built from both styles.
            [oF].TB_Wording.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            [oF].DTP_DeadLine.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            [oF].CB_Criticality.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            [oF].NUD_NbDaysForNotification.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            [oF].L_LastData.Font = New Font(oFontMain.Name, oFontMain.Size - 1, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Regular))
            [oF].L_Note.ForeColor = ColorTextValue
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Hides or disables the controls that do not apply to the parent kind and moves Panel_Ev up
    ''' into the freed space. It records that distance in stHeightDescToAdd, so it must run before
    ''' the form size and MinimumSize are set.
    ''' </summary>
    Private Sub Display_ColFormParent()
        Try
            If strEventNoteTmp.oFormParent = TCorTCPorTSO.TCor Then
                ' Reference events keep the explanatory note visible and lock the deadline;
                ' nothing moves and the gap stays 0.
                If strEventNoteTmp.oType = EventNotificationType.Reference Then
                    DTP_DeadLine.Enabled = False
                    L_Note.Text = oRM.GetString("KeyEventNoteReferenceNotNeed")
                Else
                    L_Note.Visible = False
                    stHeightDescToAdd = Panel_Ev.Location.Y - L_Note.Location.Y
                    Panel_Ev.Location = New Point(Panel_Ev.Location.X, L_Note.Location.Y)
                End If
            ElseIf strEventNoteTmp.oFormParent = TCorTCPorTSO.TSO Then
                ' TSO parents lose the note and cannot change the deadline, which stays visible.
                L_Note.Visible = False
                DTP_DeadLine.Enabled = False
                stHeightDescToAdd = Panel_Ev.Location.Y - L_Note.Location.Y
                Panel_Ev.Location = New Point(Panel_Ev.Location.X, L_Note.Location.Y)
            ElseIf strEventNoteTmp.oFormParent = TCorTCPorTSO.TCP Then
                ' TCP parents lose the note, the active checkbox and the whole deadline row, so
                ' the panel moves up to the deadline label. The gap is larger than in the TCor and
                ' TSO cases.
                L_Note.Visible = False
                CB_ActiveEvent.Visible = False
                L_DeadLine.Visible = False
                DTP_DeadLine.Visible = False
                stHeightDescToAdd = Panel_Ev.Location.Y - L_DeadLine.Location.Y
                Panel_Ev.Location = New Point(Panel_Ev.Location.X, L_DeadLine.Location.Y)
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, MsgTitle_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

#End Region

#Region "Event"

    ''' <summary>
    ''' Sets MinimumSize with the same formulas Add and Modify use for Size, so the user cannot
    ''' shrink the form below its laid-out height.
    ''' </summary>
    Private Sub Form_Load(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If eFormType = FormType.Add AndAlso strEventNoteTmp.oFormParent = TCorTCPorTSO.TCor Then
                Me.MinimumSize = New Size(stWidthMin, stHeightMin + LastDataSplitScale - stHeightDescToAdd)
            Else
                Me.MinimumSize = New Size(stWidthMin, stHeightMin - stHeightDescToAdd)
            End If
            HelpProvider.HelpNamespace = GetXml_KeyString(XmlDocReference, "KeyEventNoteHelpFilename", String.Empty)
            ' Calls cSubName_SetRepositoryVariablesInTmp through the plugin with True; the OK
            ' handler makes the same call for TCor parents after each attempt.
            Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, sXmlEventNoteFileName), sXmlSubParamPlugin, cSubName_SetRepositoryVariablesInTmp, New Object() {True})
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, MsgTitle_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Add and Modify set TopMost so the dialog opens in front; clearing it once shown lets other
    ''' windows go above it again.
    ''' </summary>
    Private Sub Form_Shown(ByVal sender As Object, ByVal e As System.EventArgs)
        TopMost = False
    End Sub

#End Region

#Region "Action"

    Private Sub Form_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        CloseFormTopMost(sender, oHandleParent, True)
    End Sub

    ''' <summary>
    ''' Releases the top-most state and removes the table named CN_Criticality from the shared data
    ''' set if present. That name was also passed to Get_CriticityCombo when the fields were filled.
    ''' </summary>
    Private Sub Form_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)
        Try
            CloseFormTopMost(sender, oHandleParent, False)
            If Not oDataSetMain Is Nothing AndAlso Not oDataSetMain.Tables(CN_Criticality) Is Nothing Then oDataSetMain.Tables.Remove(CN_Criticality)
            ' In Add mode bNeedUpdateData tells the caller whether at least one OK stored data. In
            ' Modify mode only the OK handler sets it, and a cancelled edit leaves it as it came
            ' in.
            If eFormType = FormType.Add Then
                If bUpdateDased Then
                    strEventNoteTmp.bNeedUpdateData = True
                Else
                    strEventNoteTmp.bNeedUpdateData = False
                End If
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, MsgTitle_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Validates the input, copies it into the working copy and, for TCor parents only, writes it
    ''' to the database. In Add mode with a TCor parent the dialog stays open for the next entry; in
    ''' every other accepted case it closes.
    ''' </summary>
    Private Sub Form_Btn_OK_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If strEventNoteTmp.oFormParent = TCorTCPorTSO.TCor Then
                Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, sXmlEventNoteFileName), sXmlSubParamPlugin, cFuncName_EventNote_FormStatus_Edit, New Object() {oRM.GetString("KeyEventNoteBtnAdd"), True})
            End If
            ' Requires a wording that is not blank after trimming and a selected criticality;
            ' otherwise a message is shown and nothing is stored.
            If Not TB_Wording.Text.Trim = String.Empty AndAlso Not CB_Criticality.SelectedIndex < 0 Then
                strEventNoteTmp.stTitleDecrypted = TB_Wording.Text.Trim
                ' Only the date part is kept, so the time of day from the picker never reaches the
                ' stored deadline.
                strEventNoteTmp.dDeadline = DTP_DeadLine.Value.Date
                If CB_ActiveEvent.Checked = True Then
                    strEventNoteTmp.oStatus = EventNotificationStatus.Active
                Else
                    strEventNoteTmp.oStatus = EventNotificationStatus.Inactive
                End If
                strEventNoteTmp.stTextDecrypted = TB_Description.Text
                strEventNoteTmp.oCriticality = CType(CB_Criticality.SelectedValue, Criticality)
                strEventNoteTmp.iDaysForNotification = NUD_NbDaysForNotification.Value
                If strEventNoteTmp.oFormParent = TCorTCPorTSO.TCor Then
                    ' Flags an event whose notification window starts after today. Example:
                    ' deadline the 20th with 5 days gives the 15th, which is later than a today of
                    ' the 10th, so the flag is set. The flag is only ever set to True here.
                    If strEventNoteTmp.dDeadline.AddDays(-strEventNoteTmp.iDaysForNotification) > Date.Today Then
                        strEventNoteTmp.bNeedDisplayEventFutur = True
                    End If
                    Dim strListEvent As New ArrayList
                    Select Case eFormType
                        ' A new event becomes exactly one insert entry.
                        Case FormType.Add
                            Dim updEvent As New EventNotificationUpd
                            updEvent.strEvent = strEventNoteTmp
                            updEvent.UpdateKind = UpdateType.Insert
                            strListEvent.Add(updEvent)
                        ' An edit reads every stored row with this event id, and for Reference
                        ' events also with this reference id. It adds one update entry per row
                        ' after copying that row's event and holder ids into the working copy.
                        Case FormType.Modify
                            Dim sStringReference As String = String.Empty
                            If strEventNoteTmp.oType = EventNotificationType.Reference Then
                                sStringReference = " AND " & _
                                                   cFieldTbEvtNte_IdReference & " = " & strEventNoteTmp.iIdReference
                            End If
                            Dim sRequest As String = "SELECT * FROM " & _
                                                    cTbEventNote & _
                                                    " WHERE " & _
                                                    cFieldTbEvtNte_IdEventNote & " = " & strEventNoteTmp.iIdEvent & _
                                                    sStringReference & _
                                                    " ;"

                            LoadTableBddInTableDts(sTbEventNote, sRequest, oConnection, oDataSetMain, Nothing)
                            For Each tdrEventNote As DataRow In oDataSetMain.Tables(sTbEventNote).Rows
                                Dim subEvent As New EventNotificationUpd
                                strEventNoteTmp.iIdEvent = tdrEventNote(cFieldTbEvtNte_IdEventNote)
                                strEventNoteTmp.iIdHolder = tdrEventNote(cFieldTbEvtNte_IdHolder)
                                subEvent.strEvent = strEventNoteTmp
                                subEvent.UpdateKind = UpdateType.Update
                                strListEvent.Add(subEvent)
                            Next
                            ' The temporary table is removed so the next load under sTbEventNote
                            ' starts from a fresh table.
                            oDataSetMain.Tables.Remove(sTbEventNote)
                    End Select
                    ' An empty statement means there is nothing to execute, so the database call
                    ' is skipped.
                    Dim sRequestEventNote As String = Get_SQLUpdateEvent(strListEvent)
                    If Not sRequestEventNote = String.Empty Then
                        ExecuteSQLNonQuery(sRequestEventNote, oConnection, True, True, True, Nothing, String.Empty)
                    End If
                    Select Case eFormType
                        ' Keeps the dialog open. It shows a summary of what was just stored in
                        ' L_LastData and clears only wording and description, so deadline,
                        ' criticality, status and day count carry over to the next entry.
                        Case FormType.Add
                            bUpdateDased = True
                            L_LastData.Text = oRM.GetString("KeyEventNoteWording") & _
                                              cShortcutAffectationText & _
                                              TB_Wording.Text.Trim & _
                                              System.Environment.NewLine & _
                                              oRM.GetString("KeyEventNoteDescrDateEvent") & _
                                              cShortcutAffectationText & _
                                              DTP_DeadLine.Value.ToShortDateString & _
                                              System.Environment.NewLine & _
                                              oRM.GetString("KeyEventNoteCriticity") & _
                                              cShortcutAffectationText & _
                                              CB_Criticality.Text
                            Presentation_LastDataAdd(L_LastData)
                            TB_Wording.Text = String.Empty
                            TB_Description.Text = String.Empty
                        ' Tells the caller the data changed, then closes; Modify copies the
                        ' working copy back.
                        Case FormType.Modify
                            strEventNoteTmp.bNeedUpdateData = True
                            Me.Close()
                    End Select
                Else
                    ' Parents other than TCor do no database work here. The accepted values travel
                    ' back to the caller in the working copy, and in Add mode Form_FormClosed then
                    ' sets bNeedUpdateData.
                    bUpdateDased = True
                    Me.Close()
                End If
            Else
                oMsg.ShowDialog(oRM.GetString("KeyEventNoteWordingCriticityRequire"), oRM.GetString("KeyEventNoteWordingCriticityRequireTitle"), MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            ' Runs after every TCor attempt, including one rejected by validation.
            If strEventNoteTmp.oFormParent = TCorTCPorTSO.TCor Then
                Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, sXmlEventNoteFileName), sXmlSubParamPlugin, cSubName_SetRepositoryVariablesInTmp, New Object() {True})
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, MsgTitle_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Closes without touching the fields; Add and Modify still copy the working copy back to the
    ''' caller.
    ''' </summary>
    Private Sub Form_Btn_Cancel_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Me.Close()
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, MsgTitle_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

#End Region

#Region "SetTB"

    ''' <summary>
    ''' Wording, deadline and criticality all send their key presses to the shared TB_KeyEnterToTab
    ''' helper.
    ''' </summary>
    Private Sub Form_TB_Wording_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        TB_KeyEnterToTab(e)
    End Sub

    Private Sub Form_DTP_DeadLine_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        TB_KeyEnterToTab(e)
    End Sub

#End Region

#Region "SetCB"

    ''' <summary>
    ''' The checkbox and the day counter use KeyDown with their own helpers, not KeyPress.
    ''' </summary>
    Private Sub Form_CB_ActiveEvent_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        CB_KeyEnterToTab(e)
    End Sub

    Private Sub Form_CB_Criticality_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        TB_KeyEnterToTab(e)
    End Sub

#End Region

#Region "SetNUD"

    ''' <summary>
    ''' Passes the day counter, two zeros and the global in-progress flag to NUD_Format_Transaction
    ''' each time the value changes.
    ''' </summary>
    Private Sub Form_NUD_NbDaysForNotification_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        NUD_Format_Transaction(NUD_NbDaysForNotification, 0, 0, EventNoteVariable.bGlobalInProgress)
    End Sub

    Private Sub Form_NUD_NbDaysForNotification_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        NUD_KeyEnterToTab(e)
    End Sub

    ''' <summary>
    ''' Passes FormType.Add to NUD_Select whatever eFormType the dialog has.
    ''' </summary>
    Private Sub Form_NUD_NbDaysForNotification_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        NUD_Select(NUD_NbDaysForNotification, FormType.Add)
    End Sub

#End Region

End Class
