' Sets up the security buy/sell entry form: it attaches control events, loads localized captions,
' applies fonts, scaling and the date picker format, and cleans up when the form closes. The Load
' handler calls InitForm, points the help provider at a configured directory and runs a routine
' from a plugin DLL. Resize splits the main panel's width between the buy and sell check boxes.
' Closing calls CloseFormTopMost twice, once while closing and once after closing. After closing,
' the form removes its working tables from the shared dataset, and in Add mode it sets the
' origin's update flag from bLoadCheckList.
Imports GesFineBdd
Imports GesFineBdd.BddMod

Partial Public Class F_TSOBuySell
    Inherits System.Windows.Forms.Form

#Region "Variables"

    Private iWidthOriginal As Integer             '---Largeur d'origine ---
    Private iHeightOriginal As Integer             '---hauteur d'origine ---

    ''' <summary>
    ''' Read in FormClosedHandler when the form type is Add, so it must be assigned by then;
    ''' otherwise the null access is caught there and shown in a dialog.
    ''' </summary>
    Private oTSO As BddMod.TransactionSecurityOrigin
    ''' <summary>
    ''' Copied into oTSO.bNeedUpdateData on close, but only in Add mode.
    ''' </summary>
    Private bLoadCheckList As Boolean
    ''' <summary>
    ''' Both LoadLanguageString and loadProperty set its delay, so it must exist before either runs.
    ''' If it is Nothing, LoadLanguageString fails after setting every caption and returns False.
    ''' </summary>
    Private oToolTip As ToolTip
#End Region

#Region "Sub Private"

#Region "Init"

    ''' <summary>
    ''' The Created guard only blocks calls made after the form's control exists. It does not stop
    ''' handlers being attached twice if this is called twice before creation.
    ''' </summary>
    Private Sub AddEvents()
        Try


            ' Load fires only once, so this must run before the form is first shown, or
            ' LoadFormHandler and everything it sets up would never run.
            If Me.Created = False Then
                AddHandler Load, AddressOf LoadFormHandler 'Chargement de la form.
                AddHandler Shown, AddressOf Form_Show 'FOrm visible
                AddHandler Me.Resize, AddressOf Form_Resize 'redimensionnement.
                AddHandler FormClosing, AddressOf FormClosingHandler 'Fermeture en cours.
                AddHandler FormClosed, AddressOf FormClosedHandler 'Fermeture en cours.

                AddHandler BtOk.Click, AddressOf Ok_Click 'Au click sur le bouton ok
                AddHandler BtOkValidation.Click, AddressOf OkValidation_Click
                AddHandler CbIsBuy.CheckedChanged, AddressOf CbIsBuy_CheckedChanged
                AddHandler CbIsSell.CheckedChanged, AddressOf CbIsSell_CheckedChanged
                AddHandler CbCurrencyTrade.SelectedIndexChanged, AddressOf CbCurrencyTrade_SelectedIndexChanged
                AddHandler CbCurrencyTrade.KeyDown, AddressOf CbCurrencyTrade_KeyDown
                AddHandler CbAccount.SelectedIndexChanged, AddressOf CbAccount_SelectedIndexChanged
                AddHandler CbAccount.KeyDown, AddressOf CbAccount_KeyDown
                AddHandler cbTiers.SelectedIndexChanged, AddressOf CbTiers_SelectedIndexChanged
                AddHandler cbTiers.KeyDown, AddressOf CbTiers_KeyDown
                AddHandler CbFundSGP.SelectedIndexChanged, AddressOf CbFundSGP_SelectedIndexChanged
                AddHandler CbFundSGP.KeyDown, AddressOf CbFundSGP_KeyDown
                AddHandler CbGroupManagerOrder.CheckedChanged, AddressOf CbGroupManagerOrder_CheckedChanged
                AddHandler CbManagerTiers.SelectedIndexChanged, AddressOf CbManagerTiers_SelectedIndexChanged
                AddHandler CbManagerTiers.KeyDown, AddressOf CbManagerTiers_KeyDown
                AddHandler DtBuySell.Validated, AddressOf DtBuySell_Validated
                AddHandler DtBuySell.ValueChanged, AddressOf DtBuySell_ValueChanged
                AddHandler DtBuySell.DropDown, AddressOf DtBuySell_DropDown
                AddHandler DtBuySell.CloseUp, AddressOf DtBuySell_Closeup
                AddHandler DtBuySell.KeyPress, AddressOf DtBuySell_KeyPress
                AddHandler ComputingManagercommissionTb.KeyPress, AddressOf ComputingManagercommissionTb_KeyPress
                AddHandler ManagerCommissionTb.KeyPress, AddressOf ManagerCommissionTb_KeyPress
                AddHandler BtSearchSecurity.Click, AddressOf BtSearchSecurity_Click
                ' Each of the four numeric computing boxes gets ValueChanged, KeyPress, KeyDown
                ' and Enter handlers. ValueChanged is routed to handlers named *_TextChanged.
                AddHandler TbComputingFees.ValueChanged, AddressOf TbComputingFees_TextChanged
                AddHandler TbComputingFees.KeyPress, AddressOf TbComputingFees_KeyPress
                AddHandler TbComputingFees.KeyDown, AddressOf TbComputingFees_KeyDown
                ' TbComputingFees uses the shared EnterTextBox handler, while the other three
                ' boxes use their own V_* Enter handlers.
                AddHandler TbComputingFees.Enter, AddressOf EnterTextBox
                AddHandler TbComputingGrossAMount.ValueChanged, AddressOf TbComputingGrossAMount_TextChanged
                AddHandler TbComputingGrossAMount.KeyPress, AddressOf TbComputingGrossAMount_KeyPress
                AddHandler TbComputingGrossAMount.KeyDown, AddressOf TbComputingGrossAMount_KeyDown
                AddHandler TbComputingGrossAMount.Enter, AddressOf V_TbComputingGrossAMount_Enter
                AddHandler TbComputingGrossPrice.ValueChanged, AddressOf TbComputingGrossPrice_TextChanged
                AddHandler TbComputingGrossPrice.KeyPress, AddressOf TbComputingGrossPrice_KeyPress
                AddHandler TbComputingGrossPrice.KeyDown, AddressOf TbComputingGrossPrice_KeyDown
                AddHandler TbComputingGrossPrice.Enter, AddressOf V_TbComputingGrossPrice_Enter
                AddHandler TbComputingNetPrice.ValueChanged, AddressOf TbComputingNetPrice_TextChanged
                AddHandler TbComputingNetPrice.KeyPress, AddressOf TbComputingNetPrice_KeyPress
                AddHandler TbComputingNetPrice.KeyDown, AddressOf TbComputingNetPrice_KeyDown
                AddHandler TbComputingNetPrice.Enter, AddressOf V_TbComputingNetPrice_Enter
                AddHandler TbComputingQuantity.ValueChanged, AddressOf TbComputingQuantity_TextChanged
                AddHandler TbComputingQuantity.KeyPress, AddressOf TbComputingQuantity_KeyPress
                AddHandler TbComputingQuantity.KeyDown, AddressOf TbComputingQuantity_KeyDown
                AddHandler TbComputingQuantity.Enter, AddressOf V_TbComputingQuantity_Enter
            End If

        Catch ex As Exception
            ' Any failure while attaching handlers stops the remaining AddHandler calls and shows
            ' the message and stack trace in a dialog.
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, CommonMsg(6), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' Returns True once every caption is set. Any exception is swallowed and gives False, with no
    ''' message shown and with captions already set left in place.
    ''' </summary>
    Private Function LoadLanguageString(ByVal oForm As F_TSOBuySell) As Boolean
        Try

            ' Add and AddOn share the same captions. Modify uses the *_modify keys and blanks
            ' CbRightToSold. Any other form type leaves both buttons and CbRightToSold unchanged.
            Select Case oForm.eFormType
                Case BddMod.FormType.Add, BddMod.FormType.AddOn
                    oForm.BtOk.Text = CommonMsg(25) & oRM.GetString("k_original_trade")
                    oForm.BtOkValidation.Text = CommonMsg(25) & oRM.GetString("k_original_trade_validation")
                    oForm.CbRightToSold.Text = oRM.GetString("k_CbRightToSold")
                Case BddMod.FormType.Modify
                    oForm.BtOk.Text = CommonMsg(25) & oRM.GetString("k_original_trade_modify")
                    oForm.BtOkValidation.Text = CommonMsg(25) & oRM.GetString("k_original_trade_validation_modify")
                    oForm.CbRightToSold.Text = String.Empty
            End Select

            ' ToUpper without arguments uses the current culture, so the upper-cased buy/sell
            ' captions follow the user's locale rules.
            oForm.CbIsBuy.Text = oRM.GetString("k_CbIsBuy").ToUpper
            oForm.CbIsSell.Text = oRM.GetString("k_CbIsSell").ToUpper
            oForm.LbCurrencyTrade.Text = oRM.GetString("k_Currency")
            oForm.GbAgentfees.Text = oRM.GetString("k_agent_fees_agent_fees")
            oForm.LbAccount.Text = oRM.GetString("k_ComboAccount")
            oForm.Lbtiers.Text = oRM.GetString("k_combo_broker")
            oForm.LbManagerTiers.Text = oRM.GetString("k_generic")
            oForm.CbGroupManagerOrder.Text = oRM.GetString("k_CbGroupManagerOrder")
            oForm.ManagerCommissionLb.Text = oRM.GetString("k_manager_commission")
            oForm.LbAgentFees.Text = oRM.GetString("k_fees_to_agent")
            oForm.LbQuantity.Text = oRM.GetString("k_quantity")

            'tooltip:
            oToolTip.AutoPopDelay = 10000
            ' The AutoPopDelay set just above keeps each tooltip visible for 10000 ms, that is 10
            ' seconds. Only the search button receives a tooltip here.
            oToolTip.SetToolTip(oForm.BtSearchSecurity, oRM.GetString("k_search"))
            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Like LoadLanguageString, this returns False on any exception without reporting it. Anything
    ''' set before the failure stays applied.
    ''' </summary>
    Private Function loadProperty(ByVal oForm As F_TSOBuySell) As Boolean
        Try
            'Form :
            oForm.Icon = oIconLogoGesFine
            oForm.Font = oFontMain

            ' Panel scaling runs first, and then the form's scale values are set from 550 and 640
            ' together with the stored original width and height fields.
            Set_ScalePanel(oForm, oForm.Controls, Nothing)
            Set_ScaleVariableForm(oForm, 550, 640, iWidthOriginal, iHeightOriginal)

            ' Buy and sell get the main font one point larger. Most input controls below keep the
            ' main size, with the style passed through Set_FontStyleAddOnly with Bold.
            oForm.CbIsBuy.Font = New Font(oFontMain.Name, oFontMain.Size + 1 _
                            , Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            oForm.CbIsSell.Font = New Font(oFontMain.Name, oFontMain.Size + 1 _
                            , Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))


            oForm.CbCurrencyTrade.Font = New Font(oFontMain.Name, oFontMain.Size _
                 , Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))

            'Account :
            oForm.CbAccount.Font = New Font(oFontMain.Name, oFontMain.Size _
                            , Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            oForm.cbTiers.Font = New Font(oFontMain.Name, oFontMain.Size _
                        , Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            oForm.CbFundSGP.Font = New Font(oFontMain.Name, oFontMain.Size _
                            , Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            oForm.DtBuySell.Font = New Font(oFontMain.Name, oFontMain.Size _
                             , Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            oForm.BtSearchSecurity.Image = oIcon.ImageList_generic.Images(25)


            oForm.TbComputingGrossAMount.Font = New Font(oFontMain.Name, oFontMain.Size _
                            , Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            oForm.TbComputingQuantity.Font = New Font(oFontMain.Name, oFontMain.Size _
                            , Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            oForm.TbComputingGrossPrice.Font = New Font(oFontMain.Name, oFontMain.Size _
                                        , Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            oForm.TbComputingFees.Font = New Font(oFontMain.Name, oFontMain.Size _
                            , Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            oForm.ManagerCommissionTb.Font = New Font(oFontMain.Name, oFontMain.Size _
                         , Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            oForm.ComputingManagercommissionTb.Font = New Font(oFontMain.Name, oFontMain.Size _
                 , Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            oForm.TbComputingNetPrice.Font = New Font(oFontMain.Name, oFontMain.Size _
                                         , Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            oForm.TbComputingNetAmount.Font = New Font(oFontMain.Name, oFontMain.Size _
                                         , Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))

            ' The net amount label is one point smaller than the main font and goes through
            ' Set_FontStyleAddOnly with Regular instead of Bold.
            oForm.LbNetAmount.Font = New Font(oFontMain.Name, oFontMain.Size - 1 _
                                          , Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Regular))

            'DateTime Picker : 
            DtBuySell.Format = DateTimePickerFormat.Custom
            ' Date and time patterns both come from CurrentCulture, so their order follows the
            ' user's regional format. Under en-US, for example, this gives M/d/yyyy followed by h:mm tt.
            DtBuySell.CustomFormat = System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern _
                                     & SpaceEx(2) & System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortTimePattern

            'tooltip:
            oToolTip.AutoPopDelay = 10000
            Return True

        Catch ex As Exception
            Return False
        End Try

    End Function

#End Region

    ''' <summary>
    ''' InitForm runs first. If it throws, the help directory and plugin steps are skipped and the
    ''' error is shown in a dialog.
    ''' </summary>
    Private Sub LoadFormHandler(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            InitForm()

            ' When the reference XML has no HelpDirectory key, the default passed here is
            ' String.Empty.
            HelpProvider1.HelpNamespace = GetXml_KeyString(XmlDocReference, "HelpDirectory", String.Empty)
            ' The DLL path is resolved under the application's install directory, not the current
            ' working directory.
            Dim sDllPath As String = System.IO.Path.Combine(My.Application.Info.DirectoryPath, "SYS\DLL_SYS\LETSBERT.dll")
            Run_SubStaticFromPlugin(sDllPath, "BERTMenu", "AddVariablesMenu", New Object() {True})
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, CommonMsg(6), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
#Region "Resize"
    Private Sub Form_Resize(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim iLPanel As Integer
        Try

            ' Half of the panel's width is used after removing its left padding and a 20-unit
            ' separator scaled by the auto-scale width over 6. For example, a width of 560, no
            ' padding and a scale width of 6 gives (560-0-20)/2 = 270. A width of 561 gives 270.5,
            ' which CInt rounds to the even value 270.
            iLPanel = CInt(((PanelMain.Size.Width - PanelMain.Padding.Left) _
                              - CInt(20 * Me.CurrentAutoScaleDimensions.Width / 6)) / 2) 'Avec un separateur de 20

            CbIsSell.Width = iLPanel
            CbIsBuy.Width = iLPanel

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, CommonMsg(6), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
#End Region

#Region "Show"
    Private Sub Form_Show(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Once the form is visible, TopMost is cleared so it no longer stays above other windows.
        TopMost = False
    End Sub
#End Region

#Region "Fermeture"
    Private Sub FormClosingHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        ' This has no Try block, so an exception from CloseFormTopMost is not caught here. The
        ' closed handler repeats the call with False.
        CloseFormTopMost(sender, oHandleParent, True)
    End Sub
#End Region

#Region "Closed"
    Private Sub FormClosedHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)
        Try

            CloseFormTopMost(sender, oHandleParent, False)

            'remove Table to prevent PK and unique constraint
            If oDataSetMain IsNot Nothing Then
                If oDataSetMain.Tables(TbCT_ORIGIN) IsNot Nothing Then oDataSetMain.Tables.Remove(TbCT_ORIGIN)
                If oDataSetMain.Tables(TbCT_SECURITY) IsNot Nothing Then oDataSetMain.Tables.Remove(TbCT_SECURITY)
                If oDataSetMain.Tables(TbCT_SP) IsNot Nothing Then oDataSetMain.Tables.Remove(TbCT_SP)
                If oDataSetMain.Tables(TbCT_TIERS) IsNot Nothing Then oDataSetMain.Tables.Remove(TbCT_TIERS)
                If oDataSetMain.Tables(TbCT_ACCOUNT) IsNot Nothing Then oDataSetMain.Tables.Remove(TbCT_ACCOUNT)
                If oDataSetMain.Tables(TbCT_SGP) IsNot Nothing Then oDataSetMain.Tables.Remove(TbCT_SGP)
            End If
            ' Only Add sets bNeedUpdateData. AddOn and Modify leave the flag on oTSO as it was.
            If eFormType = FormType.Add Then
                If bLoadCheckList = True Then
                    oTSO.bNeedUpdateData = True
                Else
                    oTSO.bNeedUpdateData = False
                End If
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, CommonMsg(6), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
#End Region

#End Region


End Class
