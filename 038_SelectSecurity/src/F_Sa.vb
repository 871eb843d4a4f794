Imports System.Windows.Forms
Imports GesFineBdd.BddMod
Imports GesFineClass.Chart_GesFine
Imports GesFineClass.DsGesFine
Imports System.Runtime.InteropServices
Imports GesFineClass.ChartViewer_GesFine


''' <summary>
''' Dialog that adds or edits one SecurityAlert and refuses an alert equal to another row of the
''' given DataGridView. Add or Modify must be called to open it.
''' </summary>
Public Class F_Sa


#Region "Variables"

    ''' <summary>Handle of the form ownerWindows (if not 0, this is this external Windows (Graphic or Fianancial) which call this Windows (F_Sa)</summary>
    Public oHandleParent As IntPtr

    ''' <summary>Type of this form (add or modify)</summary>
    Public eFormType As FormType

    Dim mi_OriginalWidth As Integer
    Dim mi_OriginalHeight As Integer
    Dim moSecurityAlert As SecurityAlert

    ''' <summary>
    ''' This stays None unless OK passes every check.
    ''' </summary>
    Dim meResultOkOrCancel As System.Windows.Forms.DialogResult = Windows.Forms.DialogResult.None

    ''' <summary>
    ''' -1 means no grid row is being edited (Add).
    ''' </summary>
    Private miSelectedRow As Integer = -1
    Private moDataGridView As DataGridView


#End Region

#Region "Public function "
    ''' <summary>Show this form in Add status</summary>
    ''' <param name="strSecurityAlertUpd">return the SecurityAlert (add) parameters"</param>
    ''' <param name="oDGV">DataGridView where add the SecurityAlert</param>
    ''' <remarks></remarks>
    Public Sub Add(ByRef strSecurityAlertUpd As SecurityAlertUpd, ByVal oDGV As DataGridView)

        Try

            'Executer le Shared (static) Sub Set_IconToXmlFile qui ajoute l'icon du form (.ico) dans le fichier xml (depuis le PluginFolder) du form
            Call Run_SubStaticFromPlugin(System.IO.Path.Combine(My.Application.Info.DirectoryPath, f.ao(-1176782692)), f.ao(-1176782710), cPluginUtil_FuncSet_IconToXmlFile, New Object() {oRM.GetString(cXml_Icon16_KeyFileName), True})

            moSecurityAlert = strSecurityAlertUpd.strAlert
            moDataGridView = oDGV

            'Abonnement aux evenements du form et des controls
            Call Me_Initialize()

            'Liaison des label/form/button ... avec les traductions (multilingue) dans les fichiers xml
            '----------------------------------------------------------------------------------------
            'Chargement des text/label/item... des objets du CDC avec les fichiers RessourcesManager (multi langue)
            Call F_Sa_RM(Me)
            '----------------------------------------------------------------------------------------

            'Charger l'icon principal de l'application et les Fonts principals
            Call F_Sa_InitControl(Me)

            ' Add preselects SASignal.Down and SAType.Percent as defaults.
            Call Get_SignalTypeCombo(CB_Signal, cTable_SASignal, SASignal.Down, bGlobalInProgress)
            Call Get_ValueTypeCombo(CB_Kind, cTable_SAType, SAType.Percent, bGlobalInProgress)

            NUD_Period.Value = 14
            ' Add starts with Percent selected and the begin date unchecked, so OK refuses the
            ' default entry until a begin date is checked or the kind is changed.
            DTP_DateBegin.Checked = False
            DTP_DateEnd.Checked = False

            ' mi_OriginalWidth and mi_OriginalHeight are only passed to Set_ScaleVariableForm
            ' in F_Sa_InitControl and are set nowhere else here, so this line must stay after
            ' that call.
            Me.Size = New System.Drawing.Size(mi_OriginalWidth, mi_OriginalHeight)
            ' TopMost is set only for the opening; Me_Shown clears it once the dialog is
            ' visible.
            Me.TopMost = True
            Me.ShowDialog()

            ' Only an OK that passed every check in BT_OK_Click reaches this branch. Any other
            ' close reports UpdateKind.None.
            If meResultOkOrCancel = Windows.Forms.DialogResult.OK Then
                strSecurityAlertUpd.UpdateKind = UpdateType.Add
                ' The values written by BT_OK_Click go back to the caller through the ByRef
                ' structure.
                strSecurityAlertUpd.strAlert = moSecurityAlert
            Else
                strSecurityAlertUpd.UpdateKind = UpdateType.None
            End If


        Catch ex As Exception
            ' On an exception UpdateKind is not set, so the caller keeps the value it passed
            ' in.
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, cMsgBox_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub
    ''' <summary>Show this form in Modify status</summary>
    ''' <param name="strSecurityAlertUpd">return the SecurityAlert (modify) parameters"</param>
    ''' <param name="oDGV">DataGridView where modify the SecurityAlert</param>
    ''' <param name="iIndexSelectedLine">Index of DataGridView selected line</param>
    ''' <remarks></remarks>
    Public Sub Modify(ByRef strSecurityAlertUpd As SecurityAlertUpd, ByVal oDGV As DataGridView, ByVal iIndexSelectedLine As Integer)

        Try

            'Executer le Shared (static) Sub Set_IconToXmlFile qui ajoute l'icon du form (.ico) dans le fichier xml (depuis le PluginFolder) du form
            Call Run_SubStaticFromPlugin(System.IO.Path.Combine(My.Application.Info.DirectoryPath, f.ao(-1176782692)), f.ao(-1176782710), cPluginUtil_FuncSet_IconToXmlFile, New Object() {oRM.GetString(cXml_Icon16_KeyFileName), True})

            moSecurityAlert = strSecurityAlertUpd.strAlert
            moDataGridView = oDGV
            miSelectedRow = iIndexSelectedLine

            'Abonnement aux evenements du form et des controls
            Call Me_Initialize()

            'Liaison des label/form/button ... avec les traductions (multilingue) dans les fichiers xml
            '----------------------------------------------------------------------------------------
            'Chargement des text/label/item... des objets du CDC avec les fichiers RessourcesManager (multi langue)
            Call F_Sa_RM(Me)
            '----------------------------------------------------------------------------------------

            'Charger l'icon principal de l'application et les Fonts principals
            Call F_Sa_InitControl(Me)


            ' Modify preselects the signal and kind stored in the alert being edited.
            Call Get_SignalTypeCombo(CB_Signal, cTable_SASignal, strSecurityAlertUpd.strAlert.oSignal, bGlobalInProgress)
            Call Get_ValueTypeCombo(CB_Kind, cTable_SAType, strSecurityAlertUpd.strAlert.oTypeValue, bGlobalInProgress)
            ' Setting NUD_Value or NUD_Period outside its Minimum/Maximum throws, for example
            ' a stored period of 30 against the 7..28 range. The catch below then shows the
            ' error before the dialog opens, and UpdateKind keeps the value the caller gave
            ' it.
            NUD_Value.Value = strSecurityAlertUpd.strAlert.dcValue
            NUD_Period.Value = strSecurityAlertUpd.strAlert.iPeriod

            ' A begin or end date equal to Nothing (the default Date) means the alert has no
            ' such limit.
            If strSecurityAlertUpd.strAlert.dDateBegin = Nothing Then
                DTP_DateBegin.Checked = False
            Else
                DTP_DateBegin.Checked = True
                ' Checked is set before Value so the picker shows the stored date as active.
                DTP_DateBegin.Value = strSecurityAlertUpd.strAlert.dDateBegin
            End If

            If strSecurityAlertUpd.strAlert.dDateEnd = Nothing Then
                DTP_DateEnd.Checked = False
            Else
                DTP_DateEnd.Checked = True
                DTP_DateEnd.Value = strSecurityAlertUpd.strAlert.dDateEnd
            End If


            ' In Modify the focus starts on Cancel rather than on the first field.
            Cancel.Select()

            Me.Size = New System.Drawing.Size(mi_OriginalWidth, mi_OriginalHeight)
            Me.TopMost = True
            Me.ShowDialog()

            If meResultOkOrCancel = Windows.Forms.DialogResult.OK Then
                strSecurityAlertUpd.UpdateKind = UpdateType.Modify
                strSecurityAlertUpd.strAlert = moSecurityAlert
            Else
                strSecurityAlertUpd.UpdateKind = UpdateType.None
            End If



        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, cMsgBox_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

#End Region

#Region "Private function"
    Private Sub Me_Initialize()

        Try
            'Start: Evenement
            If Me.Created = False Then
                ' The Created test stops the handlers from being attached again once the
                ' window exists.
                AddHandler Me.Load, AddressOf Me_Load
                AddHandler Me.Shown, AddressOf Me_Shown
                AddHandler Me.FormClosing, AddressOf Me_FormClosing
                AddHandler Me.FormClosed, AddressOf Me_FormClosed

                AddHandler OK.Click, AddressOf BT_OK_Click
                AddHandler Cancel.Click, AddressOf BT_Cancel_Click


                AddHandler CB_Signal.KeyDown, AddressOf CB_KeyDown_EnterToTab

                AddHandler NUD_Value.ValueChanged, AddressOf NUD_Value_ValueChanged
                AddHandler NUD_Value.KeyPress, AddressOf NUD_Value_KeyPressEvent
                AddHandler NUD_Value.KeyDown, AddressOf NUD_Value_KeyDown
                AddHandler NUD_Value.Enter, AddressOf NUD_Value_Enter

                AddHandler NUD_Period.KeyDown, AddressOf NUD_Period_KeyDown
                AddHandler NUD_Period.Enter, AddressOf NUD_Period_Enter

                AddHandler CB_Kind.KeyDown, AddressOf CB_Kind_KeyDown
                AddHandler DTP_DateBegin.KeyPress, AddressOf DTP_KeyPress_EnterToTab
                AddHandler DTP_DateEnd.KeyPress, AddressOf DTP_DateEnd_KeyPress_EnterToTab

                'Stop: Evenement
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, cMsgBox_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    Private Function F_Sa_RM(ByVal myForm As F_Sa) As Boolean

        Try

            'relative to the form type (add/modify)
            Select Case myForm.eFormType
                ' Neither Add nor Modify sets eFormType. The caller must set it first, or no
                ' title is written.
                Case FormType.Add
                    myForm.Text = oRM.GetString(cRM_Add_SecurityAlert_Title)
                Case FormType.Modify
                    myForm.Text = oRM.GetString(cRM_Modify_SecurityAlert_Title)
            End Select

            myForm.L_Signal.Text = oRM.GetString(cRM_Signal_Text)
            myForm.L_Kind.Text = oRM.GetString(cRM_Kind_Text)

            myForm.L_Value.Text = oRM.GetString(cRM_Value_Text)
            myForm.L_Period.Text = oRM.GetString(cRM_NumberOfDay_Text)
            myForm.L_PeriodUnit.Text = oRM.GetString(cRM_Days_Text)

            myForm.L_DateBegin.Text = oRM.GetString(cRM_Begin_Text)
            myForm.L_DateEnd.Text = oRM.GetString(cRM_End_Text)


            'Bouton OK/Cancel
            myForm.OK.Text = cSpace & oRM.GetString(cRM_OK_Button)
            myForm.Cancel.Text = cSpace & oRM.GetString(cRM_Cancel_Button)

            Return True
        Catch ex As Exception
            ' Any failure leaves labels and buttons without text. The callers ignore this
            ' result.
            Return False
        End Try

    End Function
    Private Function F_Sa_InitControl(ByVal myForm As F_Sa) As Boolean

        Try

            'Charger l'icon principal de l'application et les Fonts principals
            myForm.Icon = oIconLogoGesFine
            myForm.Font = oFontMain

            'Adapter l'affichage  des controls sur les Panel (TableLayoutPanel) si la resolution de l'utilisateur est differente de 96dpi
            Call Set_ScalePanel(myForm, myForm.Controls, Nothing)

            'Ajuster la taille du Form.
            Call Set_ScaleVariableForm(myForm, 400, 290, mi_OriginalWidth, mi_OriginalHeight)


            'Initialise certain objet graphic non vectorise
            myForm.CB_Signal.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            myForm.NUD_Value.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))


            myForm.CB_Kind.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            myForm.NUD_Period.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))

            myForm.DTP_DateBegin.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            myForm.DTP_DateEnd.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))

            Return True
        Catch ex As Exception
            ' Callers ignore this result, so a failure here leaves the default icon, fonts and
            ' size in place.
            Return False
        End Try

    End Function

#End Region

#Region "Event"

    Private Sub Me_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'L'evenement ne deverait etre lancé que apres l'evenement Show pour recuperer le bon handle, mais comme le form ne peut pas etre dimensionner avant l'evenement Maximized
        'alors il se lance bien avant le 1er evenement Paint.
        'Les options de lancement du form: TopMost, ShowInTaskBar, Owner.Handle, MdiParent Dont be care ???

        Try

            ' The form cannot be shrunk below the size chosen when it opened.
            Me.MinimumSize = New System.Drawing.Size(mi_OriginalWidth, mi_OriginalHeight)

            'Charger le Help Provider
            Me.HelpProvider.HelpNamespace = GetXml_KeyString(XmlDocReference, cXml_HelpName, String.Empty)

            Call Run_SubStaticFromPlugin(System.IO.Path.Combine(My.Application.Info.DirectoryPath, f.ao(-1176782692)), f.ao(-1176782710), cPluginUtil_FuncSet_HelpProvider, New Object() {True})

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, cMsgBox_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>stop forcing the display of the form on top once it is shown</summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub Me_Shown(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Clearing TopMost here keeps the dialog from staying above other windows after it has
        ' opened.
        Me.TopMost = False

    End Sub
    ''' <summary>Perform some action before this form is closed</summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub Me_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)

        Call CloseFormTopMost(sender, Me.oHandleParent, True)

    End Sub

    ''' <summary>Perform some action after this form is closed</summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub Me_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)

        Try
            Call CloseFormTopMost(sender, Me.oHandleParent, False)

            ' The lookup tables filled for CB_Signal and CB_Kind are removed from the shared
            ' oDataSetMain on close, so they do not stay there after the dialog.
            If oDataSetMain IsNot Nothing Then
                If oDataSetMain.Tables(cTable_SASignal) IsNot Nothing Then
                    oDataSetMain.Tables.Remove(cTable_SASignal)
                End If

                If oDataSetMain.Tables(cTable_SAType) IsNot Nothing Then
                    oDataSetMain.Tables.Remove(cTable_SAType)
                End If
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, cMsgBox_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub
    ''' <summary>Validate the SecurityAlert and close this form</summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub BT_OK_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim bRslt As Boolean
        Dim SecurityAlertInGrid As SecurityAlert

        Try
            ' Only zero is refused. Negative values pass, since NUD_Value's Minimum is the
            ' negative of its Maximum.
            If NUD_Value.Value = 0 Then
                oMsg.ShowDialog(oRM.GetString(cRM_ValueCantBeNulMsg), oRM.GetString(cRm_StringCompulsory), MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            ElseIf CB_Kind.SelectedIndex = SAType.Percent AndAlso Not DTP_DateBegin.Checked Then
                oMsg.ShowDialog(oRM.GetString(cRM_DateBeginCantBeNulMsg), oRM.GetString(cRm_StringCompulsory), MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            ElseIf DTP_DateBegin.Checked AndAlso DTP_DateEnd.Checked AndAlso DTP_DateBegin.Value.Date > DTP_DateEnd.Value.Date Then
                oMsg.ShowDialog(oRM.GetString(cRM_DateBeginMoreDateEndMsg), oRM.GetString(cRm_StringCompulsory), MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            'Get previous SA update in DB
            moSecurityAlert.oSignal = CB_Signal.SelectedValue
            moSecurityAlert.dcValue = NUD_Value.Value
            moSecurityAlert.oTypeValue = CB_Kind.SelectedValue
            ' NUD_Period is bounded to 7..28, so this conversion cannot overflow.
            moSecurityAlert.iPeriod = Convert.ToInt32(NUD_Period.Value)
            ' The time part is dropped with .Date so alerts compare by day against the grid
            ' rows. An unchecked picker stores Nothing, and Modify reads that back as "no
            ' date".
            If DTP_DateBegin.Checked Then moSecurityAlert.dDateBegin = DTP_DateBegin.Value.Date Else moSecurityAlert.dDateBegin = Nothing
            If DTP_DateEnd.Checked Then moSecurityAlert.dDateEnd = DTP_DateEnd.Value.Date Else moSecurityAlert.dDateEnd = Nothing

            ' With an empty grid the loop does nothing and the alert is accepted.
            bRslt = True

            'Verifier que le SecurityAlert à inserer n'existe pas dans la DataGridView
            For Each oRow As DataGridViewRow In moDataGridView.Rows
                ' Modify skips the row being edited, so saving it with unchanged values is not
                ' refused as its own duplicate. In Add, miSelectedRow stays -1, which matches
                ' no row index, so every row is compared.
                If oRow.Index <> miSelectedRow Then
                    ' Every row's Tag must hold a SecurityAlert for this comparison to work.
                    SecurityAlertInGrid = oRow.Tag
                    ' An alert counts as a duplicate only when all six fields are equal. A row
                    ' that differs in any single field, such as the period, is accepted.
                    If SecurityAlertInGrid.oTypeValue = moSecurityAlert.oTypeValue AndAlso _
                            SecurityAlertInGrid.dcValue = moSecurityAlert.dcValue AndAlso _
                            SecurityAlertInGrid.dDateBegin = moSecurityAlert.dDateBegin AndAlso _
                            SecurityAlertInGrid.dDateEnd = moSecurityAlert.dDateEnd AndAlso _
                            SecurityAlertInGrid.iPeriod = moSecurityAlert.iPeriod AndAlso _
                            SecurityAlertInGrid.oSignal = moSecurityAlert.oSignal Then
                        bRslt = False
                        Exit For
                    End If
                End If
            Next


            If bRslt Then
                ' The result is stored before Close so that Add or Modify read OK once
                ' ShowDialog returns. Closing by Cancel or the window box leaves it at None.
                meResultOkOrCancel = Windows.Forms.DialogResult.OK
                Me.Close()
            Else
                oMsg.ShowDialog(oRM.GetString(cRm_SecurityAlertExistMsg), oRM.GetString(cRm_StringCompulsory), MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If


        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, cMsgBox_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub
    Private Sub BT_Cancel_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Me.Close()
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, cMsgBox_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub CB_KeyDown_EnterToTab(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

        Call GesFineBdd.BddMod.CB_KeyEnterToTab(e)

    End Sub

    Private Sub NUD_Value_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        Call GesFineBdd.BddMod.NUD_Format_Transaction(NUD_Value, 15, 0, bGlobalInProgress)

    End Sub

    Private Sub NUD_Value_KeyPressEvent(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Call GesFineBdd.BddMod.NUD_KeyDecimalSeparator(sender, e)

    End Sub

    Private Sub NUD_Value_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

        Call GesFineBdd.BddMod.NUD_KeyEnterToTab(e)

    End Sub

    Private Sub NUD_Value_Enter(ByVal sender As Object, ByVal e As System.EventArgs)

        Call GesFineBdd.BddMod.NUD_Select(NUD_Value, FormType.Add)

    End Sub


    Private Sub NUD_Period_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

        Call GesFineBdd.BddMod.NUD_KeyEnterToTab(e)

    End Sub

    Private Sub NUD_Period_Enter(ByVal sender As Object, ByVal e As System.EventArgs)

        Call GesFineBdd.BddMod.NUD_Select(NUD_Period, FormType.Add)

    End Sub
    Private Sub CB_Kind_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

        Call GesFineBdd.BddMod.CB_KeyEnterToTab(e)

    End Sub

    Private Sub DTP_KeyPress_EnterToTab(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Call GesFineBdd.BddMod.TB_KeyEnterToTab(e)

    End Sub

    Private Sub DTP_DateEnd_KeyPress_EnterToTab(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Call GesFineBdd.BddMod.TB_KeyEnterToTab(e)

    End Sub

#End Region


End Class
