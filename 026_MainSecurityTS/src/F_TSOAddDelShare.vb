' Shows a modal dialog that records a share movement, as a credit or debit of a quantity of one
' security on one account at a date and time, and writes it to the database. The caller sets
' eFormType and oHandleParent, then calls Add or Modify. Each of these stores the record in
' strTransactionInput, caches the security and account details, wires the handlers, fills the
' combos, shows the dialog and copies the record back to the caller's argument once it closes.
' Ok_Click validates the input and checks the quantity against the dbCash figure from BddMod. In
' Add mode it inserts the record and keeps the dialog open for further entries. In Modify mode it
' updates the row with a built SQL string and then closes. Form_Closed drops the combo tables from
' the shared dataset and sets bNeedUpdateData so the caller knows whether to reload.
Imports System
Imports System.IO
Imports System.Collections.Generic
Imports System.Data
Imports System.Windows.Forms
Imports System.Globalization
Imports PluginUIInterface
Imports GesFineBdd
Imports GesFineClass
Imports GesFineMsg
Imports System.Drawing

Partial Public Class F_TSOAddDelShare

    ''' <summary>
    ''' Passed to Set_ScaleVariableForm with the 500 by 360 base size. It is then used as the base
    ''' width for the dialog size and for MinimumSize in both modes.
    ''' </summary>
    Private iWidthFormInitMin As Integer
    ''' <summary>
    ''' Base height. Add mode adds BddMod.LastDataSplitScale to it to make room for the last-entry
    ''' label, and Modify mode uses it unchanged.
    ''' </summary>
    Private iHeightFormInitMin As Integer

    ''' <summary>
    ''' Working copy of the record. Add and Modify load it, Ok_Click fills and saves it, and
    ''' Form_Closed or Ok_Click sets its bNeedUpdateData. Add and Modify hand it back through their
    ''' ByRef argument after ShowDialog returns.
    ''' </summary>
    Private strTransactionInput As TransactionSecurityOrigin
    ''' <summary>
    ''' Cached details of the selected security. Ok_Click reads its name for the last-entry text,
    ''' and the quantity box reads its decimal limit. CB_Security's SelectedIndexChanged handler
    ''' refreshes it.
    ''' </summary>
    Private strSecurityInfo As BddMod.SecurityStock
    ''' <summary>
    ''' Cached details of the selected account, whose decrypted name goes into the last-entry text.
    ''' CB_Account's SelectedIndexChanged handler refreshes it.
    ''' </summary>
    Private strAccountInfo As BddMod.AccountHolder

    ''' <summary>
    ''' Becomes True after the first successful insert in this dialog, and stays True even if later
    ''' inserts fail. Form_Closed turns it into bNeedUpdateData for Add mode.
    ''' </summary>
    Private bFirstLoad As Boolean = False

    ''' <summary>
    ''' Must be set before Add or Modify is called, because Set_Language, Form_Load, Form_Closed and
    ''' Ok_Click all branch on it.
    ''' </summary>
    Public eFormType As BddMod.FormType
    ''' <summary>
    ''' Handle passed to CloseFormTopMost while the dialog closes.
    ''' </summary>
    Public oHandleParent As IntPtr

    ''' <summary>
    ''' Entry point for creating records. An id of 0 in the argument means nothing is preselected,
    ''' and the matching combo then gets focus.
    ''' </summary>
    Public Sub Add(ByRef strTSOSelected As TransactionSecurityOrigin)

        Try

            Me.strTransactionInput = strTSOSelected

            ' A zero security id skips the lookup, so strSecurityInfo keeps its default until the
            ' user picks a security.
            If Me.strTransactionInput.iIdSecurity > 0 Then
                strSecurityInfo = BddMod.Get_SecurityData(CType(BddMod.Get_Plugin(GesFine.Const_PluginQuote, True).ReturnControlOfItems, TreeView), Me.strTransactionInput.iIdSecurity)
            End If

            If Me.strTransactionInput.iIdAccount > 0 Then
                strAccountInfo = BddMod.Get_AccountData(Me.strTransactionInput.iIdAccount)
            End If

            Subscribe_Events()
            Set_Language(Me)
            Set_Ui(Me)

            BddMod.Get_AccountCombo(Me.CB_Account, GesFine.Const_TableSQLCompte, True, Me.strTransactionInput.iIdAccount, True, True, False, bGlobalInProgress, False)
            BddMod.Get_SecurityAllCombo(Me.CB_Security, GesFine.Const_TableSQLTitre, True, Me.strTransactionInput.iIdSecurity, bGlobalInProgress)
            ' The preselected kind is the default kind for the preselected security, so it matches
            ' the check Ok_Click applies later.
            BddMod.Get_TSKindCombo(Me.CB_Kind, GesFine.Const_TableSQLTypeOpe, BddMod.Get_TSOKindDefault(Me.strTransactionInput.iIdSecurity), True, bGlobalInProgress)
            ' Starts at today's date with the time set to 12:00:00.
            Me.DTP_Date.Value = New Date(DateTime.Now.Year, DateTime.Now.Month, DateTime.Now.Day, 12, 0, 0)

            BddMod.Get_DirectionTypeCombo(Me.CB_Direction, GesFine.Const_TableSQLSens, True, bGlobalInProgress)

            ' Focus goes to the first empty required choice, in the order security, account, kind.
            If Me.strTransactionInput.iIdSecurity = 0 Then
                Me.CB_Security.Select()
            ElseIf Me.strTransactionInput.iIdAccount = 0 Then
                Me.CB_Account.Select()
            Else
                Me.CB_Kind.Select()
            End If

            ' Set height
            Dim iSplitSize As Integer = Me.SplitContainer1.SplitterDistance
            ' Resizing the form can move the splitter, so the distance saved just above is
            ' restored after the height grows by LastDataSplitScale.
            Me.Size = New Size(Me.iWidthFormInitMin, Me.iHeightFormInitMin + BddMod.LastDataSplitScale)
            Me.SplitContainer1.SplitterDistance = iSplitSize

            ' Set Label
            Me.L_LastData.Height = BddMod.LastDataHeightScale
            ' Places the last-entry label inside the extra height reserved above. It shows the
            ' "none" text until the first insert succeeds.
            Me.L_LastData.Location = New Point(Me.L_LastData.Location.X, BddMod.LastDataLocationScale)

            Me.L_LastData.Text = oRM.GetString(GesFine.Const_NoneInput)

            ' The dialog is brought above other windows while it opens, and Form_Shown clears
            ' TopMost once it is visible.
            Me.TopMost = True
            ' Blocks until the dialog closes, and Ok_Click may insert several records in the
            ' meantime.
            Me.ShowDialog()

            ' Skipped if an exception is raised earlier, which leaves the caller's argument
            ' unchanged.
            strTSOSelected = Me.strTransactionInput

        Catch ex As Exception

            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, GesFine.Const_Error, MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try

    End Sub

    ''' <summary>
    ''' Entry point for editing an existing record. Both ids are expected to be set, because both
    ''' lookups run unconditionally.
    ''' </summary>
    Public Sub Modify(ByRef strTSOSelected As TransactionSecurityOrigin)

        Dim bPositive As Boolean

        Try

            Me.strTransactionInput = strTSOSelected

            strSecurityInfo = BddMod.Get_SecurityData(CType(BddMod.Get_Plugin(GesFine.Const_PluginQuote, True).ReturnControlOfItems, TreeView), Me.strTransactionInput.iIdSecurity)
            strAccountInfo = BddMod.Get_AccountData(Me.strTransactionInput.iIdAccount)

            Subscribe_Events()
            Set_Language(Me)
            Set_Ui(Me)

            BddMod.Get_AccountCombo(Me.CB_Account, GesFine.Const_TableSQLCompte, True, Me.strTransactionInput.iIdAccount, True, True, False, bGlobalInProgress, False)
            BddMod.Get_SecurityAllCombo(Me.CB_Security, GesFine.Const_TableSQLTitre, True, Me.strTransactionInput.iIdSecurity, bGlobalInProgress)
            ' The stored kind is preselected, and CB_Kind is disabled further down, so the kind
            ' cannot change during an edit.
            BddMod.Get_TSKindCombo(Me.CB_Kind, GesFine.Const_TableSQLTypeOpe, Me.strTransactionInput.oKind, False, bGlobalInProgress)

            Me.DTP_Date.Value = Me.strTransactionInput.dDate

            ' A Credit status selects the True direction, and any other status leaves bPositive
            ' False.
            Select Case Me.strTransactionInput.oStatus
                Case BddMod.TSStatus.Credit : bPositive = True
                Case BddMod.TSStatus.Debit : bPositive = False
            End Select

            BddMod.Get_DirectionTypeCombo(Me.CB_Direction, GesFine.Const_TableSQLSens, bPositive, bGlobalInProgress)

            Me.NUD_NbSecurity.Value = Me.strTransactionInput.dcNb
            Me.TB_Notes.Text = Me.strTransactionInput.stNoteDecrypted

            Me.CB_Kind.Enabled = False

            ' Modify mode hides the last-entry label and uses the base size, matching the smaller
            ' MinimumSize set in Form_Load.
            Me.L_LastData.Visible = False
            Me.Size = New Size(Me.iWidthFormInitMin, Me.iHeightFormInitMin)

            Me.Cancel.Select()

            Me.TopMost = True
            Me.ShowDialog()

            strTSOSelected = Me.strTransactionInput

        Catch ex As Exception

            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, GesFine.Const_Error, MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try

    End Sub

    ''' <summary>
    ''' Attaches every handler, but only while the form has not yet been created, so the handlers
    ''' are attached on the first call only.
    ''' </summary>
    Private Sub Subscribe_Events()

        Try

            If Not Me.Created Then

                AddHandler Me.Load, AddressOf Form_Load
                AddHandler Me.Shown, AddressOf Form_Shown
                AddHandler Me.FormClosing, AddressOf Form_Closing
                AddHandler Me.FormClosed, AddressOf Form_Closed

                AddHandler OK.Click, AddressOf Ok_Click
                AddHandler Cancel.Click, AddressOf Cancel_Click

                ' SelectedIndexChanged is routed to the handlers named GotFocus, so the cached
                ' security and account details follow each new selection.
                AddHandler CB_Security.SelectedIndexChanged, AddressOf CB_Security_GotFocus
                AddHandler CB_Account.SelectedIndexChanged, AddressOf CB_Account_GotFocus

                AddHandler CB_Security.KeyDown, AddressOf CB_Security_KeyDown
                AddHandler CB_Account.KeyDown, AddressOf CB_Account_KeyDown
                AddHandler CB_Kind.KeyDown, AddressOf CB_Kind_KeyDown
                AddHandler DTP_Date.KeyPress, AddressOf DTP_Date_KeyPress
                AddHandler CB_Direction.KeyDown, AddressOf CB_Direction_KeyDown
                AddHandler NUD_NbSecurity.ValueChanged, AddressOf NUD_NbSecurity_ValueChanged
                AddHandler NUD_NbSecurity.KeyPress, AddressOf NUD_NbSecurity_KeyPress
                AddHandler NUD_NbSecurity.KeyDown, AddressOf NUD_NbSecurity_KeyDown
                AddHandler NUD_NbSecurity.Enter, AddressOf NUD_NbSecurity_GotFocus

            End If

        Catch ex As Exception

            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, GesFine.Const_Error, MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try

    End Sub

    ''' <summary>
    ''' Sets the captions for the mode in eFormType. Add and AddFromDropDown share the create
    ''' captions. Any exception is swallowed and False is returned, and both callers ignore the
    ''' result.
    ''' </summary>
    Private Function Set_Language(ByVal Instance As F_TSOAddDelShare) As Boolean

        Try

            Select Case Instance.eFormType

                Case BddMod.FormType.Add, BddMod.FormType.AddFromDropDown

                    Instance.Text = oRM.GetString(GesFine.Const_TSOTitleCreate)

                    Instance.OK.Text = GesFine.Const_And & oRM.GetString(GesFine.Const_Validate)
                    Instance.Cancel.Text = GesFine.Const_And & oRM.GetString(GesFine.Const_Quit)

                    Instance.L_Last.Text = oRM.GetString(GesFine.Const_TipStartTSO)

                Case BddMod.FormType.Modify

                    Instance.Text = oRM.GetString(GesFine.Const_TSOTitleModify)

                    Instance.OK.Text = GesFine.Const_And & oRM.GetString(GesFine.Const_Modify)
                    Instance.Cancel.Text = GesFine.Const_And & oRM.GetString(GesFine.Const_Cancel)

                    Instance.L_Last.Text = String.Empty

            End Select

            Instance.L_Security.Text = oRM.GetString(GesFine.Const_Security)
            Instance.L_Account.Text = oRM.GetString(GesFine.Const_Account)

            Instance.L_Kind.Text = oRM.GetString(GesFine.Const_TypeOpeSecurity)
            Instance.L_Date.Text = oRM.GetString(GesFine.Const_Date)
            Instance.L_Direction.Text = oRM.GetString(GesFine.Const_Direction)
            Instance.L_NbSecurity.Text = oRM.GetString(GesFine.Const_NbSecurity)

            Instance.L_Notes.Text = oRM.GetString(GesFine.Const_Note)

            Return True

        Catch ex As Exception

            Return False

        End Try

    End Function

    ''' <summary>
    ''' Applies the icon, main font and scaling, and makes the input controls bold. Like
    ''' Set_Language, it returns False on any exception.
    ''' </summary>
    Private Function Set_Ui(ByVal Instance As F_TSOAddDelShare) As Boolean

        Try

            Instance.Icon = oIconLogoGesFine
            Instance.Font = BddMod.oFontMain

            Set_ScalePanel(Instance, Instance.Controls, Nothing)
            ' Scales the form from the 500 by 360 base size and passes the two size fields in,
            ' which Add, Modify and Form_Load use for sizing afterwards.
            Set_ScaleVariableForm(Instance, 500, 360, Instance.iWidthFormInitMin, Instance.iHeightFormInitMin)

            Instance.CB_Security.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            Instance.CB_Account.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            Instance.CB_Kind.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            Instance.DTP_Date.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            Instance.CB_Direction.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            Instance.NUD_NbSecurity.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))

            ' The last-entry label uses the main font one point smaller and without bold.
            Instance.L_LastData.Font = New Font(oFontMain.Name, oFontMain.Size - 1, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Regular))

            Me.DTP_Date.Format = DateTimePickerFormat.Custom
            ' The picker shows both date and time in the regional format, two spaces apart. The
            ' shortage messages reuse this format.
            Me.DTP_Date.CustomFormat = CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern & SpaceEx(2) & CultureInfo.CurrentCulture.DateTimeFormat.ShortTimePattern

            Return True

        Catch ex As Exception

            Return False

        End Try

    End Function

    ''' <summary>
    ''' MinimumSize matches the size set by Add or Modify, so the user cannot shrink the dialog
    ''' below its opening size.
    ''' </summary>
    Private Sub Form_Load(ByVal sender As Object, ByVal e As System.EventArgs)

        Try

            If Me.eFormType = BddMod.FormType.Modify Then
                Me.MinimumSize = New Size(Me.iWidthFormInitMin, Me.iHeightFormInitMin)
            Else
                Me.MinimumSize = New Size(Me.iWidthFormInitMin, Me.iHeightFormInitMin + BddMod.LastDataSplitScale)
            End If

            Me.HelpProvider.HelpNamespace = BddMod.GetXml_KeyString(BddMod.XmlDocReference, GesFine.XML__UserGuideAddModifyShareTransactionOrigin, String.Empty)

            ' Calls the main module's EndHistory routine with True. Ok_Click calls AddHistory when
            ' it starts and this routine when it finishes.
            Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, GesFine.Const_MainDll), GesFine.Const_MainModule, GesFine.Const_Sub_EndHistory, New Object() {True})

        Catch ex As Exception

            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, GesFine.Const_Error, MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try

    End Sub

    Private Sub Form_Shown(ByVal sender As Object, ByVal e As System.EventArgs)

        ' TopMost is only needed while the dialog opens, so it is cleared once the form is
        ' visible.
        Me.TopMost = False

    End Sub

    Private Sub Form_Closing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)

        ' CloseFormTopMost runs with True here and with False in Form_Closed, once at each stage
        ' of closing.
        CloseFormTopMost(sender, Me.oHandleParent, True)

    End Sub

    Private Sub Form_Closed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)

        Try

            CloseFormTopMost(sender, Me.oHandleParent, False)

            ' Removes the tables named in the four combo filler calls. DataTableCollection.Item
            ' returns Nothing for a missing name, but Remove throws for one, hence each check.
            If oDataSetMain IsNot Nothing Then
                If oDataSetMain.Tables.Item(GesFine.Const_TableSQLCompte) IsNot Nothing Then oDataSetMain.Tables.Remove(GesFine.Const_TableSQLCompte)
                If oDataSetMain.Tables.Item(GesFine.Const_TableSQLTitre) IsNot Nothing Then oDataSetMain.Tables.Remove(GesFine.Const_TableSQLTitre)
                If oDataSetMain.Tables.Item(GesFine.Const_TableSQLTypeOpe) IsNot Nothing Then oDataSetMain.Tables.Remove(GesFine.Const_TableSQLTypeOpe)
                If oDataSetMain.Tables.Item(GesFine.Const_TableSQLSens) IsNot Nothing Then oDataSetMain.Tables.Remove(GesFine.Const_TableSQLSens)
            End If

            ' Only Add mode is decided here: True when at least one insert succeeded. Modify sets
            ' the flag itself before closing.
            If Me.eFormType = BddMod.FormType.Add Then

                If Me.bFirstLoad Then
                    Me.strTransactionInput.bNeedUpdateData = True
                Else
                    Me.strTransactionInput.bNeedUpdateData = False
                End If

            End If

        Catch ex As Exception

            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, GesFine.Const_Error, MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try

    End Sub

#Region " Events "

    ''' <summary>
    ''' Validates the input, checks the quantity against the figure from BddMod, then inserts or
    ''' updates. The checks run in order: payment default, required fields, kind match, quantity.
    ''' The first failing check shows its message and skips the rest.
    ''' </summary>
    Public Sub Ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try

            Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, GesFine.Const_MainDll), GesFine.Const_MainModule, GesFine.Const_Sub_AddHistory, New Object() {[oRM].GetString(GesFine.Const_AddingShareTransactionOrigin), True})

            ' The selected account id is converted to text and passed to Get_TSOPaymentDefault.
            Dim strIdTS As String = CType(Me.CB_Account.SelectedValue, Integer).ToString
            Dim iNbPayment As Integer = 0
            Dim oTSPSelected As TSPayment = BddMod.Get_TSOPaymentDefault(strIdTS, iNbPayment)

            ' A default payment other than Cash or None ends the handler. Only Cheque shows a
            ' message, and any other such payment ends it silently.
            If oTSPSelected <> BddMod.TSPayment.Cash AndAlso oTSPSelected <> BddMod.TSPayment.None Then

                Select Case oTSPSelected

                    Case BddMod.TSPayment.Cheque

                        oMsg.ShowDialog([oRM].GetString(GesFine.Const_MsgTSChequeAutoCashCheck), [oRM].GetString(GesFine.Const_Information), MessageBoxButtons.OK, MessageBoxIcon.Information)

                End Select

            ElseIf CType(Me.CB_Account.SelectedValue, Integer) <= 0 OrElse _
               CType(Me.CB_Security.SelectedValue, Integer) <= 0 OrElse _
               CType(Me.CB_Kind.SelectedValue, Integer) <= 0 OrElse _
               Math.Abs(CType(Me.NUD_NbSecurity.Value, Decimal)) <= 0 Then

                oMsg.ShowDialog([oRM].GetString(GesFine.Const_MsgTSRequest), [oRM].GetString(GesFine.Const_Information), MessageBoxButtons.OK, MessageBoxIcon.Information)

            Else

                ' This is the default kind of the security currently selected in CB_Security.
                Dim oTSK As BddMod.TSKind = BddMod.Get_TSOKindDefault(CType(Me.CB_Security.SelectedValue, Integer))

                ' The chosen kind must equal the security's default kind, unless that default is
                ' None. For example, default kind 2 with kind 3 selected shows the category
                ' message.
                If CType(Me.CB_Kind.SelectedValue, Integer) <> CType(oTSK, Integer) AndAlso oTSK <> BddMod.TSKind.None Then

                    oMsg.ShowDialog([oRM].GetString(GesFine.Const_MsgNotEquivalentTypeOpeToCategory), [oRM].GetString(GesFine.Const_Information), MessageBoxButtons.OK, MessageBoxIcon.Information)

                Else

                    Dim strIdDaysel As Integer = CType(Me.CB_Security.SelectedValue, Integer)
                    Dim stridAccountel As Integer = CType(Me.CB_Account.SelectedValue, Integer)

                    Dim dtTSDate As Date = Me.DTP_Date.Value

                    Dim dbCash As Decimal
                    Dim bCashMayBeNegative As Boolean = True
                    Dim bChangeAuto As Boolean = False
                    Dim dbTotalTransaction As Decimal = 0
                    Dim dbTotalDividend As Decimal = 0
                    Dim dbTotalTaxe As Decimal = 0
                    Dim dicListDateValue As Dictionary(Of Date, Decimal) = Nothing

                    ' Fills dbCash and the three totals for the security, account and date through
                    ' its arguments. Only dbCash is read below.
                    BddMod.Get_TSOCalculValueTotal(strIdDaysel, stridAccountel, dtTSDate, bCashMayBeNegative, bChangeAuto, dbCash, dbTotalTransaction, dbTotalDividend, dbTotalTaxe, dicListDateValue)

                    Dim oTss As TSStatus
                    ' The direction combo's True value means Credit, and False means Debit.
                    If CType(Me.CB_Direction.SelectedValue, Boolean) Then
                        oTss = BddMod.TSStatus.Credit
                    Else
                        oTss = BddMod.TSStatus.Debit
                    End If

                    ' Checks per direction and mode. Debit Add needs dbCash > 0. Debit Modify and
                    ' Credit Add need dbCash - qty > 0. Credit Modify first adds back the record's
                    ' old quantity. For example, Credit Add with dbCash 10 passes at qty 4 (10 - 4
                    ' = 6) but fails at qty 10 (0 is not above 0).
                    If (oTss = BddMod.TSStatus.Debit AndAlso Me.eFormType = BddMod.FormType.Add AndAlso dbCash > 0) OrElse _
                       (oTss = BddMod.TSStatus.Debit AndAlso Me.eFormType = BddMod.FormType.Modify AndAlso dbCash - Math.Abs(Me.NUD_NbSecurity.Value) > 0) OrElse _
                       (oTss = BddMod.TSStatus.Credit AndAlso Me.eFormType = BddMod.FormType.Add AndAlso dbCash - Math.Abs(Me.NUD_NbSecurity.Value) > 0) OrElse _
                       (oTss = BddMod.TSStatus.Credit AndAlso Me.eFormType = BddMod.FormType.Modify AndAlso dbCash + Me.strTransactionInput.dcNb - Math.Abs(Me.NUD_NbSecurity.Value) > 0) Then

                        Select Case Me.eFormType

                            Case BddMod.FormType.Add

                                Me.strTransactionInput.iIdSecurity = CType(Me.CB_Security.SelectedValue, Integer)
                                Me.strTransactionInput.iIdAccount = CType(Me.CB_Account.SelectedValue, Integer)
                                Me.strTransactionInput.oStatus = oTss
                                Me.strTransactionInput.oKind = CType(Me.CB_Kind.SelectedValue, BddMod.TSKind)
                                ' New records always get the Cash payment, and the quantity is
                                ' stored as a positive number whatever the direction.
                                Me.strTransactionInput.oTSPayment = BddMod.TSPayment.Cash
                                Me.strTransactionInput.dDate = Me.DTP_Date.Value
                                Me.strTransactionInput.dcNb = Math.Abs(Me.NUD_NbSecurity.Value)

                                Me.strTransactionInput.stNoteDecrypted = Me.TB_Notes.Text.Trim

                                ' An empty request string skips the insert without any message.
                                Dim strRequest As String = BddMod.Add_SecurityTransactionOrigin(Me.strTransactionInput, False)
                                Dim stError As String = String.Empty

                                If strRequest <> String.Empty Then
                                    If BddMod.ExecuteSQLNonQuery(strRequest, BddMod.oConnection, True, False, True, Nothing, stError) Then

                                        Me.bFirstLoad = True

                                        ' Add position to DataSet
                                        Dim iIdOperation As Integer = BddMod.Get_IdMaxTableNoInDataset(GesFine.Const_TableSQLTransactionSecuriteOrigine, {Me.strTransactionInput.iIdSecurity, Me.strTransactionInput.iIdAccount}, {GesFine.Const_AttributeIdtitre, GesFine.Const_AttributeCompTSO}, GesFine.Const_IdTso, BddMod.oConnection, BddMod.oDataSetMain)

                                        If Me.strTransactionInput.stNoteDecrypted <> String.Empty Then
                                            ' The decrypted note is cached in TsNoteTmp under the
                                            ' new id and accepted at once, so it is not left as a
                                            ' pending change.
                                            BddMod.oDataSetMain.Tables.Item(GesFine.Const_TableTsNoteTmp).Rows.Add(iIdOperation, Me.strTransactionInput.iIdAccount, Me.strTransactionInput.stNoteDecrypted)
                                            BddMod.oDataSetMain.Tables.Item(GesFine.Const_TableTsNoteTmp).AcceptChanges()
                                        End If

                                        Dim strLastData As String
                                        If Me.strTransactionInput.oStatus = BddMod.TSStatus.Credit Then
                                            ' The text is built from the cached security and
                                            ' account details, which the selection handlers keep
                                            ' in step with the combos.
                                            strLastData = String.Format(oRM.GetString(GesFine.Const_LastDataTSBuy), Me.strTransactionInput.dcNb, Me.strSecurityInfo.stName, Me.strAccountInfo.stNameDecrypted)
                                        Else
                                            strLastData = String.Format(oRM.GetString(GesFine.Const_LastDataTSSale), Me.strTransactionInput.dcNb, Me.strSecurityInfo.stName, Me.strAccountInfo.stNameDecrypted)
                                        End If

                                        Me.L_LastData.Text = strLastData
                                        Presentation_LastDataAdd(Me.L_LastData)

                                        ' Only the quantity and note are cleared, and focus moves
                                        ' to the date. Security, account, kind and direction stay
                                        ' selected for the next entry.
                                        Me.NUD_NbSecurity.Value = 0
                                        Me.TB_Notes.Text = String.Empty

                                        Me.DTP_Date.Select()

                                    Else
                                        oMsg.ShowDialog(oRM.GetString(GesFine.Const_ErrorSQL) & Environment.NewLine & Environment.NewLine & stError, GesFine.Const_ErrorExecuteSQL, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    End If
                                End If

                            Case BddMod.FormType.Modify

                                Me.strTransactionInput.iIdSecurity = CType(Me.CB_Security.SelectedValue, Integer)

                                Dim oNote As EncryptData
                                Dim stNote As String
                                Dim stParamValue As Object

                                ' Stays DBNull when the note is empty, and is then written to the
                                ' cached note row.
                                stParamValue = DBNull.Value

                                If Me.TB_Notes.Text.Trim <> String.Empty Then

                                    ' The note is encrypted with an EncryptData built from the
                                    ' selected account id and quoted as an SQL literal. An empty
                                    ' note writes Const_DBNull instead.
                                    oNote = New EncryptData(Get_StringId(0, Integer.MaxValue), Get_StringId(CType(Me.CB_Account.SelectedValue, Integer), Integer.MaxValue))

                                    stNote = "'" & oNote.EncryptData(Me.TB_Notes.Text.Trim) & "'"
                                    stParamValue = Me.TB_Notes.Text.Trim

                                Else
                                    stNote = GesFine.Const_DBNull
                                End If

                                ' Builds the update by concatenation. Numbers are written in the
                                ' invariant culture, the date goes through FormatDate_TimeToBdd,
                                ' and the row is marked not deleted. It targets the row whose id
                                ' is iIdTSO. CType converts the status enum to its numeric value
                                ' as text.
                                Dim strRequest As String = GesFine.Const_update & GesFine.Const_Space & GesFine.Const_TableSQLTransactionSecuriteOrigine & GesFine.Const_Space & _
                                                            GesFine.Const_Set & GesFine.Const_Space & _
                                                            GesFine.Const_AttributeIdtitre & GesFine.Const_EqualParameter & CType(Me.CB_Security.SelectedValue, Integer).ToString & GesFine.Const_Comma & GesFine.Const_Space & _
                                                            GesFine.Const_AttributeCompTSO & GesFine.Const_EqualParameter & CType(Me.CB_Account.SelectedValue, Integer).ToString & GesFine.Const_Comma & GesFine.Const_Space & _
                                                            GesFine.Const_AttributeStatutTSO & GesFine.Const_EqualParameter & CType(oTss, String) & GesFine.Const_Comma & GesFine.Const_Space & _
                                                            GesFine.Const_AttributePrelTSO & GesFine.Const_EqualParameter & 1 & GesFine.Const_Comma & GesFine.Const_Space & _
                                                            GesFine.Const_AttributeDateTSO & GesFine.Const_EqualStringParameter & BddMod.FormatDate_TimeToBdd(Me.DTP_Date.Value) & GesFine.Const_StringParameter & GesFine.Const_Comma & GesFine.Const_Space & _
                                                            GesFine.Const_AttributeNbTSO & GesFine.Const_EqualParameter & Math.Abs(Me.NUD_NbSecurity.Value).ToString(CultureInfo.InvariantCulture) & GesFine.Const_Comma & GesFine.Const_Space & _
                                                            GesFine.Const_AttributeModTSO & GesFine.Const_EqualParameter & CType(Me.CB_Kind.SelectedValue, Integer).ToString & GesFine.Const_Comma & GesFine.Const_Space & _
                                                            GesFine.Const_AttributeNoteTSO & GesFine.Const_EqualParameter & stNote & GesFine.Const_Comma & GesFine.Const_Space & _
                                                            GesFine.Const_AttributeDelTSO & GesFine.Const_EqualParameter & BddMod.Get_BoolToSQL(False) & GesFine.Const_Space & _
                                                            GesFine.Const_Where & GesFine.Const_AttributeIdtso & GesFine.Const_EqualParameter & Me.strTransactionInput.iIdTSO & GesFine.Const_EndLine

                                Dim stError As String = String.Empty
                                If BddMod.ExecuteSQLNonQuery(strRequest, BddMod.oConnection, True, False, True, Nothing, stError) Then

                                    ' Modify position to DataSet for note only because main DS row already updated
                                    ' See render viewer
                                    If Me.TB_Notes.Text.Trim <> Me.strTransactionInput.stNoteDecrypted Then

                                        If Me.strTransactionInput.stNoteDecrypted = String.Empty Then
                                            BddMod.oDataSetMain.Tables.Item(GesFine.Const_TableTsNoteTmp).Rows.Add(Me.strTransactionInput.iIdTSO, CType(Me.CB_Account.SelectedValue, Integer), Me.TB_Notes.Text.Trim)
                                            BddMod.oDataSetMain.Tables.Item(GesFine.Const_TableTsNoteTmp).AcceptChanges()
                                        Else

                                            If Me.TB_Notes.Text.Trim <> String.Empty Then
                                                Dim oRow As DataRow = BddMod.oDataSetMain.Tables.Item(GesFine.Const_TableTsNoteTmp).Rows.Find(Me.strTransactionInput.iIdTSO)
                                                oRow.BeginEdit()
                                                oRow.Item(GesFine.Const_AttributeCompTSO) = CType(Me.CB_Account.SelectedValue, Integer)
                                                oRow.Item(GesFine.Const_AttributeNoteTSO) = stParamValue
                                                oRow.EndEdit()
                                                oRow.AcceptChanges()
                                            Else
                                                BddMod.oDataSetMain.Tables.Item(GesFine.Const_TableTsNoteTmp).Rows.Find(Me.strTransactionInput.iIdTSO).Delete()
                                                BddMod.oDataSetMain.Tables.Item(GesFine.Const_TableTsNoteTmp).AcceptChanges()
                                            End If

                                        End If

                                    End If

                                    ' Tells the caller to reload, then closes. This differs from
                                    ' Add mode, which stays open.
                                    Me.strTransactionInput.bNeedUpdateData = True
                                    Me.Close()
                                Else
                                    oMsg.ShowDialog(oRM.GetString(GesFine.Const_ErrorSQL) & Environment.NewLine & Environment.NewLine & stError, GesFine.Const_ErrorExecuteSQL, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                End If

                        End Select

                    ElseIf oTss = BddMod.TSStatus.Debit Then

                        oMsg.ShowDialog(String.Format(oRM.GetString(GesFine.Const_MsgTSNotEnoughCashTheDate), Me.DTP_Date.Value.ToString(Me.DTP_Date.CustomFormat)), [oRM].GetString(GesFine.Const_Information), MessageBoxButtons.OK, MessageBoxIcon.Information)

                    ElseIf Me.eFormType = BddMod.FormType.Add Then

                        oMsg.ShowDialog(String.Format(oRM.GetString(GesFine.Const_MsgTSNotEnoughCashTheDateWithThisOne), Me.DTP_Date.Value.ToString(Me.DTP_Date.CustomFormat), dbCash), [oRM].GetString(GesFine.Const_Information), MessageBoxButtons.OK, MessageBoxIcon.Information)

                    Else

                        oMsg.ShowDialog(String.Format(oRM.GetString(GesFine.Const_MsgTSNotEnoughCashTheDateWithThisOne), Me.DTP_Date.Value.ToString(Me.DTP_Date.CustomFormat), dbCash + Me.strTransactionInput.dcNb), [oRM].GetString(GesFine.Const_Information), MessageBoxButtons.OK, MessageBoxIcon.Information)

                    End If

                End If

            End If

            ' Reached only when no exception was raised, which closes the history entry opened at
            ' the start.
            Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, GesFine.Const_MainDll), GesFine.Const_MainModule, GesFine.Const_Sub_EndHistory, New Object() {True})

        Catch ex As Exception

            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, GesFine.Const_Error, MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try

    End Sub

    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try

            Me.Close()

        Catch ex As Exception

            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, GesFine.Const_Error, MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try

    End Sub

    ''' <summary>
    ''' Refreshes strSecurityInfo for the newly selected security, except while bGlobalInProgress is
    ''' set.
    ''' </summary>
    Private Sub CB_Security_GotFocus(ByVal sender As Object, ByVal e As EventArgs)

        Try

            If Not bGlobalInProgress Then
                Me.strSecurityInfo = BddMod.Get_SecurityData(CType(BddMod.Get_Plugin(GesFine.Const_PluginQuote, True).ReturnControlOfItems, TreeView), CType(Me.CB_Security.SelectedValue, Integer))
            End If

        Catch ex As Exception

            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, GesFine.Const_Error, MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try

    End Sub

    Private Sub CB_Security_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)

        ' Lets Enter move to the next field, like the other KeyDown and KeyPress handlers below.
        BddMod.CB_KeyEnterToTab(e)

    End Sub

    Private Sub CB_Account_GotFocus(ByVal sender As Object, ByVal e As EventArgs)

        Try

            ' Same rule as the security handler: no lookup while bGlobalInProgress is set.
            If Not bGlobalInProgress Then
                Me.strAccountInfo = BddMod.Get_AccountData(CType(Me.CB_Account.SelectedValue, Integer))
            End If

        Catch ex As Exception

            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, GesFine.Const_Error, MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try

    End Sub

    Private Sub CB_Account_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)

        BddMod.CB_KeyEnterToTab(e)

    End Sub

    Private Sub DTP_Date_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)

        BddMod.TB_KeyEnterToTab(e)

    End Sub

    Private Sub CB_Kind_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)

        BddMod.CB_KeyEnterToTab(e)

    End Sub

    Private Sub CB_Direction_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)

        BddMod.CB_KeyEnterToTab(e)

    End Sub

    Private Sub NUD_NbSecurity_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' Formats the quantity with the cached security's maximum decimals and a 0 minimum. In Add
        ' mode with no security chosen, the cache still holds its default.
        BddMod.NUD_Format_Transaction(Me.NUD_NbSecurity, strSecurityInfo.iDecimalMaxSecurity, 0, bGlobalInProgress)

    End Sub

    Private Sub NUD_NbSecurity_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        ' Handles the decimal separator key in the quantity box.
        BddMod.NUD_KeyDecimalSeparator(sender, e)

    End Sub

    Private Sub NUD_NbSecurity_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)

        BddMod.NUD_KeyEnterToTab(e)

    End Sub

    Private Sub NUD_NbSecurity_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Always passes FormType.Add, whatever mode the dialog is in.
        BddMod.NUD_Select(Me.NUD_NbSecurity, BddMod.FormType.Add)

    End Sub

#End Region

End Class
