' A modal dialog that creates or edits one budget plan: a name, a year, optional notes and the
' accounts it covers. Add and Modify are the entry points. Each prepares the form, fills the left
' grid with the holder's non-budget accounts, optionally marks the accounts already in the plan,
' and blocks in ShowDialog. While the dialog is open, the chosen account ids live both in
' AccountListGrid and in oListIdAccount, and the Validated handlers reject a year and name pair
' that already exists. OK encrypts the name and notes, inserts or updates the plan row, refreshes
' plugin data and closes the dialog.
Option Strict On

Imports GesFineBdd.BddMod
Imports GesFineClass


''' <summary>
''' The caller sets eFormType, and oHandleParent if needed, before calling Add or Modify. The
''' caption, the validation rollback and the SQL branch all read eFormType, and nothing in this
''' class assigns it.
''' </summary>
Public Class BudgetPlanForm

    ''' <summary>
    ''' The scaled dialog size. These are passed to Set_ScaleVariableForm in Graphic_Set and
    ''' assigned nowhere else here. Add, Modify and Form_Load then use them as the size and the
    ''' minimum size.
    ''' </summary>
    Dim iWidth, iHeight As Integer

    ''' <summary>
    ''' The plan being edited. In Add mode, OK writes the new budget id into it, and Add copies it
    ''' back to the caller after the dialog closes.
    ''' </summary>
    Dim oBPHolder As BPHolder
    ''' <summary>
    ''' Boxed Integer account ids for the right-hand list, kept in step with AccountListGrid by
    ''' every move or remove. On OK, this list, not the grid, is joined into the stored
    ''' comma-separated list, so its order is insertion order rather than the grid's name order.
    ''' </summary>
    Dim oListIdAccount As New ArrayList
    ''' <summary>
    ''' Baseline name and year, taken in Form_Load after Add or Modify has filled the controls. The
    ''' Validated handlers compare against them and roll back to them, and they are never refreshed
    ''' afterwards.
    ''' </summary>
    Dim stTB_Budget, iNUD_Year As String
    ''' <summary>
    ''' Set by a drop on AccountListGrid and cleared by the next mouse move over that grid, which
    ''' then deselects the source grid.
    ''' </summary>
    Dim bMoveRowFinished As Boolean

    'Identificativo Master
    Dim iId_m As Integer


    'Identificazione Finestra
    Public oHandleParent As IntPtr
    ''' <summary>
    ''' Chooses the caption, how a duplicate name is rolled back, and whether OK inserts or updates.
    ''' </summary>
    Public eFormType As FormType

#Region "Methods and Functions"

    ''' <summary>
    ''' Entry point for a new plan. ByRef lets the caller receive oBPHolder after ShowDialog
    ''' returns, including the iIdBudget set when OK inserts the row. If Cancel is pressed, the same
    ''' holder comes back with no iIdBudget assigned here.
    ''' </summary>
    Sub Add(ByRef strBPHolderSelected As BPHolder)
        Try

            Run_SubStaticFromPlugin(IO.Path.Combine(oPlugin.Info.DirectoryPath, cCFPluginBudgetProv), _
                                    cCMF_Shared, _
                                    cCMS_AccountHolderListSetMenuStringProperty, _
                                    New Object() {oRM.GetString(cCRK_TT_AccountHolderListLoad), True})

            'Assegnazioni preliminari
            oBPHolder = strBPHolderSelected
            ' In Add mode, the owner id comes from the plugin's GetIdM function, whereas Modify
            ' takes it from the holder. Every query and the per-owner encryption key depend on it,
            ' so it must be set before Data_Load.
            iId_m = CType(Run_FunctionStaticFromPlugin(IO.Path.Combine(IO.Path.Combine(oPlugin.Info.DirectoryPath, cCFPluginGesFineBdd), cCFVP), cCMF_Shared, "GetIdM", Nothing), Integer)
            ' Handlers are wired before the first show. Initialize(Me) and Graphic_Set then set
            ' the texts and the scaling, and Graphic_Set computes the iWidth and iHeight used a
            ' few lines below.
            Initialize()

            Initialize(Me)
            Graphic_Set(Me)

            'Imposta l'anno corrente per il budget
            YearUpDown.Value = CDec(Date.Now.Year)

            ' Runs after the year is set so the grid is ready before the dialog appears. This path
            ' has no Data_Select because a new plan starts with no accounts.
            Data_Load()

            Me.Size = New Size(iWidth, iHeight)
            CancelButton.Select()
            Me.TopMost = True
            ' Blocks until the form closes. Form_Load runs here, so the baselines it captures are
            ' the values set above, for example the current year in Add mode.
            Me.ShowDialog()


            ' Reached after both OK and Cancel. Only OK has changed oBPHolder.
            strBPHolderSelected = oBPHolder

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, cCRK_TT_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Entry point for editing an existing plan. The holder is passed ByVal, so changes here do not
    ''' reach the caller's variable, and OK updates the row identified by oBPHolder.iIdBudget.
    ''' </summary>
    Sub Modify(ByVal strBPHolderSelected As BPHolder)
        Try

            Run_SubStaticFromPlugin(IO.Path.Combine(oPlugin.Info.DirectoryPath, cCFPluginBudgetProv), _
                                    cCMF_Shared, _
                                    cCMS_AccountHolderListSetMenuStringProperty, _
                                    New Object() {oRM.GetString(cCRK_TT_AccountHolderListLoad), True})
            oBPHolder = strBPHolderSelected

            'Assegnazioni preliminari
            iId_m = oBPHolder.iIdHolder
            Initialize()

            Initialize(Me)
            Graphic_Set(Me)

            ' Fields are filled before ShowDialog so Form_Load records the stored name and year as
            ' the baselines for duplicate checks.
            BudgetTextBox.Text = oBPHolder.stDesignationDecrypted
            YearUpDown.Value = CDec(oBPHolder.iYear)
            NotesTextBox.Text = oBPHolder.stNoteDecrypted
            ' The order matters: Data_Select reads the AccountHolder objects that Data_Load puts
            ' in AllAccountsGrid row tags.
            Data_Load()
            Data_Select()
            Me.Size = New Size(iWidth, iHeight)
            CancelButton.Select()
            Me.TopMost = True
            Me.ShowDialog()

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, cCRK_TT_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

#End Region

#Region "Base Events"

    ''' <summary>
    ''' Created stays False until the form's window exists, so the handlers are attached only when
    ''' this runs before the first show. A later call on an already created form adds nothing, so no
    ''' handler fires twice.
    ''' </summary>
    Private Sub Initialize()

        Try

            If Not Created Then
                AddHandler Me.Load, AddressOf Form_Load
                AddHandler Me.Shown, AddressOf Form_Shown
                AddHandler Me.FormClosing, AddressOf Form_Closing
                AddHandler Me.FormClosed, AddressOf Form_Closed

                AddHandler BudgetTextBox.Validated, AddressOf TB_Validated
                AddHandler YearUpDown.Validated, AddressOf NUD_Validated
                AddHandler YearUpDown.KeyDown, AddressOf NUD_KeyDown
                AddHandler YearUpDown.Enter, AddressOf NUD_Enter

                AddHandler OkButton.Click, AddressOf Button_AccountHolderAdd
                AddHandler CancelButton.Click, AddressOf Button_Cancel

                AddHandler AddAccountButton.Click, AddressOf Btn_ListAccountSelect_Click
                AddHandler AllAccountsGrid.MouseDown, AddressOf DGV_MouseDown
                AddHandler AccountListGrid.DragEnter, AddressOf DGV_DragEnter
                AddHandler AccountListGrid.DragDrop, AddressOf DGV_DragDrop
                AddHandler AccountListGrid.MouseMove, AddressOf DGV_MouseMove
                AddHandler RemoveAccountButton.Click, AddressOf Btn_ListAccountDeselect_Click


                ' User deletes in the selected grid are intercepted so oListIdAccount stays in
                ' step with the grid. Enter in the name box is hooked to reload the account grid.
                AddHandler AccountListGrid.UserDeletingRow, AddressOf DGV_UserDeletingRow
                AddHandler BudgetTextBox.KeyPress, AddressOf TB_KeyPress

            End If



        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, cCRK_TT_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' Sets the localized caption from eFormType, the button and label texts, and the tooltips. Any
    ''' exception is swallowed and turned into False.
    ''' </summary>
    Private Function Initialize(ByVal frm As BudgetPlanForm) As Boolean

        Try

            Select Case frm.eFormType
                Case FormType.Add
                    frm.Text = oRM.GetString(cCRK_Text_BudgetAddText)
                Case FormType.Modify
                    frm.Text = oRM.GetString(cCRK_Text_BudgetModifyText)
            End Select

            frm.OkButton.Text = cFS_OK & oRM.GetString(cCRK_Text_OKShortcut)
            frm.CancelButton.Text = cFS_OK & oRM.GetString(cCRK_Text_CancelShortcut)

            frm.BudgetLabel.Text = oRM.GetString(cCRK_Text_BPLB)
            frm.YearLabel.Text = oRM.GetString(cCRK_Text_BPLYear)
            frm.NotesLabel.Text = oRM.GetString(cCRK_Text_BPLNote)
            frm.AccountListLabel.Text = oRM.GetString(cCRK_Text_AccountListSelectedText)
            frm.AllAccountsLabel.Text = oRM.GetString(cCRK_Text_AccountListText)

            Dim strAccountAllToolTip As New ToolTip
            ' 10000 ms, so the list button tooltips stay visible for ten seconds.
            strAccountAllToolTip.AutoPopDelay = 10000
            strAccountAllToolTip.SetToolTip(frm.AddAccountButton, oRM.GetString(cCRK_Text_BPALAS_ToolTip))
            strAccountAllToolTip.SetToolTip(frm.RemoveAccountButton, oRM.GetString(cCRK_Text_BPALAD_ToolTip))

            Initialize = True

        Catch ex As Exception
            Initialize = False
        End Try

    End Function

    ''' <summary>
    ''' Applies the icons, the font and the layout, and scales the form from a 560 by 460 base. Like
    ''' Initialize(frm), it reports any exception only as False.
    ''' </summary>
    Private Function Graphic_Set(ByVal frm As BudgetPlanForm) As Boolean

        Try

            frm.Icon = oIconLogoGesFine
            frm.AddAccountButton.Image = oIcon.ImageList_nav.Images(cCRK_IL_Deselect)
            frm.RemoveAccountButton.Image = oIcon.ImageList_nav.Images(cCRK_IL_Select)
            frm.Font = oFontMain

            ' Gives the left pane about 47% of the width. For example, a width of 560 gives 56 ×
            ' 4.7 = 263.2, and CInt rounds that to 263.
            frm.UpperSplit.SplitterDistance = CInt((frm.UpperSplit.Width / 10) * 4.7)


            Set_ScalePanel(frm, frm.Controls, Nothing)
            Set_ScaleVariableForm(frm, 560, 460, iWidth, iHeight)

            'Set dimension late
            frm.BudgetTextBox.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
            frm.NotesTextBox.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right

            frm.BudgetTextBox.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            frm.YearUpDown.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))

            ' Both grids are set up through the same read-only presentation helper. Rows change
            ' only through the code in this form.
            Presentation_DGVReadOnly(frm.AllAccountsGrid)
            Presentation_DGVReadOnly(frm.AccountListGrid)

            Return True

        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Runs inside ShowDialog, after Add or Modify has filled the controls and computed iWidth and
    ''' iHeight.
    ''' </summary>
    Private Sub Form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try


            ' Stops the user from shrinking the dialog below its scaled starting size.
            Me.MinimumSize = New Size(iWidth, iHeight)

            ' The year baseline is the Decimal value as text, for example "2024". NUD_Validated
            ' compares against this string and converts it back with CInt.
            stTB_Budget = BudgetTextBox.Text
            iNUD_Year = YearUpDown.Value.ToString

            'Ripristino Help
            Me.HelpProvider.HelpNamespace = GetXml_KeyString(XmlDocReference, cCXS_Application & cCXSA_HelpFile, String.Empty)


            Run_SubStaticFromPlugin(IO.Path.Combine(oPlugin.Info.DirectoryPath, cCFPluginBudgetProv), _
                         cCMF_Shared, _
                         cCMS_SetXmlInteract, _
                         New Object() {True})

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, cCRK_TT_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Add and Modify raise the dialog with TopMost. Clearing it once the dialog is visible lets it
    ''' appear in front and then behave like a normal window.
    ''' </summary>
    Private Sub Form_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.TopMost = False
    End Sub

    ''' <summary>
    ''' Closing and Closed both pass the parent handle to CloseFormTopMost, with True and False
    ''' respectively.
    ''' </summary>
    Private Sub Form_Closing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        CloseFormTopMost(sender, Me.oHandleParent, True)
    End Sub

    Private Sub Form_Closed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)
        CloseFormTopMost(sender, Me.oHandleParent, False)
    End Sub

#End Region

#Region "Data Load"

    ''' <summary>
    ''' Crea la lista degli account selezionabili
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Data_Load()

        Try


            'Carica e decripta account disponibili
            AllAccountsGrid.Rows.Clear()

            Dim stSQL As String
            stSQL = cCFVT_AccountSelect & _
                    GetXml_KeyInteger(XmlDocReference, cCXN_BP & cCXNB_SelectMaxAccountAssoc, String.Empty) & _
                    cCFVT_AccountSelectID_M & cCFVT_Equal & _
                    iId_m & cCF_SR

            ' Loads the holder's accounts into a temporary table of oDataSetMain. The SQL row
            ' limit comes from the XML setting cCXN_BP & cCXNB_SelectMaxAccountAssoc.
            LoadTableBddInTableDts(cCFVT_T_a, stSQL, oConnection, oDataSetMain, Nothing)

            ' Account names use keys derived from id 0 for both parts. Budget plan fields use
            ' iId_m for the second key.
            Dim oEncryptData As New EncryptData(Get_StringId(0, Integer.MaxValue), Get_StringId(0, Integer.MaxValue))

            ' Decrypts each stored name in place, except rows whose value equals
            ' cCFVT_Value_Account_1, which keep their stored text. The sort below therefore orders
            ' rows by readable name.
            For Each oDataRowTemp As DataRow In oDataSetMain.Tables(cCFVT_T_a).Rows
                If oDataRowTemp(cCFVT_F_niv_a).ToString <> cCFVT_Value_Account_1 Then oDataRowTemp(cCFVT_F_niv_a) = oEncryptData.DecryptData(oDataRowTemp(cCFVT_F_niv_a).ToString)
            Next oDataRowTemp

            ' iIndex counts only the rows actually added. Because the grid was cleared above, it
            ' always equals the index of the row just appended, and skipped budget rows leave no
            ' gaps.
            Dim iIndex As Integer = 0
            ' The filter excludes budget-type rows and sorts the rest ascending by the decrypted
            ' name. The Kind check below excludes budget accounts a second time.
            Dim oDataRowsArray() As DataRow = oDataSetMain.Tables(cCFVT_T_a).Select(cCFVT_F_b_b & cCFVT_Notequal & cCFVT_Value_T_Budget, cCFVT_F_niv_a & cCK_ASC)
            For Each oDataRowTemp As DataRow In oDataRowsArray
                Dim oAccount As AccountHolder


                oAccount = Get_AccountStructureFromDataRow(oDataRowTemp)

                If oAccount.Kind <> AType.Budget Then
                    'Aggiungi riga
                    AllAccountsGrid.Rows.Add()

                    'Usa tag per mantenere info riga
                    AllAccountsGrid.Rows.Item(iIndex).Tag = oAccount

                    'Visualizza attributi oggetto
                    AllAccountsGrid.Rows.Item(iIndex).Cells(AllAccountsIdColumn.Index).Value = oAccount.iIdAccount
                    AllAccountsGrid.Rows.Item(iIndex).Cells(AllAccountsNameColumn.Index).Value = oAccount.stNameDecrypted

                    iIndex += 1
                End If
            Next oDataRowTemp

            'Cancella tabella account
            oDataSetMain.Tables.Remove(cCFVT_T_a)

            ' The temporary account table has already been removed from oDataSetMain, so the grid
            ' and its row tags are now the only copy of the list. This line clears the initial row
            ' selection.
            DGV_RowDefaultDeselect(AllAccountsGrid)

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, cCRK_TT_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the selected list from the plan's stored ids. An id is kept only if its account is
    ''' in AllAccountsGrid, so ids that Data_Load excluded are dropped from oListIdAccount and
    ''' disappear from the list on the next save.
    ''' </summary>
    Private Sub Data_Select()

        Try

            'Seleziona account budget
            AccountListGrid.Rows.Clear()

            ' Assumes AllAccountsGrid is already loaded. Each id is matched as a string, for
            ' example "12,3,7" becomes {"12","3","7"}. An empty stored list yields {""}, which
            ' matches no account.
            Dim stAccountSelectedArray() As String = oBPHolder.stListAccount.Split(","c)
            ' BinarySearch needs a sorted array. Both calls use the default string comparer, so
            ' "12" sorts before "3" and lookups stay consistent.
            Array.Sort(stAccountSelectedArray)

            Dim oAccountHolder As New AccountHolder
            Dim iIndex As Integer = 0
            For Each oDataGridViewRowTemp As DataGridViewRow In AllAccountsGrid.Rows
                oAccountHolder = CType(oDataGridViewRowTemp.Tag, AccountHolder)

                ' The right grid follows the left grid's name order, not the stored order, and
                ' oListIdAccount is appended in that same order.
                If Array.BinarySearch(stAccountSelectedArray, oAccountHolder.iIdAccount.ToString) > -1 Then
                    'Aggiungi riga
                    AccountListGrid.Rows.Add()
                    'Visualizza attributi oggetto
                    AccountListGrid.Rows.Item(iIndex).Cells(AccountListIdColumn.Index).Value = oAccountHolder.iIdAccount
                    AccountListGrid.Rows.Item(iIndex).Cells(AccountListNameColumn.Index).Value = oAccountHolder.stNameDecrypted
                    oListIdAccount.Add(oAccountHolder.iIdAccount)
                    iIndex += 1
                End If
            Next oDataGridViewRowTemp

            DGV_RowDefaultDeselect(AccountListGrid)
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, cCRK_TT_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

#End Region

#Region "Validation Event"

    Private Sub NUD_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        NUD_KeyEnterToTab(e)
    End Sub

    Private Sub NUD_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        NUD_Select(YearUpDown, FormType.Add)
    End Sub

    ''' <summary>
    ''' Runs a duplicate check only when the trimmed name differs, case-insensitively, from the
    ''' baseline. Returning to the original name, or changing only its case, never triggers the
    ''' check.
    ''' </summary>
    Private Sub TB_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If String.Compare(BudgetTextBox.Text.Trim, stTB_Budget, True) <> 0 Then
                Dim bResult As Boolean = GetValidationTB()
                If bResult Then


                    ' Modify restores the stored name. Add has no stored name, so the box is
                    ' emptied and focus returns to it before the error is shown.
                    Select Case eFormType
                        Case FormType.Modify
                            BudgetTextBox.Text = stTB_Budget
                        Case FormType.Add
                            BudgetTextBox.Text = String.Empty
                    End Select

                    BudgetTextBox.Select()
                    oMsg.ShowDialog(oRM.GetString(cCRK_Error_DataEqual), oRM.GetString(cCRK_TT_Error), MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, cCRK_TT_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' Same pattern as TB_Validated for the year. A duplicate year and name pair resets the control
    ''' to the baseline year, which is the current year in Add mode.
    ''' </summary>
    Private Sub NUD_Validated(ByVal sender As Object, ByVal e As System.EventArgs)

        Try
            If YearUpDown.Value.ToString <> iNUD_Year Then

                Dim bResult As Boolean = GetValidationTB()

                If bResult Then
                    YearUpDown.Value = CInt(iNUD_Year)
                    YearUpDown.Select()
                    oMsg.ShowDialog(oRM.GetString(cCRK_Error_DataEqual), oRM.GetString(cCRK_TT_Error), MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If

            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, cCRK_TT_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when any of the owner's plans has the same year and trimmed name, compared
    ''' case-insensitively. Both Validated handlers use it and differ only in how they roll back.
    ''' </summary>
    Private Function GetValidationTB() As Boolean

        Dim bResult As Boolean = False

        Try
            ' Controlla presenza record in tabella
            Dim stSQL As String
            stSQL = cCFVT_BPSelect & iId_m & cCF_SR

            LoadTableBddInTableDts(cCFVT_Table_Temp, stSQL, oConnection, oDataSetMain, Nothing)

            ' These are the same keys that Button_AccountHolderAdd uses to encrypt the
            ' designation, so stored names decrypt correctly here.
            Dim oEncryptData As New EncryptData(Get_StringId(0, Integer.MaxValue), Get_StringId(iId_m, Integer.MaxValue))

            For Each oDataRowTemp As DataRow In oDataSetMain.Tables(cCFVT_Table_Temp).Rows

                Dim stTempString As String
                ' Builds the key as "year name". For example, year 2024 with the name Casa gives
                ' "2024 Casa", which matches a box holding " casa " in year 2024 once trimmed.
                stTempString = oDataRowTemp(cCFVT_F_year).ToString & _
                                SpaceEx(1) & _
                                oEncryptData.DecryptData(oDataRowTemp(cCFVT_F_designation_e).ToString)

                If String.Compare(stTempString, YearUpDown.Value.ToString & SpaceEx(1) & BudgetTextBox.Text.Trim, True) = 0 Then
                    bResult = True
                    Exit For
                End If
            Next oDataRowTemp

            ' The temporary table is removed after the scan so the next check loads it again.
            oDataSetMain.Tables.Remove(cCFVT_Table_Temp)

            Return bResult

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, cCRK_TT_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
            Return bResult
        End Try
    End Function

#End Region

#Region "Button Event"

    ''' <summary>
    ''' Handler for OK. It requires a non-empty name and at least one account, encrypts the name and
    ''' notes with the owner key, then inserts or updates the plan and refreshes plugin data before
    ''' closing.
    ''' </summary>
    Private Sub Button_AccountHolderAdd(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try


            ' Controlla se il testo è completo
            If BudgetTextBox.Text.Trim = String.Empty Then
                oMsg.ShowDialog(oRM.GetString(cCRK_Error_DataEmpty), oRM.GetString(cCRK_TT_Error), MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            ' Controlla se ci sono account in lista
            If oListIdAccount.Count = 0 Then
                oMsg.ShowDialog(oRM.GetString(cCRK_Error_NoAccountListSelected), oRM.GetString(cCRK_TT_Error), MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            'Chiamata Funzioni Plugin 
            Run_SubStaticFromPlugin(IO.Path.Combine(oPlugin.Info.DirectoryPath, cCFPluginBudgetProv), _
                                    cCMF_Shared, _
                                    cCMS_AccountHolderListSetMenuStringProperty, _
                                    New Object() {oRM.GetString(cCRK_TT_AccountHolderListLoad), True})

            ' Empty notes are written as cCK_NullString. Otherwise the encrypted notes are wrapped
            ' in cCK_Apex so they become a SQL literal.
            Dim oEncryptData As New EncryptData(Get_StringId(0, Integer.MaxValue), Get_StringId(iId_m, Integer.MaxValue))
            Dim stTBBudget_e As String
            If NotesTextBox.Text.Trim <> String.Empty Then
                stTBBudget_e = cCK_Apex & oEncryptData.EncryptData(NotesTextBox.Text.Trim) & cCK_Apex
            Else
                stTBBudget_e = cCK_NullString
            End If

            'Crea lista account
            Dim stAccountList As String = String.Empty
            ' Joins the ids in oListIdAccount order. For example, {5, 9, 2} gives "5", then "5,9",
            ' then "5,9,2", with cCK_Comma as the separator.
            For iI = 0 To oListIdAccount.Count - 1
                If iI = 0 Then
                    stAccountList = oListIdAccount.Item(iI).ToString
                Else
                    stAccountList = stAccountList & cCK_Comma & oListIdAccount.Item(iI).ToString
                End If
            Next iI

            Dim stSQl As String
            Dim Ret As Integer
            Dim stSQLError As String

            Select Case eFormType
                Case FormType.Add

                    stSQl = cCFVT_BPInsert & _
                                     iId_m & cCK_Comma & _
                                     CInt(YearUpDown.Value) & cCFVT_Comma & _
                                     oEncryptData.EncryptData(BudgetTextBox.Text.Trim) & cCFVT_Comma & _
                                     stAccountList & cCFVT_Comma & _
                                     stTBBudget_e & cCF_LR

                    stSQLError = String.Empty
                    ExecuteSQLNonQuery(stSQl, oConnection, True, True, True, Nothing, stSQLError)

                    ' After the insert, reads the maximum plan id for iId_m. That id becomes both
                    ' BPSetting.iBP and the holder's iIdBudget, which Add returns to the caller.
                    Ret = CType(Get_IdMaxTableNoInDataset(cCFVT_B_p, New Integer() {iId_m}, New String() {cCFVT_F_id_B_p}, cCFVT_F_year, oConnection, oDataSetMain), Integer)
                    BPSetting.iBP = Ret

                    oBPHolder.iIdBudget = Ret

                Case FormType.Modify

                    ' Rewrites every field of the existing row, which is identified by
                    ' oBPHolder.iIdBudget. The account list is stored exactly as the user left it.
                    stSQl = cCFVT_BPUpdate & _
                                         iId_m & cCF_Comma & _
                                         CInt(YearUpDown.Value) & cCf_Update_F & _
                                         oEncryptData.EncryptData(BudgetTextBox.Text.Trim) & cCf_Update_N & _
                                         stAccountList & cCF_Update_L & _
                                         stTBBudget_e & cCF_Up_Where_A & oBPHolder.iIdBudget & cCF_SR
                    stSQLError = String.Empty
                    ExecuteSQLNonQuery(stSQl, oConnection, True, True, True, Nothing, stSQLError)

            End Select


            ' Refreshes every plugin view before closing, so other views show the new or changed
            ' plan.
            Update_PluginData(RefreshType.All, String.Empty)

            Me.Close()

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, cCRK_TT_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Closes without touching the database. Closing, Closed and Add's copy-back still run.
    ''' </summary>
    Private Sub Button_Cancel(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try

            Me.Close()

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, cCRK_TT_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

#End Region

#Region "List Button Event"

    ''' <summary>
    ''' Copies each selected left-grid account to the right grid unless its id is already in
    ''' oListIdAccount. Accounts are copied, not moved, so they stay in AllAccountsGrid.
    ''' </summary>
    Private Sub MoveItemFromAllToSelected()

        Try

            'Aggiungi account selezionato solo se non è stato precedentemente già selezionato
            For Each oSelectedRows As DataGridViewRow In AllAccountsGrid.SelectedRows

                'Aggiunto account selezionato

                Dim iIdAccount As Integer
                iIdAccount = CType(oSelectedRows.Cells(AllAccountsIdColumn.Index).Value, Integer)
                ' ArrayList.Contains compares the boxed values by Equals, so the same account id
                ' is never listed twice.
                If Not oListIdAccount.Contains(iIdAccount) Then

                    'Aggiunge riga
                    oListIdAccount.Add(iIdAccount)

                    Dim oAccountHolder As New AccountHolder
                    oAccountHolder = CType(oSelectedRows.Tag, AccountHolder)

                    'Crea la riga nella tabella
                    AccountListGrid.Rows.Add()

                    'Scrive nella riga il valore
                    AccountListGrid.Rows.Item(AccountListGrid.Rows.Count - 1).Cells(AccountListIdColumn.Index).Value = oAccountHolder.iIdAccount
                    AccountListGrid.Rows.Item(AccountListGrid.Rows.Count - 1).Cells(AccountListNameColumn.Index).Value = oAccountHolder.stNameDecrypted

                End If

            Next oSelectedRows


            ' New rows are filled at Rows.Count - 1 while still appended at the end, and sorting
            ' by name happens only after the loop.
            AccountListGrid.Sort(AccountListNameColumn, System.ComponentModel.ListSortDirection.Ascending)
            DGV_RowDefaultDeselect(AccountListGrid)

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, cCRK_TT_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub Btn_ListAccountSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        MoveItemFromAllToSelected()
    End Sub

    ''' <summary>
    ''' A press on a row that is already selected starts a drag, while a press on an unselected row
    ''' only selects it. DoDragDrop blocks until the drop or cancel. Its empty string payload is
    ''' never read, because the drop handler uses the current selection.
    ''' </summary>
    Private Sub DGV_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Try
            Dim info As DataGridView.HitTestInfo = AllAccountsGrid.HitTest(e.X, e.Y)

            'Per indicare il movimento è sufficiente channgiare il puntatore in prossimità della riga, aggiungendo un effetto Drag&Drop
            If info.RowIndex >= 0 Then
                If AllAccountsGrid.Rows(info.RowIndex).Selected Then
                    'Cambia puntatore mouse e permette Drop
                    AccountListGrid.AllowDrop = True
                    AllAccountsGrid.DoDragDrop(String.Empty, DragDropEffects.Copy)
                End If
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, cCRK_TT_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Every drag entering the selected-account grid is accepted as a copy, whatever data it
    ''' carries.
    ''' </summary>
    Private Sub DGV_DragEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs)
        e.Effect = DragDropEffects.Copy
    End Sub

    ''' <summary>
    ''' Uses the same path as the add button, then flags the source selection to be cleared on the
    ''' next mouse move.
    ''' </summary>
    Private Sub DGV_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)
        bMoveRowFinished = True
        MoveItemFromAllToSelected()
    End Sub

    ''' <summary>
    ''' The first mouse movement over the target grid after a drop clears the left grid's selection,
    ''' so that selection is cleared after the drop completes rather than inside DragDrop.
    ''' </summary>
    Private Sub DGV_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If bMoveRowFinished Then
            DGV_RowDefaultDeselect(AllAccountsGrid)
            bMoveRowFinished = False
        End If
    End Sub

    ''' <summary>
    ''' Removes each selected account from the right grid and from oListIdAccount. The left grid is
    ''' unchanged, so the account can be added again later.
    ''' </summary>
    Private Sub MoveItemFromSelectedToAll()
        Try
            For Each oSelectedRowsList As DataGridViewRow In AccountListGrid.SelectedRows
                Dim iIdAccount As Integer
                iIdAccount = CType(oSelectedRowsList.Cells(AccountListIdColumn.Index).Value, Integer)
                ' Removes the first matching boxed id. Duplicates cannot occur because
                ' MoveItemFromAllToSelected checks Contains.
                oListIdAccount.Remove(iIdAccount)
                AccountListGrid.Rows.Remove(oSelectedRowsList)
            Next oSelectedRowsList
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, cCRK_TT_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub


    Private Sub Btn_ListAccountDeselect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        MoveItemFromSelectedToAll()
    End Sub

    ''' <summary>
    ''' The grid's own deletion is always cancelled, so oListIdAccount never falls out of step with
    ''' AccountListGrid.
    ''' </summary>
    Private Sub DGV_UserDeletingRow(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowCancelEventArgs)
        e.Cancel = True
        ' This event is raised once per selected row. Acting only on the last entry of
        ' SelectedRows makes the removal run once per key press, and that single run covers all
        ' selected rows.
        If e.Row Is AccountListGrid.SelectedRows(AccountListGrid.SelectedRows.Count - 1) Then
            MoveItemFromSelectedToAll()
        End If
    End Sub

    ''' <summary>
    ''' Enter in the name box is swallowed so it does not reach the text box.
    ''' </summary>
    Private Sub TB_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Try
            Select Case e.KeyChar
                Case Convert.ToChar(Keys.Enter)
                    e.Handled = True
                    ' Reloads only AllAccountsGrid. AccountListGrid and oListIdAccount are left
                    ' unchanged, so the current selection survives the reload.
                    Data_Load()
            End Select
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, cCRK_TT_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

#End Region

End Class
