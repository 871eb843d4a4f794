' Dialog that records a coupon payment on a security held in an account, either as a new entry or
' by editing an existing one. A caller sets eFormType and oHandleParent, then calls Add or Modify
' with a TransactionSecurityOrigin. Each of these loads the security and account data, wires the
' event handlers, fills the combos and blocks in ShowDialog, then copies the edited record back
' into the caller's variable. While the dialog is open, changing the security, the account or the
' detachment date recomputes the number of securities held on the eve of detachment. Ok_Click
' validates the input, writes the row to the database, keeps the in-memory comment table in step
' and may add a linked transaction on the associated account. On close, the combo tables are
' removed from the shared dataset.
Imports GesFineBdd
Imports GesFineBdd.BddMod
Imports GesFineClass

''' <summary>
''' Holds the state of one dialog session: Add or Modify set up the fields, and the event handlers
''' update them as the user edits, so Ok_Click always works on what the combos currently show.
''' </summary>
Public Class F_TSOAddCoupon
#Region "Constructors"
    Sub New()
        ' Cet appel est requis par le concepteur.
        InitializeComponent()
    End Sub
#End Region

#Region "Variables"
    ''' <summary>
    ''' Base size produced by Set_ScaleVariableForm in Initialization_VariableFonction. Nothing else
    ''' in this class assigns these values; they feed Size and MinimumSize, with LastDataSplitScale
    ''' added in add mode.
    ''' </summary>
    Private intWidth, intHeight As Integer
    ''' <summary>
    ''' Set when the detachment date changes outside a global update, and cleared once
    ''' DTP_DateDetachment_Validated has recomputed the quantity, so that recomputation runs once
    ''' per change rather than on every focus loss.
    ''' </summary>
    Private bDTPChangeValue As Boolean = False
    ''' <summary>
    ''' Working copy of the record passed to Add or Modify. Ok_Click fills it on save, Me_FormClosed
    ''' sets its update flag, and it is copied back to the caller after ShowDialog returns.
    ''' </summary>
    Private strTSOOrigin As TransactionSecurityOrigin
    ''' <summary>
    ''' Security, account and associated account currently selected. The SelectedIndexChanged
    ''' handlers reload them, and Ok_Click and the amount formatting read them.
    ''' </summary>
    Private sSecurity As SecurityStock
    Private acAccount As AccountHolder
    Private acAccountAssociated As AccountHolder
    ''' <summary>
    ''' Becomes True after any successful insert in add mode, where the dialog stays open for
    ''' several entries; Me_FormClosed turns it into bNeedUpdateData.
    ''' </summary>
    Private bChangeSomeThing As Boolean = False
    ''' <summary>
    ''' Must be set by the caller before Add or Modify, because Initialization_Des, Me_Load and
    ''' Ok_Click branch on it and nothing in this class assigns it.
    ''' </summary>
    Public eFormType As FormType
    ''' <summary>
    ''' Parent window handle passed to CloseFormTopMost while closing and after closing; it is also
    ''' left to the caller to set.
    ''' </summary>
    Public oHandleParent As IntPtr
#End Region

#Region "Add"
    ''' <summary>
    ''' Opens the dialog for a new coupon, prefilled from strTSOSelected: ids above zero preselect
    ''' the security and account, and the quantity defaults to the holdings at the end of yesterday.
    ''' The call blocks until the dialog closes; if an exception occurs, it is shown in a message
    ''' box and the copy back to strTSOSelected is skipped.
    ''' </summary>
    Public Sub Add(ByRef strTSOSelected As TransactionSecurityOrigin)
        Try
            Dim dcQuantity As Decimal
            strTSOOrigin = strTSOSelected

            'Obtenir Security
            If strTSOOrigin.iIdSecurity > 0 Then
                ' Security details come from the investment plugin's item tree. The currency label
                ' is set here and again whenever another security is picked.
                Dim tvwStock As TreeView = Get_Plugin(cIdPluginInvestment, True).ReturnControlOfItems()
                sSecurity = Get_SecurityData(tvwStock, strTSOOrigin.iIdSecurity)
                L_Currency.Text = sSecurity.stCurrency
            End If

            'Obtenir Account
            If strTSOOrigin.iIdAccount > 0 Then
                acAccount = Get_AccountData(strTSOOrigin.iIdAccount)
            End If

            'Obtenir le compte associé
            If acAccount.Kind = AType.Invest Then
                Dim tvwBank As TreeView = Get_Plugin(cIdPluginBank, True).ReturnControlOfItems()
                acAccountAssociated = Get_AccountAssociate(tvwBank, acAccount)
            Else
                CB_AccountAssociated.Enabled = False
            End If

            'Init Var Form
            AddHandlers()
            ' Captions depend on eFormType. Initialization_VariableFonction also produces the
            ' intWidth and intHeight values used for sizing further down.
            Initialization_Des(Me)
            Initialization_VariableFonction(Me)
            Get_SecurityAllCombo(CB_Security, cTBLSecurityStock, True, strTSOOrigin.iIdSecurity, bGlobalInProgress)
            Get_AccountCombo(CB_Account, cTBLAccount, True, strTSOOrigin.iIdAccount, True, True, False, bGlobalInProgress, False)
            Get_AccountCombo(CB_AccountAssociated, cTBLAccountDetail, True, acAccountAssociated.iIdAccount, True, False, False, bGlobalInProgress, False)
            ' The kind defaults to the one tied to the security by Get_TSOKindDefault. Ok_Click
            ' later refuses a different kind unless that default is None.
            Get_TSKindCombo(CB_Kind, cTBLTransactionSecurityKind, Get_TSOKindDefault(strTSOOrigin.iIdSecurity), False, bGlobalInProgress)

            ' Holdings are measured at Date.Today minus one minute, which is 23:59 yesterday; on
            ' the 10th, the count is the holdings at 23:59 on the 9th. dcQuantity starts at zero,
            ' so if the call yields nothing the box shows 0.
            dcQuantity = 0D
            Get_TSOCalculValueTotal(sSecurity.iIdSecurity, acAccount.iIdAccount, Date.Today.AddMinutes(-1.0R), True, False, dcQuantity, 0D, 0D, 0D, Nothing)
            NUD_NbSecurity.Value = dcQuantity

            Dim iNbDelayed As Integer
            ' When the account's default payment is DateReceipt, the receipt date is derived from
            ' the detachment date. The same rule runs again when the account or the detachment
            ' date changes.
            If acAccount.iIdAccount > 0 Then
                Dim oPaiement As TSPayment = Get_TSOPaymentDefault(acAccount.iIdAccount.ToString, iNbDelayed)
                If oPaiement = TSPayment.DateReceipt Then
                    DTP_DateReceipt.Value = Get_DateDelayed(DTP_DateDetachment.Value, Date.MinValue)
                End If
            End If

            ' Focus goes to the first thing still missing: the security if none was given,
            ' otherwise the account, otherwise the kind.
            If strTSOOrigin.iIdSecurity = 0 Then
                CB_Security.Select()
            ElseIf strTSOOrigin.iIdAccount = 0 Then
                CB_Account.Select()
            Else
                CB_Kind.Select()
            End If

            ' Add mode is taller by LastDataSplitScale so the summary of the last saved entry
            ' fits. Resizing the form can move the splitter, so its distance is saved first and
            ' restored afterwards.
            Dim SplitLastData As Integer = SplitContainer1.SplitterDistance
            Size = New Size(intWidth, intHeight + LastDataSplitScale)
            SplitContainer1.SplitterDistance = SplitLastData

            ' The last-data label is sized and placed with the scale values so it sits in the
            ' extra height, and it starts with the generic resource text until a save replaces it.
            L_LastData.Height = LastDataHeightScale
            L_LastData.Location = New Point(L_LastData.Location.X, LastDataLocationScale)
            L_LastData.Text = oRM.GetString(cLastData)

            ' TopMost brings the modal dialog to the front; Me_Shown turns it off again once the
            ' window is visible.
            TopMost = True
            ShowDialog()
            ' Copies back what the dialog left in strTSOOrigin, including the id and
            ' bNeedUpdateData set during the session.
            strTSOSelected = strTSOOrigin

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, cProcedureInProgress, MessageBoxButtons.OK, Nothing)
        End Try
    End Sub
#End Region

#Region "Modify"
    ''' <summary>
    ''' Opens the dialog on an existing record, showing its stored dates, quantity, amount and
    ''' decrypted note. Unlike Add, the kind cannot be changed, no last-data panel is shown, and a
    ''' successful save closes the dialog.
    ''' </summary>
    Public Sub Modify(ByRef strTSOSelected As TransactionSecurityOrigin)
        Try
            strTSOOrigin = strTSOSelected

            'Obtenir Security
            Dim tvwStock As TreeView = Get_Plugin(cIdPluginInvestment, True).ReturnControlOfItems()
            sSecurity = Get_SecurityData(tvwStock, strTSOOrigin.iIdSecurity)
            L_Currency.Text = sSecurity.stCurrency

            'Obtenir Account
            acAccount = Get_AccountData(strTSOOrigin.iIdAccount)

            'Obtenir le compte associé
            If acAccount.Kind = AType.Invest Then
                ' For an investment account, the associated account is resolved only when the
                ' record is linked with kind AT to an existing transaction. The code looks up the
                ' linked transaction's account, then that account's associate; otherwise
                ' acAccountAssociated stays as it was and the combo preselects that value.
                If strTSOOrigin.oKindLink = TSOLinkType.AT AndAlso strTSOOrigin.iIdLinkTransaction > 0 Then
                    Dim tvwBank As TreeView = Get_Plugin(cIdPluginBank, True).ReturnControlOfItems()
                    acAccountAssociated = Get_AccountAssociate(tvwBank, Get_AccountFromIdTransaction(strTSOOrigin.iIdLinkTransaction, TCorTCPorTSO.TSO, False))
                End If
            Else
                CB_AccountAssociated.Enabled = False
            End If

            'Initialiser les variables de bases
            AddHandlers()
            Initialization_Des(Me)
            Initialization_VariableFonction(Me)

            Get_SecurityAllCombo(CB_Security, cTBLSecurityStock, True, strTSOOrigin.iIdSecurity, bGlobalInProgress)
            Get_AccountCombo(CB_Account, cTBLAccount, True, strTSOOrigin.iIdAccount, True, True, False, bGlobalInProgress, False)
            Get_AccountCombo(CB_AccountAssociated, cTBLAccountDetail, True, acAccountAssociated.iIdAccount, True, False, False, bGlobalInProgress, False)
            Get_TSKindCombo(CB_Kind, cTBLTransactionSecurityKind, strTSOOrigin.oKind, False, bGlobalInProgress)

            ' Dates, quantity, amount and note come straight from the stored record, rather than
            ' being recomputed from holdings as in Add.
            DTP_DateDetachment.Value = strTSOOrigin.dDate
            DTP_DateReceipt.Value = strTSOOrigin.dDateReceipt

            NUD_NbSecurity.Value = strTSOOrigin.dcNb
            NUD_Amount.Value = strTSOOrigin.dcAmount
            TB_Notes.Text = strTSOOrigin.stNoteDecrypted

            ' The kind is fixed while editing, and focus starts on Cancel instead of on an input
            ' field.
            CB_Kind.Enabled = False
            L_LastData.Visible = False

            ' Modify uses the base size because the last-data label is hidden.
            Size = New Size(intWidth, intHeight)
            Cancel.Select()

            TopMost = True
            ShowDialog()
            strTSOSelected = strTSOOrigin

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, cProcedureInProgress, MessageBoxButtons.OK, Nothing)
        End Try
    End Sub
#End Region

#Region "Functions"
    ''' <summary>
    ''' Wires all form and control events in code. The Created check attaches them only while the
    ''' window does not yet exist, which keeps an already created form from receiving a second set.
    ''' The key handlers forward to shared helpers.
    ''' </summary>
    Private Sub AddHandlers()
        Try

            If Not Created Then

                'Add Handlers of Form
                AddHandler Load, AddressOf Me_Load
                AddHandler Shown, AddressOf Me_Shown
                AddHandler FormClosing, AddressOf Me_FormClosing
                AddHandler FormClosed, AddressOf Me_FormClosed

                'Add Handlers Button  
                AddHandler OK.Click, AddressOf Ok_Click
                AddHandler Cancel.Click, AddressOf Cancel_Click

                'Add Handlers ComboBox
                AddHandler CB_Security.SelectedIndexChanged, AddressOf CB_Security_SelectedIndexChanged
                AddHandler CB_Account.SelectedIndexChanged, AddressOf CB_Account_SelectedIndexChanged
                AddHandler CB_AccountAssociated.SelectedIndexChanged, AddressOf CB_AccountAssociated_SelectedIndexChanged

                AddHandler CB_AccountAssociated.KeyDown, AddressOf CB_KeyDown_CatchEnter
                AddHandler CB_Security.KeyDown, AddressOf CB_Security_KeyDown
                AddHandler CB_Account.KeyDown, AddressOf CB_Account_KeyDown
                AddHandler CB_Kind.KeyDown, AddressOf CB_Kind_KeyDown

                'Add Handlers DateTimePicker
                AddHandler DTP_DateDetachment.Validated, AddressOf DTP_DateDetachment_Validated
                AddHandler DTP_DateDetachment.ValueChanged, AddressOf DTP_DateDetachment_ValueChanged
                AddHandler DTP_DateDetachment.DropDown, AddressOf DTP_DateDetachment_DropDown
                AddHandler DTP_DateDetachment.CloseUp, AddressOf DTP_DateDetachment_CloseUp
                AddHandler DTP_DateDetachment.KeyPress, AddressOf DTP_DateDetachment_KeyPress

                AddHandler DTP_DateReceipt.KeyPress, AddressOf DTP_DateReceipt_KeyPress

                'Add Handlers NumericUpDown
                AddHandler NUD_NbSecurity.ValueChanged, AddressOf NUD_NbSecurity_ValueChanged
                AddHandler NUD_NbSecurity.KeyPress, AddressOf NUD_KeyPress
                AddHandler NUD_NbSecurity.KeyDown, AddressOf NUD_KeyDown
                AddHandler NUD_NbSecurity.Enter, AddressOf NUD_NbSecurity_Enter

                AddHandler NUD_Amount.ValueChanged, AddressOf NUD_Amount_ValueChanged
                AddHandler NUD_Amount.KeyPress, AddressOf NUD_Amount_KeyPress
                AddHandler NUD_Amount.KeyDown, AddressOf NUD_Amount_KeyDown
                AddHandler NUD_Amount.Enter, AddressOf NUD_Amount_Enter

            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, cProcedureInProgress, MessageBoxButtons.OK, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sets captions from resource strings. Add and multi-add share one set and modify uses
    ''' another; any other form type keeps the designer texts for the title and buttons. On error it
    ''' returns False without a message, and the callers here ignore the result.
    ''' </summary>
    Private Function Initialization_Des(ByVal sender As F_TSOAddCoupon) As Boolean
        Try
            Select Case sender.eFormType
                Case FormType.FTAdd, FormType.AddMulti
                    sender.Text = RM_Word_Add_TSO
                    sender.OK.Text = " " & RM_Word_AddExecute
                    sender.Cancel.Text = " " & RM_Word_Exit
                    sender.L_Last.Text = RM_Word_DelayedLive
                Case FormType.FTModify
                    sender.Text = RM_Word_Modify_TSO
                    sender.OK.Text = " " & RM_Word_Save
                    sender.Cancel.Text = " " & RM_Word_Cancel
                    sender.L_Last.Text = String.Empty
            End Select
            sender.L_Security.Text = RM_Word_Security_Data_Short
            sender.L_Account.Text = RM_Word_Account_Data_Short
            sender.L_AccountAssociated.Text = RM_Word_Account_Associated_Short
            sender.L_Kind.Text = RM_Word_TSOKind_Data_Short
            sender.L_DateDetachment.Text = RM_Word_DateDetachment
            sender.L_DateReceipt.Text = RM_Word_DateReceipt
            sender.L_NbSecurity.Text = RM_Word_NbSecurity
            sender.L_Amount.Text = RM_Word_Amount
            sender.L_Notes.Text = RM_Word_Comment
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Applies the icon and main font, and scales the panels and the form from a 500 by 420 base
    ''' into intWidth and intHeight. Input controls get a bold version of the main font. L_LastData
    ''' is one point smaller and regular, and the amount and currency use the credit text colour.
    ''' </summary>
    Private Function Initialization_VariableFonction(ByVal sender As F_TSOAddCoupon) As Boolean
        Try
            sender.Icon = oIconLogoGesFine
            sender.Font = oFontMain
            Set_ScalePanel(sender, sender.Controls, Nothing)
            Set_ScaleVariableForm(sender, 500, 420, intWidth, intHeight)
            sender.CB_Security.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            sender.CB_Account.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            sender.CB_AccountAssociated.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            sender.CB_Kind.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            sender.DTP_DateDetachment.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            sender.DTP_DateReceipt.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            sender.NUD_NbSecurity.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            sender.NUD_Amount.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            sender.L_Currency.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            sender.L_LastData.Font = New Font(oFontMain.Name, oFontMain.Size - 1.0F, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Regular))
            sender.NUD_Amount.ForeColor = GesFineColor.ColorTextCredit
            sender.L_Currency.ForeColor = GesFineColor.ColorTextCredit
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
#End Region

#Region "Form Events"
    Private Sub Me_Load(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' The minimum size equals the opening size chosen in Add or Modify: the base size when
            ' modifying, plus LastDataSplitScale otherwise.
            If eFormType = FormType.FTModify Then
                MinimumSize = New Size(intWidth, intHeight)
            Else
                MinimumSize = New Size(intWidth, intHeight + LastDataSplitScale)
            End If

            HelpProvider.HelpNamespace = GetXml_KeyString(XmlDocReference, "Addtransactionsecurity.htm", String.Empty)

            ' Loads the named plugin assembly from the application folder and calls its IShortCut
            ' member with True. Ok_Click repeats this exact call in its Finally block.
            Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, cIdPluginOBM & ".dll"), cIdPluginOBMClass, "IShortCut", New Object() {True})

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, cProcedureInProgress, MessageBoxButtons.OK, Nothing)
        End Try
    End Sub

    Private Sub Me_Shown(ByVal sender As Object, ByVal e As EventArgs)
        ' TopMost was needed only to bring the dialog up in front, so it is released as soon as
        ' the form is shown.
        TopMost = False
    End Sub

    Private Sub Me_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        ' CloseFormTopMost runs with True while closing and with False after the close in
        ' Me_FormClosed, both times with the caller's oHandleParent.
        CloseFormTopMost(sender, oHandleParent, True)
    End Sub

    Private Sub Me_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)
        Try
            CloseFormTopMost(sender, oHandleParent, False)

            'Vider le DataSet de toutes référence aux combos
            If Not oDataSetMain Is Nothing Then
                If Not oDataSetMain.Tables(cTBLSecurityStock) Is Nothing Then
                    oDataSetMain.Tables.Remove(cTBLSecurityStock)
                End If
                If Not oDataSetMain.Tables(cTBLAccount) Is Nothing Then
                    oDataSetMain.Tables.Remove(cTBLAccount)
                End If
                If Not oDataSetMain.Tables(cTBLAccountDetail) Is Nothing Then
                    oDataSetMain.Tables.Remove(cTBLAccountDetail)
                End If
                If Not oDataSetMain.Tables(cTBLTransactionSecurityKind) Is Nothing Then
                    oDataSetMain.Tables.Remove(cTBLTransactionSecurityKind)
                End If
            End If

            ' Only plain add mode sets the update flag here, based on whether any insert succeeded
            ' during the session. Modify sets it in Ok_Click on success, and multi-add leaves it
            ' as the caller passed it.
            If eFormType = FormType.FTAdd Then
                If bChangeSomeThing Then
                    strTSOOrigin.bNeedUpdateData = True
                Else
                    strTSOOrigin.bNeedUpdateData = False
                End If
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, cProcedureInProgress, MessageBoxButtons.OK, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Validates the form, then saves. The checks run in order and stop at the first failure: a
    ''' security of nature Change is refused; the account, security and kind ids must be above zero;
    ''' quantity and amount must be above zero; the kind must equal the security's default unless
    ''' that default is None; the detachment date may not be after the receipt date; holdings on the
    ''' eve must be non-zero and cover the quantity.
    ''' </summary>
    Public Sub Ok_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, cIdPluginOBM & ".dll"), cIdPluginOBMClass, "IShortCut", New Object() {RM_Word_AddExecute, True})

            If sSecurity.oNature = SNature.Change Then
                'Action impossible
                oMsg.ShowDialog(RM_Err_ActionImpossible_ChangeSecurity, RM_Word_Error, MessageBoxButtons.OK, MessageBoxIcon.Information)
            ElseIf CInt(CB_Account.SelectedValue) <= 0 OrElse CInt(CB_Security.SelectedValue) <= 0 OrElse CInt(CB_Kind.SelectedValue) <= 0 OrElse NUD_NbSecurity.Value <= 0 OrElse NUD_Amount.Value <= 0 Then
                'Erreur avec des valeurs nom définit
                oMsg.ShowDialog(RM_Err_ActionImpossible_KindValue, RM_Word_Error, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                'Récupération du type de la transaction
                Dim oKind As TSKind = Get_TSOKindDefault(CInt(CB_Security.SelectedValue))
                If CInt(CB_Kind.SelectedValue) <> oKind AndAlso oKind <> TSKind.None Then
                    oMsg.ShowDialog(RM_Err_ActionImpossible_TSKindbyIdSec, RM_Word_Error, MessageBoxButtons.OK, MessageBoxIcon.Information)
                ElseIf DTP_DateDetachment.Value.Date > DTP_DateReceipt.Value.Date Then
                    oMsg.ShowDialog(RM_Err_ActionImpossible_OutDatedDay, RM_Word_Error, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    Dim dcQuantityIn As Decimal = 0D
                    ' Holdings are read at 23:59 on the day before detachment, for the security
                    ' and account chosen in the combos rather than the cached fields.
                    Get_TSOCalculValueTotal(CInt(CB_Security.SelectedValue), CInt(CB_Account.SelectedValue), DTP_DateDetachment.Value.Date.AddMinutes(-1.0R), True, False, dcQuantityIn, 0D, 0D, 0D, Nothing)

                    ' For example, 100 held on the eve with 120 entered gives 100 − 120 = −20 and
                    ' is refused, while 80 entered passes. The date in both messages is the eve,
                    ' which is the detachment date minus one day.
                    If dcQuantityIn = 0D OrElse dcQuantityIn - NUD_NbSecurity.Value < 0 Then
                        If dcQuantityIn = 0D Then
                            oMsg.ShowDialog(String.Format(RM_Err_ActionImpossible_NbSec0, DTP_DateDetachment.Value.Date.AddDays(-1.0R).ToShortDateString), RM_Word_Error, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Else
                            oMsg.ShowDialog(String.Format(RM_Err_TSO_QuantityInferiorToQuantityCDiv, DTP_DateDetachment.Value.Date.AddDays(-1.0R).ToShortDateString), RM_Word_Error, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                    Else
                        'Récupération du compte de rattachement
                        Dim acAccountAssociateCurrent As AccountHolder
                        ' The cash side of the coupon is booked on the associated account for an
                        ' investment account, and on the account itself for any other kind.
                        If acAccount.Kind = AType.Invest Then
                            acAccountAssociateCurrent = acAccountAssociated
                        Else
                            acAccountAssociateCurrent = acAccount
                        End If

                        'Vérification si la modification est possible
                        Dim oUpdateType As UpdateType = UpdateType.None
                        ' The date and amount check on that account decides whether saving goes
                        ' ahead at all. oUpdateType starts as None and is compared with None after
                        ' saving to decide whether the associated transaction is written.
                        If CtrlDate_SecurityTransactionCurrentAssociated(eFormType, oUpdateType, strTSOOrigin, acAccountAssociateCurrent, DTP_DateReceipt.Value.Date, NUD_Amount.Value) Then
                            'Application de toute les maj avant action, permet la maj des labels
                            Application.DoEvents()

                            'Complète la transaction par son cours jour et sa devise
                            Add_PriceAndCurrencyToTS(sSecurity, TSStatus.Delayed, CType(CInt(CB_Kind.SelectedValue), TSKind), DTP_DateDetachment.Value.Date, 0D, False, True)

                            'Ajout des formatages
                            Dim stAmount As String
                            ' The amount uses the associated account's decimal settings when that
                            ' account shares the security's currency, otherwise the investment
                            ' account's; for example, a EUR security with a EUR bank account uses
                            ' the bank account's decimals. NUD_Amount_ValueChanged follows the
                            ' same rule.
                            If acAccountAssociateCurrent.stCurrency = sSecurity.stCurrency Then
                                stAmount = FormatNumber_Transaction(NUD_Amount.Value, acAccountAssociateCurrent.iNbDecimalMax, acAccountAssociateCurrent.iNbDecimalDisplay, True, False)
                            Else
                                stAmount = FormatNumber_Transaction(NUD_Amount.Value, acAccount.iNbDecimalMax, acAccount.iNbDecimalDisplay, True, False)
                            End If
                            ' The quantity text uses the security's own maximum decimals, matching
                            ' NUD_NbSecurity_ValueChanged.
                            Dim stNbQuantity As String = FormatNumber_Transaction(NUD_NbSecurity.Value, sSecurity.iDecimalMaxSecurity, 0, True, False)
                            Dim bSaved As Boolean = False

                            Select Case eFormType
                                ' Add mode builds the record from the form, always with status
                                ' Delayed and payment None, and gets the insert text from
                                ' Add_SecurityTransactionOrigin. If that text is empty, nothing is
                                ' executed and no message is shown.
                                Case FormType.FTAdd
                                    'Type différents
                                    strTSOOrigin.iIdSecurity = CInt(CB_Security.SelectedValue)
                                    strTSOOrigin.iIdAccount = CInt(CB_Account.SelectedValue)
                                    strTSOOrigin.oStatus = TSStatus.Delayed
                                    strTSOOrigin.oKind = CType(CInt(CB_Kind.SelectedValue), TSKind)
                                    strTSOOrigin.oTSPayment = TSPayment.None

                                    'Types égaux
                                    strTSOOrigin.dDate = DTP_DateDetachment.Value.Date
                                    strTSOOrigin.dDateReceipt = DTP_DateReceipt.Value.Date
                                    strTSOOrigin.dcNb = NUD_NbSecurity.Value
                                    strTSOOrigin.dcAmount = NUD_Amount.Value
                                    strTSOOrigin.stNoteDecrypted = TB_Notes.Text.Trim

                                    Dim stSQLQuery As String = Add_SecurityTransactionOrigin(strTSOOrigin, False)
                                    Dim stError As String = String.Empty
                                    If stSQLQuery <> String.Empty Then
                                        If ExecuteSQLNonQuery(stSQLQuery, oConnection, True, False, True, Nothing, stError) Then
                                            bChangeSomeThing = True
                                            bSaved = True
                                            ' The new row's id is taken as the highest Id among
                                            ' the rows for this security and account pair in the
                                            ' main dataset.
                                            strTSOOrigin.iIdTSO = Get_IdMaxTableNoInDataset(cColumnId, New Integer() {strTSOOrigin.iIdSecurity, strTSOOrigin.iIdAccount}, New String() {cColumnIdSecurityStock, cColumnIdAccount}, cTBLTransactionSecurityOrigin, oConnection, oDataSetMain)
                                            If strTSOOrigin.stNoteDecrypted <> String.Empty Then
                                                ' The in-memory comment table holds plain text.
                                                ' AcceptChanges marks the added row as unchanged so
                                                ' it is not treated as a pending edit.
                                                oDataSetMain.Tables(cTBLTransactionSecurityComment).Rows.Add(strTSOOrigin.iIdTSO, strTSOOrigin.iIdAccount, strTSOOrigin.stNoteDecrypted)
                                                oDataSetMain.Tables(cTBLTransactionSecurityComment).AcceptChanges()
                                            End If

                                            'Ajout des lignes de presentation
                                            Dim stTextToShow As String
                                            ' A summary of the entry just saved goes to
                                            ' L_LastData, which only add mode shows.
                                            stTextToShow = String.Format(RM_Word_TSOAdd, sSecurity.stName, acAccount.stNameDecrypted) & _
                                                Environment.NewLine & RM_Word_NbSecurity & cWordSeparator2 & stNbQuantity & Environment.NewLine & _
                                                RM_Word_Amount & cWordSeparator2 & stAmount & SpaceEx(1) & sSecurity.stCurrency
                                            L_LastData.Text = stTextToShow
                                            Presentation_LastDataAdd(L_LastData)

                                        Else
                                            ' On failure, the record's id is reset to 0 and the
                                            ' database error text is shown under the generic
                                            ' message.
                                            strTSOOrigin.iIdTSO = 0
                                            oMsg.ShowDialog(RM_Err_ActionAddImpossible & Environment.NewLine & Environment.NewLine & stError, RM_Word_InformationDataUnavailable, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                        End If
                                    End If
                                Case FormType.FTModify
                                    'Type différents
                                    strTSOOrigin.iIdSecurity = CInt(CB_Security.SelectedValue)
                                    ' Modify writes an UPDATE directly. A non-empty note is
                                    ' encrypted with a key built from the selected account id and
                                    ' quoted as a SQL string, and an empty note becomes NULL.
                                    ' objkeyNote keeps the plain text for the in-memory comment
                                    ' row.
                                    Dim objkeyNote As Object = DBNull.Value
                                    Dim stNote As String
                                    If TB_Notes.Text.Trim <> String.Empty Then
                                        Dim cEncrypt As New EncryptData(Get_StringId(0, Integer.MaxValue), Get_StringId(CInt(CB_Account.SelectedValue), Integer.MaxValue))
                                        stNote = cSingleQuote & cEncrypt.EncryptData(TB_Notes.Text.Trim()) & cSingleQuote
                                        objkeyNote = TB_Notes.Text.Trim
                                    Else
                                        stNote = "NULL"
                                    End If

                                    ' Decimals are written with the invariant culture, so the
                                    ' separator is always a dot; for example, 12,5 typed under a
                                    ' French locale is written as 12.5. Status, payment and the
                                    ' lock flag are reset to Delayed, None and false, the same
                                    ' values add mode uses.
                                    Dim stSQLQuery As String = "UPDATE TransactionSecurityOrigin SET " & _
                                    "IdSecurityStock=" & CInt(CB_Security.SelectedValue) & "," & _
                                    "IdAccount=" & CInt(CB_Account.SelectedValue) & "," & _
                                    "Status=" & TSStatus.Delayed & "," & _
                                    "TSPayment=" & TSPayment.None & "," & _
                                    "DateDetachment=" & FormatDate_DateToBdd(DTP_DateDetachment.Value) & "," & _
                                    "DateReceipt=" & FormatDate_DateToBdd(DTP_DateReceipt.Value) & "," & _
                                    "NbSecurity=" & NUD_NbSecurity.Value.ToString(System.Globalization.CultureInfo.InvariantCulture) & "," & _
                                    "Amount=" & NUD_Amount.Value.ToString(System.Globalization.CultureInfo.InvariantCulture) & "," & _
                                    "Kind=" & CInt(CB_Kind.SelectedValue) & "," & _
                                    "Note=" & stNote & "," & _
                                    "IsLocked=" & Get_BoolToSQL(False) & _
                                        " WHERE Id=" & strTSOOrigin.iIdTSO & ";"
                                    Dim stError As String = String.Empty
                                    If ExecuteSQLNonQuery(stSQLQuery, oConnection, True, False, True, Nothing, stError) Then
                                        ' The comment table is synced only when the note text
                                        ' changed. A note added where none existed inserts a row,
                                        ' a changed note updates the row found by the record id,
                                        ' and a cleared note deletes that row; each case ends with
                                        ' AcceptChanges.
                                        If TB_Notes.Text.Trim <> strTSOOrigin.stNoteDecrypted Then
                                            If strTSOOrigin.stNoteDecrypted = String.Empty Then
                                                'Note qui n'exist pas
                                                oDataSetMain.Tables(cTBLTransactionSecurityComment).Rows.Add(strTSOOrigin.iIdTSO, CInt(CB_Account.SelectedValue), TB_Notes.Text.Trim)
                                                oDataSetMain.Tables(cTBLTransactionSecurityComment).AcceptChanges()
                                            Else
                                                'Note qui exist
                                                If TB_Notes.Text.Trim <> String.Empty Then
                                                    Dim rowCommentChange As DataRow = oDataSetMain.Tables(cTBLTransactionSecurityComment).Rows.Find(strTSOOrigin.iIdTSO)
                                                    rowCommentChange.BeginEdit()
                                                    rowCommentChange.Item(cColumnIdAccount) = CInt(CB_Account.SelectedValue)
                                                    rowCommentChange.Item(cColumnNote) = objkeyNote
                                                    rowCommentChange.EndEdit()
                                                    rowCommentChange.AcceptChanges()
                                                Else
                                                    'Pas de note alors effacement de celui-ci
                                                    oDataSetMain.Tables(cTBLTransactionSecurityComment).Rows.Find(strTSOOrigin.iIdTSO).Delete()
                                                    oDataSetMain.Tables(cTBLTransactionSecurityComment).AcceptChanges()
                                                End If
                                            End If
                                        End If
                                        ' Tells the caller to refresh after a successful update;
                                        ' in add mode the same flag is set on close instead.
                                        strTSOOrigin.bNeedUpdateData = True
                                        bSaved = True

                                    Else
                                        strTSOOrigin.iIdTSO = 0
                                        oMsg.ShowDialog(RM_Err_ActionAddImpossible & Environment.NewLine & Environment.NewLine & stError, RM_Word_InformationDataUnavailable, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    End If
                            End Select

                            'Ajout de la transaction courante si son compte associer
                            If bSaved AndAlso oUpdateType <> UpdateType.None Then
                                ' The cash transaction on the associated account is added or
                                ' modified only after a successful save, and only when the date
                                ' check chose an update type. The unit price is amount divided by
                                ' quantity, for example 150 over 100 gives 1.5; the earlier check
                                ' keeps the quantity above zero, so the division cannot be by
                                ' zero.
                                Dim stAmountQuotient As String = FormatNumber_Transaction((NUD_Amount.Value / NUD_NbSecurity.Value), NbDecimalDigitQuotient(NUD_Amount.Value, NUD_NbSecurity.Value, acAccount.iNbDecimalMax), 0, True, False) & SpaceEx(1) & sSecurity.stCurrency
                                Dim stComment As String = RM_Word_TSOAdd & cWordSeparator2 & stNbQuantity & Environment.NewLine & _
                                        RM_Word_PricePerUnit & cWordSeparator2 & stAmountQuotient
                                AddModify_SecurityTransactionCurrentAssociated(oUpdateType, strTSOOrigin, acAccountAssociateCurrent, sSecurity, TCType.Add, DTP_DateDetachment.Value.Date, DTP_DateReceipt.Value.Date, NUD_Amount.Value, Get_IdSubCategoryFromG(CategoryEnum.Investment), TCLinkType.TSO, stComment)
                            End If

                            ' Modify ends the session. Add keeps the security, account, kind,
                            ' dates and quantity for the next coupon, clears only the amount and
                            ' notes, and returns focus to the detachment date.
                            If eFormType = FormType.FTModify Then
                                Close()
                            Else
                                'Effacer les bases
                                NUD_Amount.Value = 0D
                                TB_Notes.Text = String.Empty
                                DTP_DateDetachment.Select()
                            End If
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, cProcedureInProgress, MessageBoxButtons.OK, Nothing)
        Finally
            ' Runs after every path, including refusals and exceptions, and repeats Me_Load's
            ' plugin call.
            Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, cIdPluginOBM & ".dll"), cIdPluginOBMClass, "IShortCut", New Object() {True})
        End Try
    End Sub

    Private Sub Cancel_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Close()
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, cProcedureInProgress, MessageBoxButtons.OK, Nothing)
        End Try
    End Sub

    'ComboBox Security (Titre)
    Private Sub CB_Security_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' Ignored while bGlobalInProgress is True. Otherwise it reloads the security and its
            ' currency, then recomputes holdings for the current account at 23:59 on the eve of
            ' the detachment date.
            If bGlobalInProgress = False Then
                'Obtenir information du titre si changement de titre
                Dim tvwStock As TreeView = Get_Plugin(cIdPluginInvestment, True).ReturnControlOfItems()
                sSecurity = Get_SecurityData(tvwStock, CInt(CB_Security.SelectedValue))
                L_Currency.Text = sSecurity.stCurrency

                'Obtenir le nombre de titre à la veille de la date de détachement
                Dim dcQuantity As Decimal = 0D
                Get_TSOCalculValueTotal(sSecurity.iIdSecurity, acAccount.iIdAccount, DTP_DateDetachment.Value.Date.AddMinutes(-1.0R), True, False, dcQuantity, 0D, 0D, 0D, Nothing)
                NUD_NbSecurity.Value = dcQuantity
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, cProcedureInProgress, MessageBoxButtons.OK, Nothing)
        End Try
    End Sub

    'ComboBox Accounts
    Private Sub CB_Account_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' Reloads the account. For an investment account it selects that account's associate
            ' and enables the combo; otherwise it clears and disables the combo. Clearing raises
            ' the associated combo's handler, where CInt turns the empty SelectedValue into 0.
            If bGlobalInProgress = False Then
                'Obtenir du compte si changement
                acAccount = Get_AccountData(CInt(CB_Account.SelectedValue))

                If acAccount.Kind = AType.Invest Then
                    Dim tvwBank As TreeView = Get_Plugin(cIdPluginBank, True).ReturnControlOfItems()
                    acAccountAssociated = Get_AccountAssociate(tvwBank, acAccount)
                    CB_AccountAssociated.SelectedValue = acAccountAssociated.iIdAccount
                    CB_AccountAssociated.Enabled = True
                Else
                    CB_AccountAssociated.SelectedIndex = -1
                    CB_AccountAssociated.Enabled = False
                End If

                'Obtenir le nombre d'action disponible à la veille de la date de détachement
                Dim dcQuantity As Decimal = 0D
                ' Holdings are recomputed for the new account, and the receipt date is recomputed
                ' for accounts that pay at DateReceipt, as in Add.
                Get_TSOCalculValueTotal(sSecurity.iIdSecurity, acAccount.iIdAccount, DTP_DateDetachment.Value.Date.AddMinutes(-1.0R), True, False, dcQuantity, 0D, 0D, 0D, Nothing)
                NUD_NbSecurity.Value = dcQuantity

                If acAccount.iIdAccount > 0 Then
                    Dim iNbDelayed As Integer = 0
                    Dim oPaiement As TSPayment = Get_TSOPaymentDefault(acAccount.iIdAccount.ToString, iNbDelayed)
                    If oPaiement = TSPayment.DateReceipt Then
                        DTP_DateReceipt.Value = Get_DateDelayed(DTP_DateDetachment.Value, Date.MinValue)
                    End If
                End If
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, cProcedureInProgress, MessageBoxButtons.OK, Nothing)
        End Try
    End Sub

    Private Sub CB_Security_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
        ' All four combo KeyDown handlers pass their key arguments to the same shared helper.
        CB_KeyEnterToTab(e)
    End Sub

    Private Sub CB_Account_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
        CB_KeyEnterToTab(e)
    End Sub

    Private Sub CB_AccountAssociated_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' Keeps acAccountAssociated in step with a manual choice in the associated combo;
            ' Ok_Click and NUD_Amount_ValueChanged read it.
            If bGlobalInProgress = False Then
                'Obtenir du compte associer
                acAccountAssociated = Get_AccountData(CInt(CB_AccountAssociated.SelectedValue))
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, cProcedureInProgress, MessageBoxButtons.OK, Nothing)
        End Try
    End Sub

    Private Sub CB_KeyDown_CatchEnter(ByVal sender As Object, ByVal e As KeyEventArgs)
        CB_KeyEnterToTab(e)
    End Sub

    Private Sub CB_Kind_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
        CB_KeyEnterToTab(e)
    End Sub

    'DTP (Details)
    Private Sub DTP_DateDetachment_Validated(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' Recomputes only when a change was marked, so moving through the date without editing
            ' it does nothing. The flag is cleared afterwards so the next focus loss does not
            ' repeat the work.
            If bGlobalInProgress = False AndAlso bDTPChangeValue Then
                'Obtenir le nombre d'action disponible à la veille de la date de détachement
                Dim dcQuantity As Decimal = 0D
                Get_TSOCalculValueTotal(sSecurity.iIdSecurity, acAccount.iIdAccount, DTP_DateDetachment.Value.Date.AddMinutes(-1.0R), True, False, dcQuantity, 0D, 0D, 0D, Nothing)
                NUD_NbSecurity.Value = dcQuantity

                If acAccount.iIdAccount > 0 Then
                    Dim iNbDelayed As Integer = 0
                    Dim oPaiement As TSPayment = Get_TSOPaymentDefault(acAccount.iIdAccount.ToString, iNbDelayed)
                    If oPaiement = TSPayment.DateReceipt Then
                        DTP_DateReceipt.Value = Get_DateDelayed(DTP_DateDetachment.Value, Date.MinValue)
                    End If
                End If
                bDTPChangeValue = False
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, cProcedureInProgress, MessageBoxButtons.OK, Nothing)
        End Try
    End Sub

    Private Sub DTP_DateDetachment_ValueChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' Marks a typed or programmatic change; the recomputation waits for Validated or CloseUp.
        If bGlobalInProgress = False Then bDTPChangeValue = True
    End Sub

    Private Sub DTP_DateDetachment_CloseUp(ByVal sender As Object, ByVal e As EventArgs)
        ' Reattaches the ValueChanged handler removed on DropDown, marks a change, and runs the
        ' Validated logic directly. That logic does not read the null arguments, so a calendar
        ' pick takes effect at once without waiting for focus to leave.
        AddHandler DTP_DateDetachment.ValueChanged, AddressOf DTP_DateDetachment_ValueChanged
        bDTPChangeValue = True
        DTP_DateDetachment_Validated(Nothing, Nothing)
    End Sub

    Private Sub DTP_DateDetachment_DropDown(ByVal sender As Object, ByVal e As EventArgs)
        ' While the calendar is open, each browsed day would raise ValueChanged; detaching the
        ' handler keeps those days from marking a change.
        RemoveHandler DTP_DateDetachment.ValueChanged, AddressOf DTP_DateDetachment_ValueChanged
    End Sub

    Private Sub DTP_DateReceipt_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        TB_KeyEnterToTab(e)
    End Sub

    Private Sub DTP_DateDetachment_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        TB_KeyEnterToTab(e)
    End Sub

    'NumericUpDown
    'Nombre
    Private Sub NUD_NbSecurity_ValueChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' Formats the quantity with the same decimal settings used for the quantity text built in
        ' Ok_Click.
        NUD_Format_Transaction(NUD_NbSecurity, sSecurity.iDecimalMaxSecurity, 0, bGlobalInProgress)
    End Sub

    Private Sub NUD_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        NUD_KeyDecimalSeparator(sender, e)
    End Sub

    Private Sub NUD_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
        NUD_KeyEnterToTab(e)
    End Sub

    Private Sub NUD_NbSecurity_Enter(ByVal sender As Object, ByVal e As EventArgs)
        NUD_Select(NUD_NbSecurity, FormType.FTAdd)
    End Sub

    'Montant
    Private Sub NUD_Amount_ValueChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' Uses the same decimal rule as Ok_Click: the associated account's settings when its
        ' currency equals the security's, otherwise the investment account's.
        If acAccountAssociated.stCurrency = sSecurity.stCurrency Then
            NUD_Format_Transaction(NUD_Amount, acAccountAssociated.iNbDecimalMax, acAccountAssociated.iNbDecimalDisplay, bGlobalInProgress)
        Else
            NUD_Format_Transaction(NUD_Amount, acAccount.iNbDecimalMax, acAccount.iNbDecimalDisplay, bGlobalInProgress)
        End If
    End Sub

    Private Sub NUD_Amount_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        NUD_KeyDecimalSeparator(sender, e)
    End Sub

    Private Sub NUD_Amount_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
        NUD_KeyEnterToTab(e)
    End Sub

    Private Sub NUD_Amount_Enter(ByVal sender As Object, ByVal e As EventArgs)
        NUD_Select(NUD_Amount, FormType.FTAdd)
    End Sub
#End Region

End Class
