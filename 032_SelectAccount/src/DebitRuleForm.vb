' Modal dialog that creates or edits one CardDebit record: a name, a working-day flag, a period of
' consideration, a deferred-debit flag with fixed and debit days, and an archived flag. The caller
' sets eFormType and oHandleParent, then calls Add or Modify with the record ByRef. Each of those
' methods localizes and scales the form, shows it with ShowDialog, and after it closes copies the
' StrCB_Selected field back into the argument. OK writes the controls into StrCB_Selected and sets
' iIndexLineDGV to 0, while Cancel sets it to -1, so the caller can tell the two apart. While the
' form is open, the typed name is checked against the DGV_CB grid of the parent SelectAccountForm
' to block duplicates, and the deferred-debit box enables or disables the two day fields.
Imports GesFineBdd.BddMod
Imports GesFineClass
Imports GesFineIcon
Imports System.Windows.Forms
Public Class DebitRuleForm

    ''' <summary>
    ''' Smallest client size, filled only by the Set_ScaleVariableForm call in Set_ControlProperty;
    ''' it is used both as the opening Size and, on Load, as MinimumSize.
    ''' </summary>
    Private iMinWidth As Integer
    Private iMinHeight As Integer
    ''' <summary>
    ''' Working copy of the record being edited; it is filled from the caller's argument, changed
    ''' only by the OK and Cancel handlers (plus the name baseline set on Load), and copied back to
    ''' the caller after ShowDialog returns.
    ''' </summary>
    Private StrCB_Selected As CardDebit
    ''' <summary>
    ''' Window handle of the owning form; F_TextBox_Validated casts it to SelectAccountForm, and the
    ''' closing handlers pass it to CloseFormTopMost.
    ''' </summary>
    Public oHandleParent As IntPtr
    ''' <summary>
    ''' Must be set by the caller before Add or Modify, because neither method assigns it; it
    ''' chooses the title and what a rejected duplicate name is reset to.
    ''' </summary>
    Public eFormType As FormType
    '________________________________________________________________________________________________________________
    'Rôle            : Ajouter un CB
    '
    '
    'Entrées         :
    '                   - strCBSelected   :   Données de la ligne sélectionnée
    '                   
    'Sorties         :
    '                   - Aucunes
    '
    '________________________________________________________________________________________________________________
    Public Sub Add(ByRef strCBSelected As CardDebit)
        Try
            ' Runs a static sub from the database plugin library in the application folder,
            ' passing the culture-activation resource string and True; it is called before
            ' Set_ControlText reads any localized strings.
            Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, FCT_FILENAME_DLL_PLUGIN_BDD), FCT_NAMESPACE_DLL_PLUGIN_BDD, FCT_NAMECLASS_DLL_PLUGIN_BDD, New Object() {oRM.GetString(FCT_NAMESPUBSUB_ACTIVATE_CULTUREINFO), True})
            StrCB_Selected = strCBSelected
            ' Handlers must be attached before the fields are filled, so that setting
            ' CbDeferredDebit.Checked in Modify also fires the enable/disable logic.
            Init_Control()
            Set_ControlText(Me)
            Set_ControlProperty(Me)
            TbCb.Select()
            ' Sizing comes after Set_ControlProperty because that call is the only place iMinWidth
            ' and iMinHeight receive values; without it they would stay 0.
            Me.Size = New System.Drawing.Size(iMinWidth, iMinHeight)
            ' A new record cannot be created already archived, so the checkbox stays disabled and
            ' unchecked, and OK saves False.
            CbArchived.Enabled = False
            TopMost = True
            ' ShowDialog blocks until the OK or Cancel handler closes the form, so the copy-back
            ' on the next line sees the final values. If the window is closed another way,
            ' iIndexLineDGV keeps whatever value the caller passed in.
            Me.ShowDialog()
            ' Copying back through the ByRef parameter is how the caller receives the edited
            ' fields and the 0 / -1 result flag.
            strCBSelected = StrCB_Selected
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "MSGTXT_ERROR_MODULE_GESTION_FORM_CALL", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.None)
        End Try
    End Sub
    '________________________________________________________________________________________________________________
    'Rôle            : Modifier un CB
    '
    '
    'Entrées         :
    '                   - strCBSelected   :   Données de la ligne sélectionnée
    '                   
    'Sorties         :
    '                   - Aucunes
    '
    '________________________________________________________________________________________________________________
    Public Sub Modify(ByRef strCBSelected As CardDebit)
        Try
            Dim i As Integer
            Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, FCT_FILENAME_DLL_PLUGIN_BDD), FCT_NAMESPACE_DLL_PLUGIN_BDD, FCT_NAMECLASS_DLL_PLUGIN_BDD, New Object() {oRM.GetString(FCT_NAMESPUBSUB_ACTIVATE_CULTUREINFO), True})
            StrCB_Selected = strCBSelected
            Init_Control()
            Set_ControlText(Me)
            Set_ControlProperty(Me)
            ' The name field is filled here, before Load runs, so Load takes this text as the
            ' baseline that F_TextBox_Validated compares against; the record's own name is
            ' therefore not flagged as a duplicate.
            TbCb.Text = StrCB_Selected.stNameDecrypted
            CbWorkingDayDebit.Checked = StrCB_Selected.bWorkingDayDebit
            ' Unlike the two day fields below, this value is not clamped. NumericUpDown raises
            ' ArgumentOutOfRangeException for a value outside its Minimum–Maximum, and that
            ' exception lands in the Catch before the dialog opens.
            NudPeriodOfConsideration.Value = StrCB_Selected.iPeriodOfConsideration
            CbDeferredDebit.Checked = StrCB_Selected.bDefferedDebit
            i = StrCB_Selected.iFixedDay
            ' Out-of-range days fall back to 1 instead of raising an error. For example, a stored
            ' 0 or 40 shows as 1, while 15 shows as 15.
            If (i >= 1) AndAlso (i <= 31) Then
                NudFixedDay.Value = i
            Else
                NudFixedDay.Value = 1
            End If
            i = StrCB_Selected.iDebitDay
            If (i >= 1) AndAlso (i <= 31) Then
                NudDebitDay.Value = i
            Else
                NudDebitDay.Value = 1
            End If
            CbArchived.Checked = StrCB_Selected.bArchived
            ' In edit mode, focus starts on the CancelButton control, so pressing Enter straight
            ' away does not alter the record; Add starts on the name box instead.
            Me.CancelButton.Select()
            Me.Size = New System.Drawing.Size(iMinWidth, iMinHeight)
            TopMost = True
            Me.ShowDialog()
            strCBSelected = StrCB_Selected
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "MSGTXT_ERROR_MODULE_GESTION_FORM_CALL", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.None)
        End Try
    End Sub

#Region "Initialisation/Définition des contrôles/Custom code"
    '________________________________________________________________________________________________________________
    'Rôle            : Initialisation des principaux contrôles
    '
    '
    'Entrées         :
    '                   - Aucunes
    'Sorties         :
    '                   - Aucunes
    '________________________________________________________________________________________________________________
    Private Sub Init_Control()
        Try
            ' Handlers are attached only while the form's handle does not yet exist, so a form
            ' that already exists does not get the same handler added a second time.
            If Me.Created = False Then
                AddHandler Me.Load, AddressOf Me.F_Form_Load
                AddHandler Me.Shown, AddressOf Me.F_Form_Show
                AddHandler Me.FormClosing, AddressOf Me.F_Form_FormClosing
                AddHandler Me.FormClosed, AddressOf Me.F_Form_FormClosed
                AddHandler TbCb.Validated, AddressOf Me.F_TextBox_Validated
                AddHandler OkButton.Click, AddressOf Me.F_Button_OK_Click
                AddHandler CancelButton.Click, AddressOf Me.F_Button_Cancel_Click
                AddHandler CbDeferredDebit.CheckedChanged, AddressOf Me.F_Checkbox_DeferredDebit_CheckedChanged
                AddHandler NudPeriodOfConsideration.KeyDown, AddressOf Me.F_NUD_KeyDown
                AddHandler NudPeriodOfConsideration.Enter, AddressOf Me.F_NUD_PeriodOfConsideration_Enter
                AddHandler TbCb.KeyPress, AddressOf F_TextBox_KeyPress
                AddHandler NudFixedDay.KeyDown, AddressOf F_NUD_FixedDay_KeyDown
                AddHandler NudFixedDay.Enter, AddressOf F_NUD_FixedDay_Enter
                AddHandler NudDebitDay.KeyDown, AddressOf F_NUD_DebitDay_KeyDown
                AddHandler NudDebitDay.Enter, AddressOf F_NUD_DebitDay_Enter
                AddHandler CbDeferredDebit.KeyDown, AddressOf F_CB_DeferredDebit_KeyDown
                AddHandler CbWorkingDayDebit.KeyDown, AddressOf F_CB_WorkingDayDebit_KeyDown
                AddHandler CbArchived.KeyDown, AddressOf F_CB_Archived_KeyDown
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "MSGTXT_ERROR_MODULE_GESTION_FORM_CALL", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.None)
        End Try
    End Sub


    '________________________________________________________________________________________________________________
    'Rôle            : Définir le texte des contrôles
    '
    '
    'Entrées         :
    '                   - FormName  :   Nom de la form à remplir
    'Sorties         :
    '                   - Booleen   :   Vrai si traitement ok
    '                                   Faux si traitement ko
    '________________________________________________________________________________________________________________
    Private Function Set_ControlText(ByVal FormName As DebitRuleForm) As Boolean
        Try
            ' Any other eFormType value leaves the title unchanged; the label and button texts
            ' below are set for every type.
            Select Case FormName.eFormType
                Case FormType.Modify
                    FormName.Text = oRM.GetString(FCT1_LABELTXT_CB_MODIFICATION_TITLE)
                Case FormType.Add
                    FormName.Text = oRM.GetString(FCT1_LABELTXT_CB_CREATION_TITLE)
            End Select
            '------DESIGNATION------
            FormName.LDesignation.Text = oRM.GetString(FCT_NAMCTL_L_CAPTION)

            '------CHECKBOX1------
            FormName.CbWorkingDayDebit.Text = oRM.GetString(FCT1_CHECKBOXTXT_CB_WORKINGDAYDEBIT)
            '------Period------
            FormName.LPeriodOfConsideration.Text = oRM.GetString(FCT1_LABELTXT_CB_PERIODOFCONSIDERATION)
            '------CHECKBOX2------
            FormName.CbDeferredDebit.Text = oRM.GetString(FCT1_CHECKBOXTXT_CB_DEFERREDDEBIT)
            '------Day------
            FormName.LFixedDay.Text = oRM.GetString(FCT_NAMCTL_L_DAY)
            '------Prélever le------
            FormName.LDebitDay.Text = oRM.GetString(FCT_NAMCTL_LBLD_CAPTION)
            '-----Archive---
            FormName.CbArchived.Text = oRM.GetString("CB_Archived")
            '------OK------
            FormName.OkButton.Text = BTN_OK & oRM.GetString(FCT_NAMCTL_BTNO_CAPTION)
            '------ANNULER------
            FormName.CancelButton.Text = BTN_OK & oRM.GetString(FCT_NAMCTL_BTNC_CAPTION)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function


    '________________________________________________________________________________________________________________
    'Rôle            : Définir les propriétés des contrôles
    '
    '
    'Entrées         :
    '                   - FormName  :   Nom de la form à remplir
    'Sorties         :
    '                   - Booleen   :   Vrai si traitement ok
    '                                   Faux si traitement ko
    '________________________________________________________________________________________________________________
    Private Function Set_ControlProperty(ByVal FormName As DebitRuleForm) As Boolean
        Try
            FormName.Icon = oIconLogoGesFine
            FormName.Font = oFontMain
            Set_ScalePanel(FormName, FormName.Controls, Nothing)
            ' 355 and 335 are passed with iMinWidth and iMinHeight; those two fields get their
            ' values from this call and from nowhere else in this class.
            Set_ScaleVariableForm(FormName, 355, 335, iMinWidth, iMinHeight)
            ' Each of the four input controls gets the main font with Bold added to its existing
            ' style, so the data fields stand out from the labels.
            FormName.TbCb.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            FormName.NudPeriodOfConsideration.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            FormName.NudFixedDay.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            FormName.NudDebitDay.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    '________________________________________________________________________________________________________________
    'Rôle            : Initialisation sur Form Chargée 
    '
    '
    'Entrées         :
    '                   - Aucunes
    'Sorties         :
    '                   - Aucunes
    '________________________________________________________________________________________________________________
    Private Sub F_Form_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' This is called on Load as well as from CheckedChanged because in Add mode
            ' CbDeferredDebit is never changed, so the event would not fire to disable the day
            ' fields.
            Check_DeferredDebit_Status()
            Me.MinimumSize = New System.Drawing.Size(iMinWidth, iMinHeight)
            HelpProvider.HelpNamespace = GetXml_KeyString(XmlDocReference, FCT_NAMEKEY_XML_FILE_INDEX_HELP, String.Empty)
            ' Sets the baseline name used by F_TextBox_Validated. In Add mode it is whatever TbCb
            ' holds at Load, and in Modify mode it is the existing name.
            StrCB_Selected.stNameDecrypted = TbCb.Text
            Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, FCT_FILENAME_DLL_PLUGIN_BDD), FCT_NAMESPACE_DLL_PLUGIN_BDD, "", New Object() {True})
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "MSGTXT_ERROR_MODULE_GESTION_FORM_CALL", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.None)
        End Try
    End Sub
    '________________________________________________________________________________________________________________
    'Rôle            : Initialisation sur Form Show
    '
    '
    'Entrées         :
    '                   - Aucunes
    'Sorties         :
    '                   - Aucunes
    '________________________________________________________________________________________________________________
    Private Sub F_Form_Show(ByVal sender As Object, ByVal e As System.EventArgs)
        ' TopMost is set only so the dialog first appears above other windows; clearing it once
        ' the form is shown lets other windows cover it again.
        TopMost = False
    End Sub
    '________________________________________________________________________________________________________________
    'Rôle            : Formatage de la form avant fermeture
    '
    '
    'Entrées         :
    '                   - Aucunes
    'Sorties         :
    '                   - Aucunes
    '________________________________________________________________________________________________________________
    Private Sub F_Form_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        CloseFormTopMost(sender, oHandleParent, True)
    End Sub
    '________________________________________________________________________________________________________________
    'Rôle            : Formatage de la form après fermeture
    '
    '
    'Entrées         :
    '                   - Aucunes
    'Sorties         :
    '                   - Aucunes
    '________________________________________________________________________________________________________________
    Private Sub F_Form_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)
        CloseFormTopMost(sender, oHandleParent, False)
    End Sub
    '________________________________________________________________________________________________________________
    'Rôle            : Vérification de la donnée un fois l'utilisateur sortie de la textbox
    '
    '
    'Entrées         :
    '                   - Aucunes
    'Sorties         :
    '                   - Aucunes
    '________________________________________________________________________________________________________________
    Private Sub F_TextBox_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' The duplicate scan runs only when the trimmed text differs from the baseline,
            ' ignoring case. If the stored name is "Visa" and the user types " visa ", the
            ' comparison gives 0 and nothing is checked.
            If String.Compare(TbCb.Text.Trim, StrCB_Selected.stNameDecrypted, True) <> 0 Then
                Dim FlagLineExists As Boolean = False
                ' oHandleParent must be the handle of an open SelectAccountForm. Names are read
                ' from column DGV_CB_f_d of DGV_CB and compared ignoring
                ' case.
                For Each Row As DataGridViewRow In CType(FromHandle(oHandleParent), SelectAccountForm).DGV_CB.Rows
                    ' A match with any row counts, including the row of the record being edited,
                    ' which is why the unchanged-name case is filtered out above.
                    If String.Compare(Row.Cells.Item(CType(FromHandle(oHandleParent), SelectAccountForm).DGV_CB_f_d.Index).Value.ToString, TbCb.Text.Trim, True) = 0 Then
                        FlagLineExists = True
                        Exit For
                    End If
                Next Row
                ' A duplicate is undone before the message: edit mode restores the baseline name,
                ' and add mode clears the box. When the user moves focus from TbCb to the OK
                ' button, this handler runs first, so in add mode the OK handler then sees empty
                ' text.
                If FlagLineExists Then
                    Select Case eFormType
                        Case FormType.Modify
                            TbCb.Text = StrCB_Selected.stNameDecrypted
                        Case FormType.Add
                            TbCb.Text = String.Empty
                    End Select

                    TbCb.Select()
                    oMsg.ShowDialog(oRM.GetString(FCT_NAMMSG_CBAlreadyExist), oRM.GetString(FCT2_MSGTXT_ERROR_CREATION_TITLE), Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
                End If
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "MSGTXT_ERROR_MODULE_GESTION_FORM_CALL", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.None)
        End Try
    End Sub
    '________________________________________________________________________________________________________________
    'Rôle            : Sauvegarder les modifications et fermer la form
    '
    '
    'Entrées         :
    '                   - Aucunes
    'Sorties         :
    '                   - Aucunes
    '________________________________________________________________________________________________________________
    Private Sub F_Button_OK_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Text that is empty after trimming keeps the form open with an error. Only non-empty
            ' text reaches the assignments, and they store the trimmed name.
            If TbCb.Text.Trim <> String.Empty Then
                StrCB_Selected.stNameDecrypted = TbCb.Text.Trim
                StrCB_Selected.bWorkingDayDebit = CbWorkingDayDebit.Checked
                StrCB_Selected.iPeriodOfConsideration = CInt(NudPeriodOfConsideration.Value)
                StrCB_Selected.bDefferedDebit = CbDeferredDebit.Checked
                ' Both day values are copied whether or not their controls are enabled. CInt turns
                ' the NumericUpDown Decimal into an Integer.
                StrCB_Selected.iFixedDay = CInt(NudFixedDay.Value)
                StrCB_Selected.iDebitDay = CInt(NudDebitDay.Value)
                StrCB_Selected.bArchived = CbArchived.Checked
                ' 0 tells the caller that OK was pressed; Cancel sets -1 instead.
                StrCB_Selected.iIndexLineDGV = 0
                ' Closing ends ShowDialog, so control returns to Add or Modify, which copies
                ' StrCB_Selected back to the caller.
                Me.Close()
            Else
                oMsg.ShowDialog(oRM.GetString(FCT_NAMMSG_EmptyCB), oRM.GetString(FCT2_MSGTXT_ERROR_CREATION_TITLE), Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "MSGTXT_ERROR_MODULE_GESTION_FORM_CALL", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.None)
        End Try

    End Sub
    '________________________________________________________________________________________________________________
    'Rôle            : Annuler et fermer la form
    '
    '
    'Entrées         :
    '                   - Aucunes
    'Sorties         :
    '                   - Aucunes
    '________________________________________________________________________________________________________________
    Private Sub F_Button_Cancel_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' -1 marks a cancelled dialog. The other fields in StrCB_Selected are left as they
            ' were, apart from the name baseline set on Load.
            StrCB_Selected.iIndexLineDGV = -1
            Me.Close()
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "MSGTXT_ERROR_MODULE_GESTION_FORM_CALL", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.None)
        End Try
    End Sub
    '________________________________________________________________________________________________________________
    'Rôle            : Vérification du contrôle actif pour éviter une erreur possible.
    '                  Tout contrôle non actif ne sera pas pris en compte dans l'update
    '
    '
    'Entrées         :
    '                   - Aucunes
    'Sorties         :
    '                   - Aucunes
    '________________________________________________________________________________________________________________
    Private Sub F_Checkbox_DeferredDebit_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Check_DeferredDebit_Status()
    End Sub
    '________________________________________________________________________________________________________________
    'Rôle            : Vérification du contrôle actif pour éviter une erreur possible.
    '                  Tout contrôle non actif ne sera pas pris en compte dans l'update
    '
    '
    'Entrées         :
    '                   - Aucunes
    'Sorties         :
    '                   - Aucunes
    '________________________________________________________________________________________________________________
    Private Sub Check_DeferredDebit_Status()
        Try
            ' The fixed day and debit day can be edited only when deferred debit is checked;
            ' otherwise both are disabled.
            If CbDeferredDebit.Checked Then
                NudDebitDay.Enabled = True
                NudFixedDay.Enabled = True
            Else
                NudDebitDay.Enabled = False
                NudFixedDay.Enabled = False
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "MSGTXT_ERROR_MODULE_GESTION_FORM_CALL", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.None)
        End Try
    End Sub

    '________________________________________________________________________________________________________________
    'Rôle            : Quand on presse "Enter" dans le NUD, permet de passer au contrôle suivant
    '
    '
    'Entrées         :
    '                   - Aucunes
    'Sorties         :
    '                   - Aucunes
    '________________________________________________________________________________________________________________
    Private Sub F_NUD_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        NUD_KeyEnterToTab(e)
    End Sub
    '________________________________________________________________________________________________________________
    'Rôle            : Quand on active le NUD, tout le texte est automatiquement sélectioné.
    '
    '
    'Entrées         :
    '                   - Aucunes
    'Sorties         :
    '                   - Aucunes
    '________________________________________________________________________________________________________________
    Private Sub F_NUD_PeriodOfConsideration_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        ' All three NumericUpDown Enter handlers pass FormType.FormTypeRegister rather than this
        ' form's eFormType.
        NUD_Select(NudPeriodOfConsideration, FormType.FormTypeRegister)
    End Sub

    ''' <summary>
    ''' The name box goes through KeyPress and a TextBox-specific helper, while the NumericUpDown
    ''' and CheckBox controls use KeyDown helpers.
    ''' </summary>
    Private Sub F_TextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        TB_KeyEnterToTab(e)
    End Sub

    Private Sub F_NUD_FixedDay_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        NUD_KeyEnterToTab(e)
    End Sub

    Private Sub F_NUD_FixedDay_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs)
        NUD_Select(NudFixedDay, FormType.FormTypeRegister)
    End Sub

    Private Sub F_NUD_DebitDay_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        NUD_KeyEnterToTab(e)
    End Sub

    Private Sub F_NUD_DebitDay_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs)
        NUD_Select(NudDebitDay, FormType.FormTypeRegister)
    End Sub

    ''' <summary>
    ''' The three checkboxes share one pattern: KeyDown is passed to CB_KeyEnterToTab, matching the
    ''' NumericUpDown fields above.
    ''' </summary>
    Private Sub F_CB_DeferredDebit_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        CB_KeyEnterToTab(e)
    End Sub

    Private Sub F_CB_WorkingDayDebit_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        CB_KeyEnterToTab(e)
    End Sub

    Private Sub F_CB_Archived_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        CB_KeyEnterToTab(e)
    End Sub
#End Region

End Class
