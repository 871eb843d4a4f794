' Modal dialog that adds, for one chosen account, date, direction and rounding mode, a transaction
' origin for each security checked in the share tree whose computed quantity is positive. All the
' resulting inserts run as one SQL batch after the user confirms. Open copies the caller's object
' into the form, loads captions, layout and combos, shows the form modally and hands the same
' object back through its ByRef argument. Ok_Click does the work: it checks the account's default
' payment rule, takes a percentage of a per-security total as the quantity, and concatenates the
' insert statements. Closing the form removes the combo tables it cached in the shared dataset.
Imports System.Globalization
Imports GesFineBdd.BddMod

Public Class F_TSOAddDelShareAll

#Region "Declaration"
    ''' <summary>
    ''' Dialog width and height, computed by Load_Form from a 440 by 245 base and read afterwards by
    ''' Open for Size and by Me_Load for MinimumSize.
    ''' </summary>
    Private iWidth As Integer
    Private iHeight As Integer
    ''' <summary>
    ''' Caller's transaction object; Ok_Click overwrites its fields once per security added, so
    ''' after a batch it holds the values of the last security, and Open returns it to the caller.
    ''' </summary>
    Private oTSOSelected As TransactionSecurityOrigin
    ''' <summary>
    ''' Data of the selected account; loaded in Open only when the incoming account id is positive,
    ''' and reloaded whenever the account combo changes outside a global load.
    ''' </summary>
    Private oAHSelected As AccountHolder
    ''' <summary>
    ''' Handle of the parent window, set by the caller and passed to CloseFormTopMost in both
    ''' closing events.
    ''' </summary>
    Public oHandleParent As IntPtr
#End Region

#Region "Public"

    ''' <summary>
    ''' ouverture de la fenetre
    ''' </summary>
    ''' <param name="strTSOSelected"></param>
    ''' <remarks></remarks>
    Public Sub Open(ByRef strTSOSelected As TransactionSecurityOrigin)
        Try

            '---------------------------------------------------------------------
            oTSOSelected = strTSOSelected
            If oTSOSelected.iIdAccount > 0 Then
                oAHSelected = Get_AccountData(oTSOSelected.iIdAccount)
            End If

            'init du menu
            Init_AddHandler()

            'chargement du formulaire
            Load_Language(Me)
            ' Load_Form must run before the Size assignment below, because it computes iWidth and
            ' iHeight.
            Load_Form(Me)

            'combo account
            Get_AccountCombo(CB_Account, NameDataSet_Link, True, oAHSelected.iIdAccount, True, True, False, bGlobalInProgress, False)
            'init
            DTP_Date.Value = New DateTime(DateTime.Now.Year, DateTime.Now.Month, DateTime.Now.Day, 12, 0, 0)

            'combo direction
            Get_DirectionTypeCombo(CB_Direction, NameDataSet_FromBase, True, bGlobalInProgress)
            'combo rounding
            Get_RoundingTypeCombo(CB_Rounding, NameDataSet_FromBase, RoundingType.NormalND, bGlobalInProgress)
            '---------------------------------------------------------------------
            'set dimension
            Me.Size = New System.Drawing.Size(iWidth, iHeight)

            '---------------------------------------------------------------------
            Me.TopMost = True

            '---------------------------------------------------------------------
            Me.ShowDialog()

            ' ShowDialog blocks until the form closes, so this runs after Ok_Click may have filled
            ' the object and set bNeedUpdateData.
            strTSOSelected = oTSOSelected

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, NameMessage_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

#End Region

#Region "Addhandlers"

    ''' <summary>
    ''' Ajoute les addhanders pour le menu
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Init_AddHandler()
        Try
            ' Handlers are attached only while the window does not yet exist, so calling Open on
            ' an instance whose window is already created does not subscribe each event a second
            ' time.
            If Me.Created = False Then

                AddHandler Me.Load, AddressOf Me_Load
                AddHandler Me.Shown, AddressOf Me_Shown
                AddHandler Me.FormClosing, AddressOf Me_FormClosing
                AddHandler Me.FormClosed, AddressOf Me_FormClosed

                AddHandler OK.Click, AddressOf Ok_Click
                AddHandler Cancel.Click, AddressOf Cancel_Click

                AddHandler CB_Account.SelectedIndexChanged, AddressOf CB_Account_SelectedIndexChanged
                AddHandler CB_Account.KeyDown, AddressOf CB_Account_KeyDown
                AddHandler DTP_Date.KeyPress, AddressOf DTP_Date_KeyPress
                AddHandler CB_Direction.KeyDown, AddressOf CB_Direction_KeyDown
                AddHandler CB_Rounding.KeyDown, AddressOf CB_Rounding_KeyDown
                AddHandler NUD_Charge.ValueChanged, AddressOf NUD_Charge_ValueChanged
                AddHandler NUD_Charge.KeyPress, AddressOf NUD_Charge_KeyPress
                AddHandler NUD_Charge.KeyDown, AddressOf NUD_Charge_KeyDown
                AddHandler NUD_Charge.Enter, AddressOf NUD_Charge_Enter

            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, NameMessage_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

#End Region

#Region "Language"

    ''' <summary>
    ''' Chargement de la langue
    ''' </summary>
    ''' <param name="F_TS"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function Load_Language(ByVal F_TS As F_TSOAddDelShareAll) As Boolean
        ' Returns True when every caption was set; an exception stops setting the remaining
        ' captions and is reported only through the False result, never raised.
        Load_Language = False
        Try
            'text de la forme
            F_TS.Text = oRM.GetString("TS_SecurityDividendAdd")
            'text des controles
            F_TS.OK.Text = NameLabel_SpaceButton & oRM.GetString(NameMessage_YesOk)
            F_TS.Cancel.Text = NameLabel_SpaceButton & oRM.GetString(NameMessage_NoCancel)
            F_TS.L_Account.Text = oRM.GetString(NameDataBase_AccountHolder)
            F_TS.L_Date.Text = oRM.GetString("SEC_154") 'date
            F_TS.L_Direction.Text = oRM.GetString("SEC_2181") 'direction
            F_TS.L_Charge.Text = oRM.GetString("SEC_101") 'transaction amounts 
            F_TS.L_Rounding.Text = oRM.GetString("DRR_2060") 'rounding

            Load_Language = True
        Catch ex As Exception
            Load_Language = False
        End Try
    End Function


#End Region

#Region "Form"

    ''' <summary>
    ''' Chargement de la forme par code
    ''' </summary>
    ''' <param name="F_TS"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function Load_Form(ByVal F_TS As F_TSOAddDelShareAll) As Boolean
        ' Same contract as Load_Language: True on success, False on any exception, with the rest
        ' of the layout left unset.
        Load_Form = False
        Try
            'setting of the form
            F_TS.Icon = oIconLogoGesFine
            F_TS.Font = oFontMain
            ' The scaling call that follows fills iWidth and iHeight from the 440 by 245 base
            ' relative to the parent form; Open and Me_Load rely on those values.
            Set_ScalePanel(F_TS, F_TS.Controls, Nothing)

            'set du ratio du formulaire d'enregistrement par rapport à la taille de la forme parent
            Set_ScaleVariableForm(F_TS, 440, 245, iWidth, iHeight)

            'bold
            F_TS.CB_Account.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            F_TS.DTP_Date.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            F_TS.CB_Direction.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            F_TS.NUD_Charge.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))

            ' The custom format shows the current culture's short date and short time separated by
            ' two spaces, so the noon time set in Open is visible.
            DTP_Date.Format = DateTimePickerFormat.Custom
            DTP_Date.CustomFormat = CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern & SpaceEx(2) & CultureInfo.CurrentCulture.DateTimeFormat.ShortTimePattern

            Load_Form = True
        Catch ex As Exception
            Load_Form = False
        End Try
    End Function

#End Region

#Region "Form1 the Event handler"

    ''' <summary>
    ''' Chargement de la forme
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Me_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        ' MinimumSize equals the initial size, so the user can enlarge the dialog but not shrink
        ' it below its starting dimensions.
        Try

            'set du min size du formulaire d'enregistrement par rapport à la taille de la forme parent
            Me.MinimumSize = New System.Drawing.Size(iWidth, iHeight)

            'helpnamespace au cas ou il aurait changé
            HelpProvider.HelpNamespace = GetXml_KeyString(XmlDocReference, NamceControl_MainEdit, "")
            'set de la couleur du nom de dataset du formulaire (otherwise there are bug in the combo)
            Run_SubStaticFromPlugin(System.IO.Path.Combine(My.Application.Info.DirectoryPath, NamePresenter_SecurityTS), NameClass_Main_LostFocus, NameSub_Main_LostFocus, New Object() {True})

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, NameMessage_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' forme shown
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Me_Shown(ByVal sender As Object, ByVal e As System.EventArgs)
        ' TopMost was set just before ShowDialog so the dialog opens in front; clearing it once
        ' shown lets other windows cover it again.
        Me.TopMost = False
    End Sub

    ''' <summary>
    ''' forme fermée
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Me_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        ' CloseFormTopMost is called twice, with True here and with False in Me_FormClosed, both
        ' times with the parent handle.
        CloseFormTopMost(sender, Me.oHandleParent, True)
    End Sub
    Private Sub Me_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)
        Try
            CloseFormTopMost(sender, Me.oHandleParent, False)

            'clear cache if necessary
            If (Not (oDataSetMain) Is Nothing) Then
                ' The combos cached their rows in these shared tables; removing them makes the
                ' next dialog load fresh lists. Tables(name) returns Nothing for an absent table,
                ' so each check avoids removing a table that is not there.
                If (Not (oDataSetMain.Tables(NameDataSet_Link)) Is Nothing) Then
                    oDataSetMain.Tables.Remove(NameDataSet_Link)
                End If
                If (Not (oDataSetMain.Tables(NameDataSet_FromBase)) Is Nothing) Then
                    oDataSetMain.Tables.Remove(NameDataSet_FromBase)
                End If
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, NameMessage_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

#End Region

#Region "Button"

    Public Sub Ok_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' A status message is shown first; the Finally block calls back into the same plugin on
        ' every path, including validation messages, the cash-payment branches and exceptions.
        Try
            '---------------------------------------------------------------------
            'message status d'avancement
            Run_SubStaticFromPlugin(System.IO.Path.Combine(My.Application.Info.DirectoryPath, NamePresenter_SecurityTS), NameClass_Main_Status, NameSub_Main_Status, New Object() {oRM.GetString("MD_ExcecutedTransactionAdd"), True})

            'recuperation du moyen de paiement par defaut du compte
            Dim strAccount As String = CInt(CB_Account.SelectedValue).ToString

            ' Only accounts whose default payment is SecurityOnly or None get transactions; the
            ' cash-based defaults only show an explanatory message and leave the form open.
            Dim oTSPaymentDefault As TSPayment = Get_TSOPaymentDefault(strAccount, 0)
            Select Case oTSPaymentDefault
                Case TSPayment.SecurityOnly, TSPayment.None
                    '---------------------------------------------------------------------
                    'check du remplissage de la forme avant l'insertion
                    If CInt(Me.CB_Account.SelectedValue) <= 0 OrElse Math.Abs(Me.NUD_Charge.Value) <= 0 Then
                        ' Reached when no account is chosen or the charge is zero; a negative
                        ' charge passes this test but yields negative quantities that are skipped
                        ' later, so no statement is built.
                        oMsg.ShowDialog(oRM.GetString("SD_139|M:"), oRM.GetString("SD_965|T:"), MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else

                        '---------------------------------------------------------------------
                        'creation de l'objet
                        Dim oStatus As TSStatus
                        ' A True direction value maps to a direct movement, anything else to an
                        ' indirect one.
                        If CBool(CB_Direction.SelectedValue) Then
                            oStatus = TSStatus.AuthorizedDirectMovement
                        Else
                            oStatus = TSStatus.AuthorizedIndirectMovement
                        End If

                        '---------------------------------------------------------------------
                        'copie dans l'objet
                        oTSOSelected.iIdAccount = CInt(Me.CB_Account.SelectedValue)
                        oTSOSelected.dDate = Me.DTP_Date.Value
                        oTSOSelected.oStatus = oStatus
                        ' Every generated transaction is stored as SecurityOnly, including when
                        ' the account default was None.
                        oTSOSelected.oTSPayment = TSPayment.SecurityOnly

                        '---------------------------------------------------------------------
                        'recuperation du treeview
                        Dim TV_Temp As TreeView = CType(Get_Plugin(PlugInTS_Share, True).ReturnControlOfItems(), TreeView)

                        'recuperation de la liste d'id des valeurs : security list
                        Dim strIdList As String = Get_SecurityListIdCheckedFromIdList(TV_Temp, Get_SecurityListCheck(TV_Temp, String.Empty).iIdList, True)
                        'recuperation data pour le refresh du treeview
                        Dim oSSA() As SecurityStock = Get_SecurityStructureFromSecurityId(TV_Temp, strIdList)

                        ' iCount counts the statements actually added, for the confirmation text;
                        ' strSql accumulates them, each on its own line, to run as one batch.
                        Dim iCount As Integer = 0
                        Dim strSql As String = String.Empty

                        For i As Integer = 0 To oSSA.Length - 1
                            Dim dCalc As Decimal = 0D

                            Dim iIdSecurity As Integer = oSSA(i).iIdSecurity
                            Dim iIdAccount As Integer = CInt(Me.CB_Account.SelectedValue)
                            Dim dDate As DateTime = Me.DTP_Date.Value
                            Dim bIsShare As Boolean = True
                            Dim bIsBond As Boolean = False

                            Dim dNumber As Decimal = 0
                            Dim dNumberBuy As Decimal = 0
                            Dim dNumberSell As Decimal = 0
                            Dim oAllHoldings As System.Collections.Generic.Dictionary(Of Date, Decimal) = Nothing

                            ' dCalc starts at zero for each security and is read after this call,
                            ' which receives the share flag set and the bond flag cleared.
                            Get_TSOCalculValueTotal(iIdSecurity, iIdAccount, dDate, bIsShare, bIsBond, dCalc, dNumber, dNumberBuy, dNumberSell, oAllHoldings)

                            ' Securities without a positive total are skipped entirely.
                            If dCalc > 0 Then
                                'copy data
                                oTSOSelected.iIdSecurity = oSSA(i).iIdSecurity
                                oTSOSelected.oKind = Get_TSOKindDefault(oSSA(i).iIdSecurity)
                                ' Quantity is the chosen percentage of the total, rounded to the
                                ' security's maximum decimals with the selected rounding mode; for
                                ' example a total of 250 with a charge of 2 gives 250 * 2 / 100 =
                                ' 5.
                                oTSOSelected.dcNb = Get_Round(dCalc * Me.NUD_Charge.Value / 100, oSSA(i).iDecimalMaxSecurity, CType(Me.CB_Rounding.SelectedValue, RoundingType))

                                'ajout uniquement si different de 0
                                If (oTSOSelected.dcNb > 0) Then

                                    ' The same oTSOSelected is reused for every security, so its
                                    ' statement text is produced here, before the next iteration
                                    ' overwrites the security, kind and quantity.
                                    strSql += Environment.NewLine & Add_SecurityTransactionOrigin(oTSOSelected, False)

                                    iCount += 1
                                End If


                            End If
                        Next

                        If Not (strSql = String.Empty) Then
                            ' The confirmation defaults to No; only Yes executes the batch and
                            ' sets bNeedUpdateData for the caller. The form closes afterwards
                            ' whichever answer is given.
                            If oMsg.ShowDialog(String.Format(oRM.GetString("TS_TSOShareAllAdd"), iCount), oRM.GetString("SD_965|T:"), MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                                'sql
                                ExecuteSQLNonQuery(strSql, oConnection, True, True, True, Nothing, String.Empty)

                                'setting du besoin de refresh des données
                                oTSOSelected.bNeedUpdateData = True
                            End If
                        Else
                            ' No checked security produced a positive quantity; the message shows
                            ' the chosen date and time instead.
                            oMsg.ShowDialog(String.Format(oRM.GetString("SEC_160"), oTSOSelected.dDate.ToShortDateString & SpaceEx(2) & oTSOSelected.dDate.ToShortTimeString), oRM.GetString("SD_965|T:"), MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If

                        '---------------------------------------------------------------------
                        'close
                        Me.Close()
                    End If
                Case TSPayment.CashAccount
                    oMsg.ShowDialog(oRM.GetString("SEC_941|M:"), oRM.GetString("SD_965|T:"), MessageBoxButtons.OK, MessageBoxIcon.Information)
                Case TSPayment.SecurityCash
                    oMsg.ShowDialog(oRM.GetString("TS_AccountSecuirtycash|M:"), oRM.GetString("SD_965|T:"), MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Select

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, NameMessage_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        Finally
            '---------------------------------------------------------------------
            'message status d'avancement
            Run_SubStaticFromPlugin(System.IO.Path.Combine(My.Application.Info.DirectoryPath, NamePresenter_SecurityTS), NameClass_Main_Status, NameSub_Main_LostFocus, New Object() {True})
        End Try
    End Sub

    Private Sub Cancel_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Me.Close()
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, NameMessage_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

#End Region

#Region "control"
    Private Sub CB_Account_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Skipped while bGlobalInProgress is set, the same flag passed to the combo loaders in
            ' Open, so changes raised during a global load do not reload account data.
            If bGlobalInProgress = False Then
                'set du format du nud
                oAHSelected = Get_AccountData(CInt(CB_Account.SelectedValue))
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, NameMessage_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    Private Sub CB_Account_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        ' Enter moves focus on like Tab in the account combo, the date picker, the other combos
        ' and the charge box.
        CB_KeyEnterToTab(e)
    End Sub
    Private Sub DTP_Date_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        TB_KeyEnterToTab(e)
    End Sub
    Private Sub CB_Direction_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        CB_KeyEnterToTab(e)
    End Sub
    Private Sub CB_Rounding_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        CB_KeyEnterToTab(e)
    End Sub
    Private Sub NUD_Charge_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Reformats the charge box on every value change through the shared helper, passing the
        ' global progress flag.
        NUD_Format_Transaction(Me.NUD_Charge, 15, 0, bGlobalInProgress)
    End Sub
    Private Sub NUD_Charge_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        NUD_KeyDecimalSeparator(sender, e)
    End Sub
    Private Sub NUD_Charge_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        NUD_KeyEnterToTab(e)
    End Sub
    Private Sub NUD_Charge_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Entering the charge box calls the shared selection helper with the dialog form type.
        NUD_Select(Me.NUD_Charge, FormType.Dialog)
    End Sub
#End Region

End Class
