' Part of SelectAccountForm that sets up the form's look, handles its load and close events, and
' feeds the transaction grid DGV_CB from the shared oDataSetMain. ApplyScalingAndFonts applies the
' icon, scaling, bold fonts, colours, button images and read-only grid styling, and reports
' failure through its Boolean result instead of raising. LoadAccountRows queries one account's
' transactions into the s_V_Transactions_s table of oDataSetMain and sizes DGV_CB to match.
' OnCellValueNeeded then reads that same table by row index whenever the grid asks for a cell, so
' the grid holds no data of its own. When the form closes, OnFormClosed removes that table and
' several related ones from oDataSetMain.
Imports GesFineClass
Imports GesFineBdd
Imports GesFineBdd.BddMod
Imports GesFineIcon.Icon
Imports GesFineMsg
Partial Public Class SelectAccountForm
    Inherits Form

#Region "Declaration"

#End Region

#Region "Initialize"

    ''' <summary>
    ''' Styles the passed form in place and returns True on success; any exception is swallowed and
    ''' only signalled by returning False, so a caller that ignores the result gets a half-styled
    ''' form with no message.
    ''' </summary>
    Private Function ApplyScalingAndFonts(_oForm As SelectAccountForm) As Boolean

        Try

            '---------------------------------------------
            'Initialisationde la police d'écriture et de l'icon
            '---------------------------------------------
            _oForm.Icon = oIconLogoGesFine
            ' The main font is set on the form before the scaling calls below, so they work from
            ' the final font.
            _oForm.Font = oFontMain

            '---------------------------------------------
            'Set le scale du formulaire à appliquer
            '---------------------------------------------
            Set_ScalePanel(_oForm, _oForm.Controls, Nothing)

            ' Column widths of the three grids are scaled separately from the panel pass above,
            ' one call per grid.
            Set_ScaleDGVColumns(_oForm, _oForm.DGV_Rate)
            Set_ScaleDGVColumns(_oForm, _oForm.DGV_CB)
            Set_ScaleDGVColumns(_oForm, _oForm.DGV_CheckBook)

            '---------------------------------------------
            'Changer les dimensions minimales en variables
            '---------------------------------------------
            Set_ScaleVariableForm(_oForm, 780, 505, _formWidth, _currencyIndex)

            '---------------------------------------------
            'Font COLUMN
            '---------------------------------------------
            _oForm.TB_Account.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            ' Each control gets its own new Font built from the main font's name and size, with
            ' Bold combined into the main style through Set_FontStyleAddOnly; changing oFontMain
            ' later does not update these controls.
            _oForm.CB_Currency.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            _oForm.CB_Classification.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            _oForm.Label16.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            _oForm.Label13.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            _oForm.NUD_NbMonthToDisplayDate.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            _oForm.NUD_NbDecimalMax.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            _oForm.NUD_NbDecimalDisplay.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            _oForm.Label73.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            _oForm.TB_RefMask.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            _oForm.L_Locking.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            _oForm.Label10.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            _oForm.Label22.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            ' Label17 is the one control here given Underline instead of Bold.
            _oForm.Label17.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Underline))
            _oForm.Label38.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            _oForm.L_AccountCurrentAssociated.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            _oForm.CB_AccountCurrentAssociated.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            _oForm.NUD_InitialBalanceCurrent.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            _oForm.NUD_InitialBalancePaidToTerm.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            _oForm.NUD_InitialBalancePaidByPeriod.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            _oForm.Label7.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            _oForm.Label9.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            _oForm.DTP_DateBeginCurrent.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            _oForm.DTP_DateBeginToTerm.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            _oForm.Label6.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            _oForm.Label8.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            _oForm.NUD_RateToTerm.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            _oForm.Label19.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            _oForm.NUD_Alert1.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            _oForm.NUD_Alert2.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            _oForm.NUD_Alert3.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))

            _oForm.TV_Holder.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))

            ' Both tree views take their back and text colours from the shared GesFineColor
            ' values.
            _oForm.TV_Account.BackColor = GesFineColor.ColorBack
            _oForm.TV_Account.ForeColor = GesFineColor.ColorText
            _oForm.TV_Holder.BackColor = GesFineColor.ColorBack
            _oForm.TV_Holder.ForeColor = GesFineColor.ColorText

            '---------------------------------------------
            'Change Image
            '---------------------------------------------
            _oForm.Btn_Currency.Image = oIcon.ImageList_generic.Images(Icon_generic01)
            _oForm.Btn_ConvertAmount.Image = oIcon.ImageList_generic.Images(Icon_generic02)
            _oForm.Btn_ClassificationAdd.Image = oIcon.ImageList_generic.Images(Icon_generic03)
            _oForm.Btn_ClassificationModify.Image = oIcon.ImageList_generic.Images(Icon_generic04)
            _oForm.Btn_ClassificationDel.Image = oIcon.ImageList_generic.Images(Icon_generic05)
            ' The two simulation buttons share the same check icon.
            _oForm.Btn_SimulToTerm.Image = oIcon.ImageList_generic.Images(Icon_check_vert)
            _oForm.Btn_SimulByPeriod.Image = oIcon.ImageList_generic.Images(Icon_check_vert)
            _oForm.Btn_RateAdd.Image = oIcon.ImageList_generic.Images(Icon_generic06)
            _oForm.Btn_RateDelete.Image = oIcon.ImageList_generic.Images(Icon_generic07)

            ' The shared read-only presentation is applied first, and the column alignments are
            ' set just after it, so they are the last alignment set in this method.
            Presentation_DGVReadOnly(_oForm.DGV_Rate)
            _oForm.DGV_Rate_f_m.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            ' The four picture boxes take their images from the flag image list, not the generic
            ' one.
            _oForm.PB_Inf.Image = oIcon.ImageList_flag.Images(Index_Account01)
            _oForm.PB_Med1.Image = oIcon.ImageList_flag.Images(Index_Account03)
            _oForm.PB_Med2.Image = oIcon.ImageList_flag.Images(Index_Account02)
            _oForm.PB_Sup.Image = oIcon.ImageList_flag.Images(Index_Account04)

            _oForm.Btn_CBAdd.Image = oIcon.ImageList_generic.Images(Icon_information)
            _oForm.Btn_CBModify.Image = oIcon.ImageList_generic.Images(Icon_attention)
            _oForm.Btn_CBUp.Image = oIcon.ImageList_nav.Images(Index_nav_Arrow_down)
            _oForm.Btn_CBDown.Image = oIcon.ImageList_nav.Images(Index_nav_Arrow_left)
            _oForm.TSMI_CBAdd.Image = oIcon.ImageList_generic.Images(Icon_information)
            _oForm.TSMI_CBModify.Image = oIcon.ImageList_generic.Images(Icon_attention)
            _oForm.TSMI_CBDelete.Image = oIcon.ImageList_generic.Images(Icon_reduire)
            _oForm.TSMI_CBFirst.Image = oIcon.ImageList_nav.Images(Index_nav_Arrow_right)
            _oForm.TSMI_CBUp.Image = oIcon.ImageList_nav.Images(Index_nav_Arrow_down)
            _oForm.TSMI_CBDown.Image = oIcon.ImageList_nav.Images(Index_nav_Arrow_left)
            _oForm.TSMI_CBLast.Image = oIcon.ImageList_nav.Images(Index_nav_Arrow_up)

            ' The same read-only presentation is used for the DGV_CB grid, then its date-like
            ' column is aligned left in both header and cells.
            Presentation_DGVReadOnly(_oForm.DGV_CB)
            _oForm.DGV_CB_f_d.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            _oForm.DGV_CB_f_d.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            _oForm.Btn_ChequeAdd.Image = oIcon.ImageList_generic.Images(Icon_check_horizontal)
            _oForm.Btn_ChequeModify.Image = oIcon.ImageList_generic.Images(Icon_contrelevee)
            _oForm.TSMI_ChequeAdd.Image = oIcon.ImageList_generic.Images(Icon_check_horizontal)
            _oForm.TSMI_ChequeModify.Image = oIcon.ImageList_generic.Images(Icon_contrelevee)
            _oForm.TSMI_ChequeDelete.Image = oIcon.ImageList_generic.Images(Icon_generic08)

            Presentation_DGVReadOnly(_oForm.DGV_CheckBook)
            _oForm.DGV_Cheque_f_d.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            _oForm.DGV_Cheque_f_d.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

            ' The tree view gets the whole image list, so its nodes pick their images by index or
            ' key from oIcon.ImageList_h.
            _oForm.TV_Holder.ImageList = oIcon.ImageList_h

            _oForm.Btn_HolderAssociate.Image = oIcon.ImageList_generic.Images(Icon_ajouter)
            _oForm.Btn_HolderDelete.Image = oIcon.ImageList_generic.Images(Icon_corbeille)
            ' Reached only if every assignment above succeeded.
            Return True
        Catch ex As Exception
            ' The exception is discarded; the form keeps whatever styling was applied before the
            ' failing line.
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Load handler: sets the minimum size, points the help provider at its document, and loads
    ''' accessory icons through a plugin.
    ''' </summary>
    Private Sub OnFormLoad(ByVal sender As Object, ByVal e As System.EventArgs)

        ' A failure in the help lookup or the plugin call is shown in a dialog with its stack
        ' trace, and the form stays open.
        Try

            ' The minimum size comes from _formWidth and _currencyIndex, the same fields passed to
            ' Set_ScaleVariableForm with 780 and 505 in ApplyScalingAndFonts.
            MinimumSize = New Size(_formWidth, _currencyIndex)

            '---------------------------------------------
            'Instance du Namespace d'aide
            '---------------------------------------------
            HelpProvider1.HelpNamespace = GetXml_KeyString(XmlDocReference, "maindoc", String.Empty)
            '---------------------------------------------
            'Chargement des Images Accessory
            '---------------------------------------------
            Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, "GesFineFrmStaticIcon.dll"), "GesFineFrmStaticIcon.frm_s_icon", "Load_Icons_In_ImageList_Accessorise", New Object() {True})

        Catch ex As Exception
            ' The message text includes the full stack trace alongside the exception message.
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "information", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' Clears TopMost so the form stops staying above other windows once this handler is raised.
    ''' </summary>
    Private Sub ReleaseTopMost(ByVal sender As Object, ByVal e As EventArgs)
        TopMost = False
    End Sub

    Private Sub OnFormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs)
        ' The same helper runs in two phases: with True while the form is closing and with False
        ' after it has closed, both against oHandleParent.
        CloseFormTopMost(sender, oHandleParent, True)
    End Sub

    ''' <summary>
    ''' After the closing phase, removes this form's working tables from the shared dataset so they
    ''' do not stay in oDataSetMain after the form is gone.
    ''' </summary>
    Private Sub OnFormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs)

        Try
            CloseFormTopMost(sender, oHandleParent, False)

            ' If oDataSetMain is Nothing, nothing is removed.
            If oDataSetMain IsNot Nothing Then

                ' Tables(name) returns Nothing for a missing table, while Tables.Remove(name)
                ' throws for one, so each removal is guarded; tables that were never loaded are
                ' simply skipped.
                If oDataSetMain.Tables(s_T_Data_s) IsNot Nothing Then
                    oDataSetMain.Tables.Remove(s_T_Data_s)
                End If

                ' This is the table filled by LoadAccountRows and read by OnCellValueNeeded; once
                ' it is removed, OnCellValueNeeded finds no table and sets no value.
                If oDataSetMain.Tables(s_V_Transactions_s) IsNot Nothing Then
                    oDataSetMain.Tables.Remove(s_V_Transactions_s)
                End If

                If oDataSetMain.Tables(s_V_AccountsTransactions_s) IsNot Nothing Then
                    oDataSetMain.Tables.Remove(s_V_AccountsTransactions_s)
                End If

                If oDataSetMain.Tables(s_V_AccountSigle_Concerned_s) IsNot Nothing Then
                    oDataSetMain.Tables.Remove(s_V_AccountSigle_Concerned_s)
                End If

                If oDataSetMain.Tables(s_V_CountLabelbyTransaction_s) IsNot Nothing Then
                    oDataSetMain.Tables.Remove(s_V_CountLabelbyTransaction_s)
                End If

                If oDataSetMain.Tables(s_V_Account__Labels_s) IsNot Nothing Then
                    oDataSetMain.Tables.Remove(s_V_Account__Labels_s)
                End If

                If oDataSetMain.Tables(s_V_IdTransaction_Label_s) IsNot Nothing Then
                    oDataSetMain.Tables.Remove(s_V_IdTransaction_Label_s)
                End If

                If oDataSetMain.Tables(s_V_Account__Forfait_s) IsNot Nothing Then
                    oDataSetMain.Tables.Remove(s_V_Account__Forfait_s)
                End If

            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "information", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

#End Region

#Region "Traitement"

    ''' <summary>
    ''' Loads every transaction of account iKey01 into the s_V_Transactions_s table of oDataSetMain,
    ''' ordered by transaction key descending, then sets DGV_CB to one row per loaded record.
    ''' </summary>
    Private Sub LoadAccountRows(ByVal iKey01 As Integer)
        Dim sRequete As String

        Try

            ' The query is built by text concatenation; iKey01 is an Integer, so for 12 the filter
            ' part reads as the account key column followed by " = 12 " and then the descending
            ' order clause.
            sRequete = s_Select & " * " & s_From & s_V_Transactions_s & s_Where & s_KeyAccount_s & " = " & iKey01 & " " & s_Order_by & s_KeyTransaction_s & s_Desc_s

            'Charge ma Table
            LoadTableBddInTableDts(s_V_Transactions_s, sRequete, oConnection, oDataSetMain, Nothing)

            'Le nombre de ligne disponnible dans le DGV
            Me.DGV_CB.RowCount = 0
            ' RowCount is first set to 0 and then to the new count, so the grid drops its old rows
            ' and asks OnCellValueNeeded again for every cell; for example, 40 rows for the
            ' previous account go to 0, then to 25 for the new one.
            Me.DGV_CB.RowCount = oDataSetMain.Tables(s_V_Transactions_s).Rows.Count

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "information", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' Supplies each DGV_CB cell on demand from row e.RowIndex of s_V_Transactions_s, picking the
    ''' source column from e.ColumnIndex; columns not listed in the Select Case get no value here.
    ''' </summary>
    Private Sub OnCellValueNeeded(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellValueEventArgs)
        Dim oRowData As DataRow
        Dim sStringId As GesFineClass.EncryptData

        Try

            ' The table is missing before the first LoadAccountRows and after OnFormClosed has
            ' removed it; in both cases the cell is left without a value.
            If oDataSetMain.Tables(s_V_Transactions_s) IsNot Nothing Then

                ' Guards against a grid row with no table row behind it, for example if RowCount
                ' is larger than the table's row count.
                If e.RowIndex < oDataSetMain.Tables(s_V_Transactions_s).Rows.Count Then

                    oRowData = oDataSetMain.Tables(s_V_Transactions_s).Rows(e.RowIndex)

                    Select Case e.ColumnIndex

                        Case Me.DGV_CB_f_d.Index
                            ' The decryption object is built from two Get_StringId results, the
                            ' second based on _accountId, so the shown identifier depends on the
                            ' account currently loaded.
                            sStringId = New GesFineClass.EncryptData(Get_StringId(0, Int32.MaxValue), Get_StringId(_accountId, Int32.MaxValue))
                            ' Inner Try: a value that fails to decrypt shows the localized
                            ' "error_decrypt_id" text in that cell instead of going to the outer
                            ' error dialog.
                            Try
                                e.Value = sStringId.DecryptData(oRowData.Item(s_KeyTransaction_s).ToString)
                            Catch ex1 As Exception
                                e.Value = oRM.GetString("error_decrypt_id")
                            End Try

                        Case Me.DGV_CB_a.Index
                            ' CType on a DBNull field throws, which jumps to the outer handler and
                            ' shows the error dialog for that cell.
                            e.Value = CType(oRowData.Item(s_IsSame_s), Boolean)

                        Case Me.DGV_CB_f_dwd.Index
                            e.Value = CType(oRowData.Item(s_IsInvisible_s), Boolean)

                        Case Me.DGV_CB_f_et.Index
                            e.Value = CType(oRowData.Item(s_KeySimilarity_s), Integer)

                        Case Me.DGV_CB_f_k.Index
                            e.Value = CType(oRowData.Item(s_IsSimilar_s), Boolean)

                        Case Me.DGV_CB_f_df.Index
                            ' The two sound columns are filled only when IsSimilar is True;
                            ' otherwise e.Value is not assigned and the cell shows nothing.
                            If CType(oRowData.Item(s_IsSimilar_s), Boolean) Then
                                e.Value = CType(oRowData.Item(s_IsInvisible_Sound_s), Integer)
                            End If

                        Case Me.DGV_CB_f_dd.Index
                            If CType(oRowData.Item(s_IsSimilar_s), Boolean) Then
                                e.Value = CType(oRowData.Item(s_IsVisible_Sound_s), Integer)
                            End If

                        Case Me.DGV_CB_id_cb.Index
                            ' This column shows the account key stored in the row itself, not
                            ' iKey01.
                            e.Value = CType(oRowData.Item(s_KeyAccount_s), Integer)

                    End Select

                End If

            End If
        Catch ex As Exception
            ' Raised per cell, so the same faulty row can show one dialog for each column and each
            ' repaint that asks for it.
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "information", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

#End Region

End Class
