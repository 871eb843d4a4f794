' Shows a modal dialog that records a transfer of one security from a source account to a
' destination account as a pair of origin records linked to each other. The caller sets eFormType,
' then calls Add or Modify with a record passed ByRef. Those methods attach handlers, fill the
' combos, show the dialog and copy the working record back, so the caller reads bNeedUpdateData
' afterwards. OK_Click validates the selection and then does one of two things: it inserts both
' records and links them, or it rewrites both existing records, creating the missing partner when
' the link does not resolve. It also keeps the in-memory note table of oDataSetMain in step with
' the stored notes.
Option Explicit On
Option Strict On

Imports GesFineBdd.BddMod
Imports GesFineClass

''' <summary>
''' Add and Modify both read eFormType, which must be set before either is called. The title and the
''' OK branch are chosen from it. Any value other than FormAdd or FormModify leaves the title unset
''' and makes OK only flag the record and close.
''' </summary>
Public Class F_TSOTransfers

#Region "Variable and Enumeration Declaration - Constructor"
    ''' <summary>
    ''' Window size computed by Form_SetResize. Add and Modify apply it, and Form_Load uses it as
    ''' the minimum size, so Form_SetResize has to run before either use.
    ''' </summary>
    Dim iFormSizeX As Integer
    Dim iFormSizeY As Integer
    ''' <summary>
    ''' Working copy of the caller's record. OK_Click overwrites its fields while building the two
    ''' sides, and Add and Modify hand it back to the caller after the dialog closes.
    ''' </summary>
    Dim strTSOSelected As TransactionSecurityOrigin
    ''' <summary>
    ''' Account on the other side of the link. It is filled only in Modify when the record has an
    ''' account link; otherwise it keeps the instance made in the constructor.
    ''' </summary>
    Dim oAccountHolderOut As AccountHolder
    Public eFormType As FormType
    ''' <summary>
    ''' Handle passed to CloseFormTopMost both while the form is closing and after it has closed.
    ''' </summary>
    Public oHandleParent As IntPtr

    ' *** CONSTRUCTOR
    Public Sub New()
        ' Created before anything else so Modify can read its iIdAccount even when no linked
        ' transaction is loaded.
        oAccountHolderOut = New AccountHolder
        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' Aggiungere il codice di inizializzazione in InitializeComponent.

    End Sub

    ' *** FORM SET
    Public Sub Add(ByRef strTSOSelected As TransactionSecurityOrigin)
        Try
            ' Stored before the combos are filled because the security combo and the default kind
            ' both read iIdSecurity from it.
            Me.strTSOSelected = strTSOSelected
            Form_Events_Set()
            Form_SetFormText(Me)
            Form_SetResize(Me)
            ' Both account combos start with no preselected account (id 0), unlike Modify, which
            ' preselects the two sides.
            Get_AccountCombo(CB_AccountOut, TB_AccountOut, True, 0, True, True, False, bGlobalInProgress, False)
            Get_AccountCombo(CB_AccountIn, TB_AccountIn, True, 0, True, True, False, bGlobalInProgress, False)
            Get_SecurityAllCombo(CB_Security, TB_Security, True, Me.strTSOSelected.iIdSecurity, bGlobalInProgress)
            ' The kind combo preselects the kind already in use for this security as returned by
            ' Get_TSOKindDefault; OK_Click checks against the same function.
            Get_TSKindCombo(CB_Kind, TB_Kind, Get_TSOKindDefault(Me.strTSOSelected.iIdSecurity), True, bGlobalInProgress)

            CB_AccountOut.Select()

            ' Uses the size computed by Form_SetResize a few lines above.
            Me.Size = New System.Drawing.Size(iFormSizeX, iFormSizeY)
            ' TopMost is raised only until the form is shown; Form_AfterShown clears it.
            Me.TopMost = True
            Me.ShowDialog()
            ' Runs after the modal dialog returns, so the caller receives the record as OK_Click
            ' or Cancel_Click left it, including bNeedUpdateData.
            strTSOSelected = Me.strTSOSelected
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, TB_MsgTitleErrorWrite, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Public Sub Modify(ByRef strTSOSelected As TransactionSecurityOrigin)
        Try
            Me.strTSOSelected = strTSOSelected
            Form_Events_Set()
            Form_SetFormText(Me)
            Form_SetResize(Me)
            ' Only an account-linked record with a positive link id has a partner to load;
            ' otherwise oAccountHolderOut keeps the empty holder from the constructor.
            If Me.strTSOSelected.oKindLink = TSOLinkType.AccountLink AndAlso Me.strTSOSelected.iIdLinkTransaction > 0 Then
                Me.oAccountHolderOut = Get_AccountFromIdTransaction(Me.strTSOSelected.iIdLinkTransaction, TCorTCPorTSO.TSO, False)
            End If

            ' A record in AccountWaitingTransfers is the source side, so its own account fills the
            ' Out combo and the partner's account fills In. Any other status is treated as the
            ' destination side and the two are swapped. Example: editing the destination record of
            ' account 7, linked to a source on account 3, puts 3 in Out and 7 in In.
            If CInt(Me.strTSOSelected.oStatus) = TSStatus.AccountWaitingTransfers Then
                Get_AccountCombo(CB_AccountOut, TB_AccountOut, False, Me.strTSOSelected.iIdAccount, True, True, False, bGlobalInProgress, False)
                Get_AccountCombo(CB_AccountIn, TB_AccountIn, False, Me.oAccountHolderOut.iIdAccount, True, True, False, bGlobalInProgress, False)
            Else
                Get_AccountCombo(CB_AccountOut, TB_AccountOut, False, Me.oAccountHolderOut.iIdAccount, True, True, False, bGlobalInProgress, False)
                Get_AccountCombo(CB_AccountIn, TB_AccountIn, False, Me.strTSOSelected.iIdAccount, True, True, False, bGlobalInProgress, False)
            End If

            Get_SecurityAllCombo(CB_Security, TB_Security, False, Me.strTSOSelected.iIdSecurity, bGlobalInProgress)
            Get_TSKindCombo(CB_Kind, TB_Kind, Me.strTSOSelected.oKind, False, bGlobalInProgress)

            ' Controls set Value
            DTP_Date.Value = Me.strTSOSelected.dDate
            TB_Notes.Text = Me.strTSOSelected.stNoteDecrypted

            ' Kind cannot be changed when editing; OK_Click still checks it against the default
            ' kind of whichever security is selected.
            CB_Kind.Enabled = False
            Cancel.Select()

            Me.Size = New System.Drawing.Size(iFormSizeX, iFormSizeY)
            Me.TopMost = True
            Me.ShowDialog()
            strTSOSelected = Me.strTSOSelected
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, TB_MsgTitleErrorWrite, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

#End Region

#Region "Form Set"

    ' *** FORM EVENTS SET
    Private Sub Form_Events_Set()
        Try
            ' Handlers are attached only while the window has not yet been created, so calling Add
            ' or Modify on an instance whose window already exists does not attach them twice.
            If Me.Created = False Then
                AddHandler Me.Load, AddressOf Form_Load
                AddHandler Me.Shown, AddressOf Form_AfterShown
                AddHandler Me.FormClosing, AddressOf Form_FormClosing
                AddHandler Me.FormClosed, AddressOf Form_FormClosed
                AddHandler Me.OK.Click, AddressOf OK_Click
                AddHandler Me.Cancel.Click, AddressOf Cancel_Click
                AddHandler Me.CB_AccountOut.KeyDown, AddressOf CB_AccountOut_KeyDown
                AddHandler Me.CB_AccountIn.KeyDown, AddressOf CB_AccountIn_KeyDown
                AddHandler Me.CB_Security.KeyDown, AddressOf CB_Security_KeyDown
                AddHandler Me.DTP_Date.KeyPress, AddressOf DTP_Date_KeyPress
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, TB_MsgTitleErrorWrite, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ' *** FORM TEXT AND TRANSLATION
    Private Function Form_SetFormText(ByVal oThisForm As F_TSOTransfers) As Boolean
        Try
            ' Only the title depends on eFormType. Any error is swallowed and reported only
            ' through the return value, which Add and Modify do not check.
            Select Case eFormType
                Case FormType.FormAdd
                    oThisForm.Text = oRM.GetString("FTSOTransfers_Text1")
                Case FormType.FormModify
                    oThisForm.Text = oRM.GetString("FTSOTransfers_Text2")
            End Select
            oThisForm.L_AccountOut.Text = oRM.GetString("FTB_AccountOut")
            oThisForm.L_AccountIn.Text = oRM.GetString("FTB_AccountIn")
            oThisForm.L_Security.Text = oRM.GetString("Security")
            oThisForm.L_Kind.Text = oRM.GetString("FTB_TSO_Transfers")
            oThisForm.L_Date.Text = oRM.GetString("FTB_Date")
            oThisForm.L_Notes.Text = oRM.GetString("FTB_Note")
            oThisForm.OK.Text = TB_PS & oRM.GetString("Confirm")
            oThisForm.Cancel.Text = TB_PS & oRM.GetString("Cancel")
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ' *** FORM RESIZE AND FONT
    Private Function Form_SetResize(ByVal oThisForm As F_TSOTransfers) As Boolean
        Try
            ' *** Form Icon
            oThisForm.Icon = oIconLogoGesFine

            ' *** Form Standard Font
            oThisForm.Font = oFontMain
            ' Controls are scaled before the form size is computed and the bold fonts are applied.
            Set_ScalePanel(oThisForm, oThisForm.Controls, Nothing)

            ' *** Form Size
            Set_ScaleVariableForm(oThisForm, 500, 330, iFormSizeX, iFormSizeY)

            ' *** Controls Font
            oThisForm.CB_AccountOut.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            ' Like the account-out combo above it, each selector gets the main font with bold
            ' added to whatever style that font already has.
            oThisForm.CB_AccountIn.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            oThisForm.CB_Security.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            oThisForm.CB_Kind.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            oThisForm.DTP_Date.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

#End Region

#Region "Form Events"

    ' *** FORM LOAD
    Private Sub Form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The minimum size equals the computed initial size, so the user can enlarge the form but
        ' not shrink it below that.
        Try
            ' *** Calc and set minimum size of form
            Me.MinimumSize = New Size(iFormSizeX, iFormSizeY)


            ' *** Help path
            HelpProvider.HelpNamespace = GetXml_KeyString(XmlDocReference, "FTSOTransfers_HelpFile", String.Empty)
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, TB_MsgTitleErrorWrite, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ' *** FORM AFTER SHOW (After Load Event)
    Private Sub Form_AfterShown(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' TopMost is cleared once the form is visible, so the dialog stops staying above other
        ' windows.
        Me.TopMost = False
    End Sub

    ' *** FORM IS CLOSING
    Private Sub Form_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs)
        ' CloseFormTopMost runs twice with the parent handle: with True here while closing, and
        ' with False in Form_FormClosed.
        CloseFormTopMost(sender, oHandleParent, True)
    End Sub

    ' *** FORM IS CLOSED
    Private Sub Form_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs)
        Try
            CloseFormTopMost(sender, oHandleParent, False)
            ' Drops the helper tables keyed by the same names passed to the combo loaders. Each is
            ' checked first because removing a table by a name the collection lacks raises an
            ' error.
            If Not oDataSetMain Is Nothing Then
                If Not oDataSetMain.Tables(TB_AccountOut) Is Nothing Then
                    oDataSetMain.Tables.Remove(TB_AccountOut)
                End If
                If Not oDataSetMain.Tables(TB_AccountIn) Is Nothing Then
                    oDataSetMain.Tables.Remove(TB_AccountIn)
                End If
                If Not oDataSetMain.Tables(TB_Security) Is Nothing Then
                    oDataSetMain.Tables.Remove(TB_Security)
                End If
                If Not oDataSetMain.Tables(TB_Kind) Is Nothing Then
                    oDataSetMain.Tables.Remove(TB_Kind)
                End If
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, TB_MsgTitleErrorWrite, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

#End Region

#Region "Form Controls Events"

    Private Sub OK_Click(sender As System.Object, e As System.EventArgs)
        Try
            ' Plugin_Stop is invoked through the plugin assembly in the application folder before
            ' any work; the Finally block invokes Plugin_Start.
            Run_SubStaticFromPlugin(System.IO.Path.Combine(My.Application.Info.DirectoryPath, "Plugin.dll"), "Plugin.Main", "Plugin_Stop", New Object() {oRM.GetString("Plugin_Message"), True})

            Dim iIdAcountOut As Integer = CInt(CB_AccountOut.SelectedValue)
            Dim iIdAccountIn As Integer = CInt(CB_AccountIn.SelectedValue)
            ' CInt turns an empty SelectedValue into 0, so this also catches an unselected combo;
            ' every id must be positive.
            If iIdAcountOut <= 0 OrElse iIdAccountIn <= 0 OrElse CInt(CB_Security.SelectedValue) <= 0 Then
                oMsg.ShowDialog(oRM.GetString("Ser_InsertID"), oRM.GetString("SerTitle"), MessageBoxButtons.OK, MessageBoxIcon.Information)
            ElseIf iIdAcountOut = iIdAccountIn Then
                oMsg.ShowDialog(oRM.GetString("FTSOTransfers_MsgSameAccount"), oRM.GetString("SerTitle"), MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                ' The kind is checked against the security selected in the combo. A default of 0
                ' means there is no existing kind, so any kind is accepted.
                Dim eTSOKindExist As TSKind = Get_TSOKindDefault(CInt(CB_Security.SelectedValue))
                If CInt(CB_Kind.SelectedValue) <> CInt(eTSOKindExist) AndAlso eTSOKindExist <> 0 Then
                    oMsg.ShowDialog(oRM.GetString("FTSOTransfers_MsgdifferentKind"), oRM.GetString("SerTitle"), MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    Dim strSQL As String
                    Select Case eFormType
                        Case FormType.FormAdd
                            ' First insert: the source side on the Out account, with status
                            ' AccountWaitingTransfers and link 0 until both ids exist.
                            strTSOSelected.dDate = CDate(DTP_Date.Value).Date
                            strTSOSelected.iIdAccount = iIdAcountOut
                            strTSOSelected.iIdSecurity = CInt(CB_Security.SelectedValue)
                            strTSOSelected.oStatus = TSStatus.AccountWaitingTransfers
                            strTSOSelected.oKind = CType(CInt(CB_Kind.SelectedValue), TSKind)
                            strTSOSelected.oTSPayment = TSPayment.NoPayment
                            strTSOSelected.oKindLink = TSOLinkType.AccountLink
                            strTSOSelected.iIdLinkTransaction = 0
                            strTSOSelected.stNoteDecrypted = TB_Notes.Text.Trim
                            ' The text returned for each side is joined into strSQL and run as one
                            ' batch below.
                            strSQL = Add_SecurityTransactionOrigin(strTSOSelected, False)

                            ' The same record is reused for the destination side: only account,
                            ' status and link change, while date, security, kind and note carry
                            ' over.
                            strTSOSelected.iIdAccount = iIdAccountIn
                            strTSOSelected.oStatus = TSStatus.AccountShare
                            strTSOSelected.iIdLinkTransaction = 0
                            strSQL = strSQL & Environment.NewLine & Add_SecurityTransactionOrigin(strTSOSelected, False)
                            Dim stReturn As String = String.Empty
                            ' If no SQL was produced nothing runs, but the form still flags the
                            ' record and closes below.
                            If strSQL <> String.Empty Then
                                If ExecuteSQLNonQuery(strSQL, oConnection, True, False, True, Nothing, stReturn) = True Then
                                    Dim iIdTSOOUT As Integer
                                    ' The destination row was inserted second, so the highest id
                                    ' for this security and In account is taken as its id, and the
                                    ' source row is taken to be that id minus one. Example: a
                                    ' lookup returning 58 gives row 57 link 58 and row 58 link 57.
                                    iIdTSOOUT = Get_IdMaxTableNoInDataset(TB_TSO_id, New Integer() {strTSOSelected.iIdSecurity, iIdAccountIn}, New String() {TB_TSO_fk_IdSecurity, TB_TSO_fk_IdAccount}, TB_TSO, oConnection, oDataSetMain)
                                    ' Each update also requires the AccountLink link type, so a
                                    ' row at id minus one that is not an account link is left
                                    ' untouched.
                                    strSQL = "UPDATE " & TB_TSO & " SET " & TB_TSO_fk_IdLinkTransaction & FieldSQL_Equal & CStr(iIdTSOOUT) &
                                        " WHERE " & TB_TSO_id & FieldSQL_Equal & CStr(iIdTSOOUT - 1) &
                                        " AND " & TB_TSO_fk_IdLinkType & FieldSQL_Equal & CStr(CInt(TSOLinkType.AccountLink)) & ";"
                                    strSQL = strSQL & Environment.NewLine & "UPDATE " & TB_TSO & " SET " & TB_TSO_fk_IdLinkTransaction & FieldSQL_Equal & CStr(iIdTSOOUT - 1) &
                                        " WHERE " & TB_TSO_id & FieldSQL_Equal & CStr(iIdTSOOUT) &
                                        " AND " & TB_TSO_fk_IdLinkType & FieldSQL_Equal & CStr(CInt(TSOLinkType.AccountLink)) & ";"
                                    ExecuteSQLNonQuery(strSQL, oConnection, True, True, False, Nothing, String.Empty)
                                    ' Cached plaintext notes are added for both rows and accepted
                                    ' at once, so the in-memory table shows no pending changes.
                                    If TB_Notes.Text.Trim <> String.Empty Then
                                        oDataSetMain.Tables(TB_TSONote).Rows.Add(iIdTSOOUT - 1, iIdAcountOut, TB_Notes.Text.Trim)
                                        oDataSetMain.Tables(TB_TSONote).Rows.Add(iIdTSOOUT, iIdAccountIn, TB_Notes.Text.Trim)
                                        oDataSetMain.Tables(TB_TSONote).AcceptChanges()
                                    End If
                                Else
                                    ' On failure the error text from ExecuteSQLNonQuery is shown,
                                    ' and the form still closes with bNeedUpdateData set.
                                    oMsg.ShowDialog(oRM.GetString("Ser_AddError") & Environment.NewLine & Environment.NewLine & stReturn, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                End If
                            End If

                        Case FormType.FormModify
                            strTSOSelected.iIdSecurity = CInt(CB_Security.SelectedValue)

                            Dim _IdTSOOUT As Integer
                            Dim _IdTSOIN As Integer
                            ' Decides which side the edited record is. The other side is its link
                            ' target when that id resolves to a security, or else a newly inserted
                            ' partner.
                            If CInt(Me.strTSOSelected.oStatus) = TSStatus.AccountWaitingTransfers Then
                                _IdTSOOUT = strTSOSelected.iIdTSO
                                ' A linked id that yields no security (id 0 or less) means the
                                ' partner is missing. A destination record is then inserted for
                                ' the In account, and its id is read back as the highest id for
                                ' that security and account.
                                If Get_SecurityFromIdTSO(strTSOSelected.iIdLinkTransaction, True).iIdSecurity <= 0 Then
                                    strTSOSelected.iIdAccount = iIdAccountIn
                                    strTSOSelected.oStatus = TSStatus.AccountShare
                                    strTSOSelected.iIdLinkTransaction = 0
                                    Add_SecurityTransactionOrigin(strTSOSelected, True)
                                    _IdTSOIN = Get_IdMaxTableNoInDataset(TB_TSO_id, New Integer() {strTSOSelected.iIdSecurity, iIdAccountIn}, New String() {TB_TSO_fk_IdSecurity, TB_TSO_fk_IdAccount}, TB_TSO, oConnection, oDataSetMain)
                                Else
                                    _IdTSOIN = strTSOSelected.iIdLinkTransaction
                                End If
                            Else
                                ' Mirror case: the edited record is the destination, and a missing
                                ' partner is recreated as a source record on the Out account.
                                _IdTSOIN = strTSOSelected.iIdTSO
                                If Get_SecurityFromIdTSO(strTSOSelected.iIdLinkTransaction, True).iIdSecurity <= 0 Then
                                    strTSOSelected.iIdAccount = iIdAcountOut
                                    strTSOSelected.oStatus = TSStatus.AccountWaitingTransfers
                                    strTSOSelected.iIdLinkTransaction = 0
                                    Add_SecurityTransactionOrigin(strTSOSelected, True)
                                    _IdTSOOUT = Get_IdMaxTableNoInDataset(TB_TSO_id, New Integer() {strTSOSelected.iIdSecurity, iIdAcountOut}, New String() {TB_TSO_fk_IdSecurity, TB_TSO_fk_IdAccount}, TB_TSO, oConnection, oDataSetMain)
                                Else
                                    _IdTSOOUT = strTSOSelected.iIdLinkTransaction
                                End If
                            End If

                            ' vTSONote stays DBNull unless there is note text; it is the value the
                            ' cached note rows receive when they are updated.
                            Dim vTSONote As Object = DBNull.Value
                            Dim oEncNoteOut As EncryptData
                            Dim oEncNoteIn As EncryptData
                            Dim strEncNoteOutSQL As String
                            Dim strEncNoteInSQL As String


                            If TB_Notes.Text.Trim <> String.Empty Then
                                ' Each side's note is encrypted with an EncryptData built from
                                ' that side's account id, so each row gets a literal produced for
                                ' its own account. An empty note writes NullSQL to both rows.
                                oEncNoteOut = New EncryptData(Get_StringId(Nothing, Int32.MaxValue), Get_StringId(iIdAcountOut, Int32.MaxValue))
                                oEncNoteIn = New EncryptData(Get_StringId(Nothing, Int32.MaxValue), Get_StringId(iIdAccountIn, Int32.MaxValue))
                                strEncNoteOutSQL = FieldSQL_Char & oEncNoteOut.EncryptData(TB_Notes.Text.Trim) & FieldSQL_Char
                                strEncNoteInSQL = FieldSQL_Char & oEncNoteIn.EncryptData(TB_Notes.Text.Trim) & FieldSQL_Char
                                vTSONote = TB_Notes.Text.Trim
                            Else
                                strEncNoteOutSQL = NullSQL
                                strEncNoteInSQL = NullSQL
                            End If
                            ' Both rows are rewritten in full, not just the changed fields. The
                            ' source row at _IdTSOOUT gets the Out account,
                            ' AccountWaitingTransfers and a link to _IdTSOIN.
                            strSQL = "UPDATE " & TB_TSO & " SET " & TB_TSO_fk_IdSecurity & FieldSQL_Equal & CStr(CInt(CB_Security.SelectedValue)) &
                                ", " & TB_TSO_fk_IdAccount & FieldSQL_Equal & CStr(iIdAcountOut) &
                                ", " & TB_TSO_Status & FieldSQL_Equal & CStr(CInt(TSStatus.AccountWaitingTransfers)) &
                                ", " & TB_TSO_TSPayment & FieldSQL_Equal & CStr(CInt(TSPayment.NoPayment)) &
                                ", " & TB_TSO_Date & FieldSQL_Equal & FormatDate_DateToBdd(DTP_Date.Value) &
                                ", " & TB_TSO_fk_IdLinkType & FieldSQL_Equal & CStr(CInt(TSOLinkType.AccountLink)) &
                                ", " & TB_TSO_fk_IdLinkTransaction & FieldSQL_Equal & CStr(_IdTSOIN) &
                                ", " & TB_TSO_TSKind & FieldSQL_Equal & CStr(CInt(CB_Kind.SelectedValue)) &
                                ", " & TB_TSO_Note & FieldSQL_Equal & strEncNoteOutSQL &
                                ", " & TB_TSO_AutoNote & FieldSQL_Equal & Get_BoolToSQL(False) &
                                " WHERE " & TB_TSO_id & FieldSQL_Equal & CStr(_IdTSOOUT) & ";"
                            ' The destination row gets the In account, AccountShare and a link
                            ' back to _IdTSOOUT, so the pair stays cross-linked even if the user
                            ' swapped the accounts.
                            strSQL = strSQL & Environment.NewLine & "UPDATE " & TB_TSO & " SET " & TB_TSO_fk_IdSecurity & FieldSQL_Equal & CStr(CInt(CB_Security.SelectedValue)) &
                                ", " & TB_TSO_fk_IdAccount & FieldSQL_Equal & CStr(iIdAccountIn) &
                                ", " & TB_TSO_Status & FieldSQL_Equal & CStr(CInt(TSStatus.AccountShare)) &
                                ", " & TB_TSO_TSPayment & FieldSQL_Equal & CStr(CInt(TSPayment.NoPayment)) &
                                ", " & TB_TSO_Date & FieldSQL_Equal & FormatDate_DateToBdd(DTP_Date.Value) &
                                ", " & TB_TSO_fk_IdLinkType & FieldSQL_Equal & CStr(CInt(TSOLinkType.AccountLink)) &
                                ", " & TB_TSO_fk_IdLinkTransaction & FieldSQL_Equal & CStr(_IdTSOOUT) &
                                ", " & TB_TSO_TSKind & FieldSQL_Equal & CStr(CInt(CB_Kind.SelectedValue)) &
                                ", " & TB_TSO_Note & FieldSQL_Equal & strEncNoteInSQL &
                                ", " & TB_TSO_AutoNote & FieldSQL_Equal & Get_BoolToSQL(False) &
                                " WHERE " & TB_TSO_id & FieldSQL_Equal & CStr(_IdTSOIN) & ";"
                            Dim stReturn As String = String.Empty
                            If ExecuteSQLNonQuery(strSQL, oConnection, True, False, True, Nothing, stReturn) = True Then
                                ' The note cache changes only when the text differs from the note
                                ' loaded in Modify. If the old note was empty, two rows are added.
                                ' If both old and new are non-empty, both rows are updated. If the
                                ' old note was non-empty and the new one is empty, both rows are
                                ' deleted.
                                If TB_Notes.Text.Trim <> strTSOSelected.stNoteDecrypted Then
                                    If strTSOSelected.stNoteDecrypted = String.Empty Then
                                        oDataSetMain.Tables(TB_TSONote).Rows.Add(_IdTSOOUT, iIdAcountOut, TB_Notes.Text.Trim)
                                        oDataSetMain.Tables(TB_TSONote).Rows.Add(_IdTSOIN, iIdAccountIn, TB_Notes.Text.Trim)
                                        oDataSetMain.Tables(TB_TSONote).AcceptChanges()
                                    ElseIf TB_Notes.Text.Trim <> String.Empty Then
                                        Dim oDRLink As DataRow
                                        ' Rows.Find looks up by the table's primary key. If no
                                        ' cached row exists for the id it returns Nothing and the
                                        ' next call raises, which the Catch below reports.
                                        oDRLink = oDataSetMain.Tables(TB_TSONote).Rows.Find(_IdTSOOUT)
                                        oDRLink.BeginEdit()
                                        oDRLink.Item(TB_TSONote_fk_IdAccount) = iIdAcountOut
                                        oDRLink.Item(TB_TSONote_Note) = vTSONote
                                        oDRLink.EndEdit()
                                        oDRLink.AcceptChanges()
                                        oDRLink = oDataSetMain.Tables(TB_TSONote).Rows.Find(_IdTSOIN)
                                        oDRLink.BeginEdit()
                                        oDRLink.Item(TB_TSONote_fk_IdAccount) = iIdAccountIn
                                        oDRLink.Item(TB_TSONote_Note) = vTSONote
                                        oDRLink.EndEdit()
                                        oDRLink.AcceptChanges()
                                    Else
                                        ' Both cached rows are removed and accepted together, so
                                        ' the deletions are not left pending.
                                        oDataSetMain.Tables(TB_TSONote).Rows.Find(_IdTSOOUT).Delete()
                                        oDataSetMain.Tables(TB_TSONote).Rows.Find(_IdTSOIN).Delete()
                                        oDataSetMain.Tables(TB_TSONote).AcceptChanges()
                                    End If
                                End If
                            Else
                                oMsg.ShowDialog(oRM.GetString("Ser_AddError") & Environment.NewLine & Environment.NewLine & stReturn, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                    End Select
                    ' Reached after any add or modify attempt, whether or not the SQL succeeded;
                    ' the caller sees this flag through the ByRef copy-back in Add or Modify.
                    Me.strTSOSelected.bNeedUpdateData = True
                    Me.Close()
                End If
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, TB_MsgTitleErrorWrite, MessageBoxButtons.OK, MessageBoxIcon.None)
        Finally
            ' Reached on every path, including validation failures and errors, so the
            ' pause started by Plugin_Stop ends before the user retries.
            Run_SubStaticFromPlugin(System.IO.Path.Combine(My.Application.Info.DirectoryPath, "Plugin.dll"), "Plugin.Main", "Plugin_Start", New Object() {True})
        End Try
    End Sub

    Private Sub Cancel_Click(sender As System.Object, e As System.EventArgs)
        Try
            ' Cleared so the caller, reading the record copied back after ShowDialog, sees that
            ' nothing was saved.
            Me.strTSOSelected.bNeedUpdateData = False
            Me.Close()
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, TB_MsgTitleErrorWrite, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' The three combos forward KeyDown, and the date picker forwards KeyPress, to shared helpers
    ''' that take the matching event arguments.
    ''' </summary>
    Private Sub CB_Security_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs)
        CB_KeyEnterToTab(e)
    End Sub

    Private Sub CB_AccountOut_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs)
        CB_KeyEnterToTab(e)
    End Sub

    Private Sub CB_AccountIn_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs)
        CB_KeyEnterToTab(e)
    End Sub

    Private Sub DTP_Date_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs)
        TB_KeyEnterToTab(e)
    End Sub

#End Region

End Class
