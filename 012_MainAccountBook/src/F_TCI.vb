' Shows a preview of parsed import transactions for one account, lets the user tick which to keep,
' and writes the ticked ones to the database. Open receives the parsed objects (sl_TCImport) and
' the possible duplicates (sl_TCDoublon). The grid rows come from the shared dataset table
' _T_TCImport and are drawn in virtual mode through CellValueNeeded. Each tick change feeds
' Sum_validated, which totals credits and debits against the current balance and an optional
' expected balance. Valider resolves card, marker and category ids, then inserts plain
' transactions in batches and the others one at a time with their links. Valider and Annuler end
' with Close, and Form_Closed then removes the temporary tables and resets the import status.
Imports GesFineBdd
Imports GesFineClass

Public Class F_TCI
  ''' <summary>
  ''' Scaled size filled through Set_ScaleVariableForm in Create_Form; it is used as the opening
  ''' size in Open and as the minimum size in the Load handler.
  ''' </summary>
  Private iSizeWidth As Integer
  Private iSizeHeight As Integer
  ''' <summary>
  ''' True until the Load handler finishes; RowEnter and both column-width handlers do nothing while
  ''' it is set, so events raised while the grids are first filled and sized are ignored.
  ''' </summary>
  Private bRestoreLocation As Boolean = True
  ''' <summary>
  ''' Parsed TransactionImport objects keyed by the integer transaction id held in the IdTC column
  ''' of _T_TCImport; Valider removes and rewrites entries in place.
  ''' </summary>
  Private sl_TCImport As SortedList
  ''' <summary>
  ''' Keyed by the grid's id cell value; each entry is an array of existing DataRows that RowEnter
  ''' lists under the imported row in DGV_TCC.
  ''' </summary>
  Private sl_TCDoublon As SortedList
  Private ahAccountSelected As BddMod.AccountHolder
  ''' <summary>
  ''' Account balance up to the day after dtDateToBalanceExpected, recomputed by
  ''' CB_Validated_CheckedChanged; the displayed balance is this value plus the ticked credits and
  ''' debits.
  ''' </summary>
  Private dcTCAboveJour As Decimal
  ''' <summary>
  ''' Sum of ticked amounts that are zero or negative, so it is never positive.
  ''' </summary>
  Private dcTCDebit As Decimal
  Private dcTCCredit As Decimal
  ''' <summary>
  ''' Decimal.MinValue means no expected balance was given: the expected-balance controls are hidden
  ''' and Valider skips its confirmation.
  ''' </summary>
  Private dcBalanceExpected As Decimal
  Private dtDateToBalanceExpected As Date
  Private iIdSubCat_Deduction As Integer
  Private iIdSubCat_Transfer As Integer
  Private iIdCat_Deduction As Integer
  Private iIdCat_Transfer As Integer
  Private oF_ABM As F_ABM
  ''' <summary>
  ''' Window handle passed to CloseFormTopMost when the form closes.
  ''' </summary>
  Public oHandleParent As System.IntPtr

#Region "Open"
  ''' <summary>
  ''' Stores the import context, then builds, localizes and shows the form without blocking. The
  ''' caller must already have filled _T_TCImport, because the grid row count is taken from it. The
  ''' SortedList arguments are shared references, so the removals Valider makes also act on the
  ''' caller's lists.
  ''' </summary>
  Public Sub Open(ByVal oF_ABMSource As F_ABM, strAccountSelected As BddMod.AccountHolder, dDateToBalanceExpected As Date, dcBalanceExpected As Decimal, oListTCImport As SortedList, oListTCDoublon As SortedList, iIdSubCatTransfer As Integer, iIdSubCatDeduction As Integer, iIdCatTransfer As Integer, iIdCatDeduction As Integer, iNbEngIgnored As Integer)
    Try
      'Chargement de la DLL des différents utilitaires (ici car fait partie d'un menu du plugin comptes)
      Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, _DllUtilities), _C_Utilities, _TCImport, New Object() {oRM.GetString(_FctInitTU), True})

      oF_ABM = oF_ABMSource
      sl_TCDoublon = oListTCDoublon
      sl_TCImport = oListTCImport
      ahAccountSelected = strAccountSelected
      Me.dcBalanceExpected = dcBalanceExpected
      dtDateToBalanceExpected = dDateToBalanceExpected
      iIdSubCat_Transfer = iIdSubCatTransfer
      iIdSubCat_Deduction = iIdSubCatDeduction
      iIdCat_Transfer = iIdCatTransfer
      iIdCat_Deduction = iIdCatDeduction

      Init_Events()
      Set_Form(Me)
      Create_Form(Me)
      ' Resetting to zero first makes the virtual grid drop any rows it holds before it is sized
      ' to the table, so every cell is requested again through CellValueNeeded.
      DGV_TCI.RowCount = 0
      DGV_TCI.RowCount = oDataSetMain.Tables(_T_TCImport).Rows.Count
      ' Clears the default selection of the first cell so no row starts highlighted.
      If DGV_TCI.FirstDisplayedCell IsNot Nothing Then DGV_TCI.FirstDisplayedCell.Selected = False
      If iNbEngIgnored > 0 Then
        TSL_TCI_NbTCIgnored.Text = oRM.GetString(_GFR_T_22) & SpaceEx(1) & iNbEngIgnored
      Else
        TSL_TCI_NbTCIgnored.Visible = False
      End If

      ' Decimal.MinValue is the marker for no expected balance.
      If dcBalanceExpected = Decimal.MinValue Then
        L_BalanceExpected.Visible = False
        TB_BalanceExpected.Visible = False
      Else
        TB_BalanceExpected.Text = FormatNumber_Transaction(dcBalanceExpected, ahAccountSelected.iNbDecimalMax, ahAccountSelected.iNbDecimalDisplay, True, False)
        TB_Forecolor(TB_BalanceExpected, dcBalanceExpected, ahAccountSelected.iNbDecimalMax)
      End If

      ' CB_Validated is wired by its Handles clause; when this assignment changes its state,
      ' CB_Validated_CheckedChanged recomputes dcTCAboveJour and the totals.
      CB_Validated.Checked = True
      ' Disabled while this form is open; Form_Closed enables it again.
      oF_ABM.GC_New.Enabled = False
      Me.Size = New Size(iSizeWidth, iSizeHeight)
      Cancel.Select()
      Me.Show()
    Catch ex As Exception
      ' Clears the import status here because a failed Open may never reach Form_Closed, which
      ' otherwise does this reset.
      Set_StatusImport(False, ImportType.Transaction, oConnection)
      oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, _MsgTitle, MessageBoxButtons.OK, MessageBoxIcon.None)
    End Try
  End Sub
#End Region

#Region "Init events"
  ''' <summary>
  ''' Attaches the runtime handlers only while the form is not yet created, so a second call on a
  ''' live form adds no duplicates. CB_Validated is wired by its Handles clause instead.
  ''' </summary>
  Private Sub Init_Events()
    Try
      If Not Me.Created Then
        AddHandler Me.Load, AddressOf F_TCI_Load
        AddHandler Me.FormClosing, AddressOf Me.Form_Closing
        AddHandler Me.FormClosed, AddressOf Form_Closed
        AddHandler OK.Click, AddressOf Valider
        AddHandler Cancel.Click, AddressOf Annuler
        AddHandler Me.DGV_TCI.CellValueNeeded, AddressOf DGV_TCI_CellValueNeeded
        AddHandler Me.DGV_TCI.CellValuePushed, AddressOf DGV_TCI_CellValuePushed
        AddHandler DGV_TCI.CellFormatting, AddressOf DGV_TCI_CellFormatting
        AddHandler DGV_TCI.CellToolTipTextNeeded, AddressOf DGV_TCI_CellToolTipTextNeeded
        AddHandler DGV_TCI.CellMouseUp, AddressOf DGV_TCI_CellMouseUp
        AddHandler Btn_TCI_NoCheck.Click, AddressOf SelectNone
        AddHandler Btn_TCI_AllCheck.Click, AddressOf SelectAll
        AddHandler DGV_TCI.RowEnter, AddressOf DGV_TCI_RowEnter

        AddHandler DGV_TCC.CellFormatting, AddressOf DGV_TCC_CellFormatting
        AddHandler DGV_TCI.ColumnWidthChanged, AddressOf DGV_TCI_ColumnWidthChanged
        AddHandler DGV_TCC.ColumnWidthChanged, AddressOf DGV_TCC_ColumnWidthChanged
        ' Swallowing every key press makes the total boxes read-only while they keep their normal
        ' look.
        AddHandler TB_Credit.KeyPress, AddressOf DontKey
        AddHandler TB_Debit.KeyPress, AddressOf DontKey
        AddHandler TB_Delta.KeyPress, AddressOf DontKey
        ' Sum_validated takes no parameters; relaxed delegate conversion lets it serve as a
        ' Validated handler.
        AddHandler TB_Credit.Validated, AddressOf Sum_validated
        AddHandler TB_Debit.Validated, AddressOf Sum_validated
        AddHandler TB_Delta.Validated, AddressOf Sum_validated
      End If
    Catch ex As Exception
      oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, _MsgTitle, MessageBoxButtons.OK, MessageBoxIcon.None)
    End Try
  End Sub
#End Region

  ''' <summary>
  ''' Sets localized captions and tooltips from the resource manager; image columns get empty
  ''' headers and explain themselves through tooltips. Any exception is swallowed and shows only as
  ''' a False result, which Open does not check.
  ''' </summary>
  Private Function Set_Form(ByVal oMe As F_TCI) As Boolean
    Try
      oMe.Text = oRM.GetString(_FTCI_FTitle)
      oMe.OK.Text = _GestFine.Indent & oRM.GetString(_GestFine.ApplyImport)
      oMe.Cancel.Text = _GestFine.Indent & oRM.GetString(_GestFine.CancelImport)
      oMe.TSL_TCI_List.Text = oRM.GetString(_FTCI_TSSL_List)

      oMe.Btn_TCI_AllCheck.Text = oRM.GetString(_FTCI_TSSL_AllCheck)
      oMe.Btn_TCI_NoCheck.Text = oRM.GetString(_FTCI_TSSL_NoCheck)

      oMe.DGV_TCI_Status.HeaderText = String.Empty
      oMe.DGV_TCI_Status.ToolTipText = oRM.GetString(_FTCI_DGV_Status_TT)
      oMe.DGV_TCI_l.HeaderText = String.Empty
      oMe.DGV_TCI_l.ToolTipText = oRM.GetString(_FTCI_DGV_link_TT)
      oMe.DGV_TCI_n.HeaderText = String.Empty
      oMe.DGV_TCI_n.ToolTipText = oRM.GetString(_FTCI_DGV_New_TT)
      oMe.DGV_TCI_ms.HeaderText = String.Empty
      oMe.DGV_TCI_ms.ToolTipText = oRM.GetString(_FTCI_DGV_Marker_TT)
      oMe.DGV_TCI_d.HeaderText = oRM.GetString(_FTCIC_DGV_DateN_H)
      oMe.DGV_TCI_f_k.HeaderText = oRM.GetString(_FTCIC_DGV_Type_H)
      oMe.DGV_TCI_cb_c.HeaderText = oRM.GetString(_FTCIC_DGV_Cat_H)
      oMe.DGV_TCI_tp.HeaderText = oRM.GetString(_FTCIC_DGV_Marker_H)
      oMe.DGV_TCI_cts.HeaderText = oRM.GetString(_FTCIC_DGV_Desc_H)
      oMe.DGV_TCI_f_v.HeaderText = oRM.GetString(_FTCIC_DGV_Amount_H)
      oMe.DGV_TCI_i.HeaderText = oRM.GetString(_FTCI_DGV_Import_H)

      oMe.L_TCC_Comparison.Text = oRM.GetString(_FTCI_Comparison)

      oMe.DGV_TCC_Status.HeaderText = String.Empty
      oMe.DGV_TCC_l.HeaderText = String.Empty
      oMe.DGV_TCC_l.ToolTipText = oRM.GetString(_FTCI_DGV_link_TT)
      oMe.DGV_TCC_n.HeaderText = String.Empty
      oMe.DGV_TCC_n.ToolTipText = oRM.GetString(_FTCI_DGV_New_TT)
      oMe.DGV_TCC_ms.HeaderText = String.Empty
      oMe.DGV_TCC_ms.ToolTipText = oRM.GetString(_FTCI_DGV_Marker_TT)
      oMe.DGV_TCC_d.HeaderText = oRM.GetString(_FTCIC_DGV_DateN_H)
      oMe.DGV_TCC_f_k.HeaderText = oRM.GetString(_FTCIC_DGV_Type_H)
      oMe.DGV_TCC_cb_c.HeaderText = oRM.GetString(_FTCIC_DGV_Cat_H)
      oMe.DGV_TCC_tp.HeaderText = oRM.GetString(_FTCIC_DGV_Marker_H)
      oMe.DGV_TCC_cts.HeaderText = oRM.GetString(_FTCIC_DGV_Desc_H)
      oMe.DGV_TCC_f_v.HeaderText = oRM.GetString(_FTCIC_DGV_Amount_H)
      oMe.L_BalanceExpected.Text = oRM.GetString(_FTCI_Total)

      oMe.CB_Validated.Text = oRM.GetString(_LValidated)
      Return True
    Catch ex As Exception
      Return False
    End Try
  End Function

#Region "Create Form"
  ''' <summary>
  ''' Applies icon, font, scaling and grid styles. Set_ScaleVariableForm scales the 1000 by 650 base
  ''' size into iSizeWidth and iSizeHeight. As in Set_Form, an error returns False without a
  ''' message.
  ''' </summary>
  Private Function Create_Form(ByVal oMe As F_TCI) As Boolean
    Try
      oMe.Icon = oIconLogoGesFine
      oMe.Font = oFontMain
      Set_ScalePanel(oMe, oMe.Controls, Nothing)
      Set_ScaleDGVColumns(oMe, oMe.DGV_TCI)
      Set_ScaleDGVColumns(oMe, oMe.DGV_TCC)
      Set_ScaleVariableForm(oMe, 1000, 650, iSizeWidth, iSizeHeight)

      ' Bold is added to the main font's existing style rather than replacing it.
      oMe.CB_Validated.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
      oMe.TSL_TCI_NbTC.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
      oMe.TSL_TCI_NbTCIgnored.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
      oMe.TB_Balance.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
      oMe.TB_BalanceExpected.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))

      oMe.Btn_TCI_AllCheck.Image = oIcon.ImageList_generic.Images.Item(_Gnrl_BtnSelectAllCheck)
      oMe.Btn_TCI_NoCheck.Image = oIcon.ImageList_generic.Images.Item(_Gnrl_BtnSelectNoCheck)

      oMe.TSL_TCI_List.ForeColor = GesFineColor.ColorTextControl
      oMe.TSL_TCI_NbTCIgnored.ForeColor = GesFineColor.ColorTextAlert
      oMe.L_TCC_Comparison.ForeColor = GesFineColor.ColorTextControl

      ' Both grids get the same alignments because DGV_TCC rows are built from DGV_TCI cell values
      ' by column index.
      Presentation_DGVReadOnly(oMe.DGV_TCI)
      oMe.DGV_TCI_d.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
      oMe.DGV_TCI_i.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
      oMe.DGV_TCI_f_v.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
      oMe.DGV_TCI_d.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
      oMe.DGV_TCI_f_v.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
      Presentation_DGVReadOnly(oMe.DGV_TCC)
      oMe.DGV_TCC_d.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
      oMe.DGV_TCC_f_v.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
      oMe.DGV_TCC_d.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
      oMe.DGV_TCC_f_v.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

      ' Window back colour keeps the boxes looking like editable fields even though DontKey blocks
      ' typing.
      oMe.TB_Credit.BackColor = SystemColors.Window
      oMe.TB_Debit.BackColor = SystemColors.Window
      oMe.TB_Delta.BackColor = SystemColors.Window
      oMe.TB_Balance.BackColor = SystemColors.Window
      oMe.TB_BalanceExpected.BackColor = SystemColors.Window
      Return True
    Catch ex As Exception
      Return False
    End Try

  End Function
#End Region

#Region "Events Form"
  ''' <summary>
  ''' Runs when the form is first shown. It locks the minimum size, points help at the configured
  ''' file, and ends the _TCImport call made in Open. Only then does it clear bRestoreLocation, so
  ''' row and width syncing start after setup.
  ''' </summary>
  Private Sub F_TCI_Load(ByVal sender As Object, ByVal e As System.EventArgs)
    Try
      Me.MinimumSize = New Size(iSizeWidth, iSizeHeight)
      Me.HelpProvider.HelpNamespace = GetXml_KeyString(XmlDocReference, _FtCI_HelpFile, String.Empty)
      Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, _DllUtilities), _C_Utilities, _TCImportEnd, New Object() {True})
      bRestoreLocation = False
    Catch ex As Exception
      oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, _MsgTitle, MessageBoxButtons.OK, MessageBoxIcon.None)
    End Try
  End Sub

  ''' <summary>
  ''' Calls CloseFormTopMost with True before closing; Form_Closed repeats the call with False
  ''' afterwards.
  ''' </summary>
  Private Sub Form_Closing(ByVal sender As Object, ByVal e As FormClosingEventArgs)
    CloseFormTopMost(sender, oHandleParent, True)
  End Sub

  ''' <summary>
  ''' Cleanup shared by every way the form closes, including Valider and Annuler. It enables the
  ''' parent's GC_New again, drops the temporary tables from the shared dataset, purges and reloads
  ''' third parties, clears the transaction import status and refreshes plugin data.
  ''' </summary>
  Private Sub Form_Closed(ByVal sender As Object, ByVal e As FormClosedEventArgs)
    Try
      CloseFormTopMost(sender, oHandleParent, False)
      Application.DoEvents()
      oF_ABM.GC_New.Enabled = True

      If Not oDataSetMain Is Nothing Then
        ' Each table is removed only if it is present, so closing after a failed Open does not
        ' throw here.
        If Not oDataSetMain.Tables(_T_AccountDefaultCB) Is Nothing Then oDataSetMain.Tables.Remove(_T_AccountDefaultCB)
        If Not oDataSetMain.Tables(_T_TCImport) Is Nothing Then oDataSetMain.Tables.Remove(_T_TCImport)
      End If
      Purge_ThirdPartyNotMoreUsed()

      Dim bCheque As Boolean = CBool(Run_FunctionStaticFromPlugin(IO.Path.Combine(IO.Path.Combine(My.Application.Info.DirectoryPath, _PluginPath), _Plugin_TCCheque), _C, _IsCheque, Nothing))
      Dim iIdAcTransfer As Integer = CInt(Run_FunctionStaticFromPlugin(IO.Path.Combine(IO.Path.Combine(My.Application.Info.DirectoryPath, _PluginPath), _PluginUtil), _C, _IdTransferAccount, Nothing))
      Get_ThirdPartyList(bCheque, iIdAcTransfer)
      Set_StatusImport(False, ImportType.Transaction, oConnection)
      Update_PluginData(RefreshType.None, String.Empty)
    Catch ex As Exception
      oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, _MsgTitle, MessageBoxButtons.OK, MessageBoxIcon.None)
    End Try

  End Sub

  ''' <summary>
  ''' Commits the ticked rows, in this order: confirm the balance, check dates, resolve ids for
  ''' every row, insert in two passes, then refresh dependent data. Rows that are unticked, or whose
  ''' categories cannot be resolved, are removed from sl_TCImport and never written. If nothing is
  ''' ticked the form simply closes.
  ''' </summary>
  Private Sub Valider(ByVal sender As Object, ByVal e As System.EventArgs)
    Dim bTransfertDateValidated, bDateValidated As Boolean
    Dim dtMax As Date
    Dim Max As Integer
    Dim iIdCat, iIdAcTransfer, iIdSubCat, i, iCount As Integer
    Dim objTCI As TransactionImport
    Dim iIdCB As Integer
    Try
      ' Counts ticked rows in _T_TCImport; the grid checkbox writes directly into this column.
      If oDataSetMain.Tables(_T_TCImport).Select(_DBF_Valid & _DBF_OpEgal & Boolean.TrueString).Length > 0 Then
        Dim bOK As Boolean = False
        ' Example: with dcTCAboveJour 1000, ticked credits 250 and debits -100, the computed
        ' balance is 1150. An expected 1150 passes silently; an expected 1200 asks the user, with
        ' No as the default.
        If Me.dcBalanceExpected = Decimal.MinValue OrElse (dcBalanceExpected <> Decimal.MinValue AndAlso dcBalanceExpected = dcTCAboveJour + dcTCCredit + dcTCDebit) Then
          bOK = True
        Else
          ' If the user declines, the form stays open with its ticks intact.
          If oMsg.ShowDialog(oRM.GetString(_FTCIC_ExpectedBalance), oRM.GetString(_CheckBeforeOK), MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
            bOK = True
          End If
        End If
        If bOK Then
          ' The form is hidden, not closed, while the import runs, so its fields and controls stay
          ' usable.
          Me.Visible = False
          'Vérification sur date compte
          Application.DoEvents()
          Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, _DllUtilities), _C_Utilities, _TCImport, New Object() {oRM.GetString(_FctInitTU), True})
          ' Latest date among the ticked rows, checked against the account by
          ' Ctrl_DateTCInfDateCompare; when that check fails, Ctrl_DateTCInfDateCompareReport lets
          ' the user decide whether to go on.
          dtMax = CDate(oDataSetMain.Tables(_T_TCImport).Compute(_DBF_Date & _DBF_op_M, _DBF_Valid & _DBF_OpEgal & Boolean.TrueString))
          bDateValidated = Ctrl_DateTCInfDateCompare(ahAccountSelected, dtMax)
          bTransfertDateValidated = True
          If bDateValidated = False Then
            Dim Msg As String = String.Format(oRM.GetString(_FCO_InvalidDateValueNewTCTransfert), ahAccountSelected.stNameDecrypted.ToUpper) & System.Environment.NewLine & System.Environment.NewLine & oRM.GetString(_FCO_InvalidDateValueNewTCTransfert2)
            Dim Title As String = String.Format(oRM.GetString(_FCO_InvalidDateValueNewTCTransfert3), ahAccountSelected.stNameDecrypted.ToUpper)
            bTransfertDateValidated = Ctrl_DateTCInfDateCompareReport(ahAccountSelected, dtMax, Msg, Title, oRM.GetString(_CheckBeforeOK))
          End If

          If bTransfertDateValidated Then
            Max = oDataSetMain.Tables(_T_TCImport).Rows.Count
            ' Progress runs from 0 to the table's row count during id resolution; iCount goes up
            ' once per table row, ticked or not.
            Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, _DllUtilities), _C_Utilities, _AppInitialize, New Object() {1, 0, Max, oRM.GetString(_FctInitTU), False, String.Empty, True})
            Dim oPluginAcBook As Object = Get_Plugin(_Pl_AcBook, True)
            Dim oPluginAcBookCat As Object = Get_Plugin(_Pl_AcBookCat, True)
            ' Both tree plugins are needed to find or create categories and markers; without
            ' either, nothing is written and the import display is only ended.
            If oPluginAcBook IsNot Nothing AndAlso oPluginAcBookCat IsNot Nothing Then
              Dim treeSource As System.Windows.Forms.TreeView = CType(CType(oPluginAcBook, PluginUIInterface.IPlugin).ReturnControlOfItems(), System.Windows.Forms.TreeView)
              Dim treeSourceCat As System.Windows.Forms.TreeView = CType(CType(oPluginAcBookCat, PluginUIInterface.IPlugin).ReturnControlOfItems(), System.Windows.Forms.TreeView)
              Dim stCats(), stSubCats(), stIdVSC As String
              Dim bAllIdSubCat, bAllIdSubCatLine As Boolean
              iIdAcTransfer = CInt(Run_FunctionStaticFromPlugin(IO.Path.Combine(IO.Path.Combine(My.Application.Info.DirectoryPath, _PluginPath), _PluginUtil), _C, _IdTransferAccount, Nothing))
              For Each dr As DataRow In oDataSetMain.Tables(_T_TCImport).Rows
                ' Unticked rows are dropped from sl_TCImport so the insert passes below see only
                ' kept transactions.
                If Not CBool(dr(_DBF_Valid)) Then
                  sl_TCImport.RemoveAt(sl_TCImport.IndexOfKey(CInt(dr(_DBF_IdTC))))
                Else
                  objTCI = CType(sl_TCImport.Item(CInt(dr(_DBF_IdTC))), TransactionImport)
                  ' A card name is looked up or added for the account; the id is stored only when
                  ' CtrlAdd_CB succeeds.
                  If objTCI.stCB <> String.Empty Then
                    If CtrlAdd_CB(_T_AccountDefaultCB, ahAccountSelected.iIdAccount, objTCI.stCB, False, iIdCB) Then
                      objTCI.strTransaction.iIdCB = iIdCB
                    End If
                  End If
                  If objTCI.stMarker <> String.Empty Then
                    ' Markers arrive as names separated by '|'. Each name is matched in _T_Marker,
                    ' quoted through SQLQuoteSecure, or created in the category tree. Only ids
                    ' above zero are joined into stIdMarker, so a name that yields no id is
                    ' skipped rather than failing the row.
                    Dim stMarker() As String = objTCI.stMarker.ToString.Split(CChar("|"))
                    Dim stIdGUID As String = String.Empty
                    Dim iIdMarker As Integer
                    Dim drM() As DataRow
                    For i = 0 To stMarker.Length - 1
                      iIdMarker = 0
                      drM = oDataSetMain.Tables(_T_Marker).Select(_DBF_name & _DBF_OpEgal & SQLQuoteSecure(stMarker(i)) & _DBF_FilterEnd)
                      If drM.Length = 0 Then
                        TVMarkerAddSub(iIdAcTransfer, treeSourceCat, stMarker(i), GesFineColor.ColorMarkerDefault, iIdMarker)
                      Else
                        iIdMarker = CInt(drM(0)(_DBF_ID))
                      End If
                      If iIdMarker > 0 Then
                        If stIdGUID = String.Empty Then
                          stIdGUID = iIdMarker.ToString
                        Else
                          stIdGUID = stIdGUID & _DBF_StringSeparator & CStr(iIdMarker)
                        End If
                      End If
                    Next
                    objTCI.stIdMarker = stIdGUID
                  End If
                  ' The sign of the amount, with zero counted as credit, gives the flag passed to
                  ' ImportCatAndSubCat for rows with a single category.
                  If objTCI.strTransaction.dcAmount >= 0 Then
                    bAllIdSubCat = True
                  Else
                    bAllIdSubCat = False
                  End If

                  ' stCats holds one category per split. stSubCats holds pairs, so split i reads
                  ' its subcategory from entry 2*i, optionally followed by a tiret and a label,
                  ' and its value from entry 2*i+1. An unsplit row has a one-entry stSubCats.
                  stCats = objTCI.stCategory.ToString.Split(CChar("|"))
                  stSubCats = objTCI.stSubCategory.ToString.Split(CChar("|"))
                  stIdVSC = String.Empty
                  Dim bOkIdCat As Boolean = True
                  Dim j As Integer
                  Dim stSubCat, stSubCatPrevOrNext As String

                  For i = 0 To stCats.Length - 1
                    stSubCat = stSubCats(2 * i)
                    j = stSubCat.IndexOf(_Tiret)
                    ' The test is j > 0 rather than j >= 0, so a tiret in first position stays
                    ' part of the name instead of leaving an empty id.
                    If j > 0 Then
                      'Renseignement ID
                      stSubCat = stSubCats(2 * i).Substring(0, j)
                      'Renseignement libellé
                      If stSubCats(2 * i).Length > j + 1 Then stSubCatPrevOrNext = stSubCats(2 * i).Substring(j + 1) Else stSubCatPrevOrNext = String.Empty
                    Else
                      stSubCat = stSubCats(2 * i)
                      stSubCatPrevOrNext = String.Empty
                    End If
                    ' For split rows the flag comes from the value entry: False when it starts
                    ' with _DBF_PrevNextCat, otherwise True.
                    If stSubCats.Length > 1 Then
                      If stSubCats(1 + 2 * i).StartsWith(_DBF_PrevNextCat) Then
                        bAllIdSubCatLine = False
                      Else
                        bAllIdSubCatLine = True
                      End If
                    Else
                      bAllIdSubCatLine = bAllIdSubCat
                    End If
                    ' Finds or creates the category and subcategory in the tree. iIdCat and
                    ' iIdSubCat are tested right after; a zero in either ends the loop and drops
                    ' the row.
                    ImportCatAndSubCat(oF_ABM, _MsgTitle, treeSource, True, bAllIdSubCatLine, stCats(i), iIdCat, stSubCat, iIdSubCat, iIdSubCat_Transfer, iIdSubCat_Deduction, iIdCat_Transfer, iIdCat_Deduction)
                    If iIdCat > 0 AndAlso iIdSubCat > 0 Then
                      ' An unsplit row stores the subcategory id on the transaction itself; split
                      ' rows build stIdVSC instead.
                      If i = 0 Then
                        If stSubCats.Length > 1 Then
                          'OK si plusieurs catégories dans la même répartition
                          If stSubCatPrevOrNext <> String.Empty Then
                            ' Example: pairs (subcategory with label x, 40) and (plain
                            ' subcategory, 60) that resolve to ids 17 and 23 give 17, a tiret and
                            ' x, then 40, 23 and 60, joined by _DBF_StringSeparator. The second
                            ' pass splits this string on '|' and reads it two entries at a time.
                            stIdVSC = CStr(iIdSubCat) & _Tiret & stSubCatPrevOrNext & _DBF_StringSeparator & stSubCats(2 * i + 1)
                          Else
                            stIdVSC = CStr(iIdSubCat) & _DBF_StringSeparator & stSubCats(2 * i + 1)
                          End If
                        Else
                          objTCI.strTransaction.iIdCategory = iIdSubCat
                        End If
                      Else
                        If stSubCatPrevOrNext <> String.Empty Then
                          stIdVSC = stIdVSC & _DBF_StringSeparator & CStr(iIdSubCat) & _Tiret & stSubCatPrevOrNext & _DBF_StringSeparator & stSubCats(2 * i + 1)
                        Else
                          stIdVSC = stIdVSC & _DBF_StringSeparator & CStr(iIdSubCat) & _DBF_StringSeparator & stSubCats(2 * i + 1)
                        End If
                      End If
                    Else
                      bOkIdCat = False
                      Exit For
                    End If
                  Next
                  ' Writes the updated object back under its existing key, replacing the stored
                  ' value.
                  If bOkIdCat Then
                    objTCI.stIdValueSubCat = stIdVSC
                    sl_TCImport.Item(CInt(dr(_DBF_IdTC))) = objTCI
                  Else
                    sl_TCImport.RemoveAt(sl_TCImport.IndexOfKey(CInt(dr(_DBF_IdTC))))
                  End If
                End If
                iCount += 1
                Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, _DllUtilities), _C_Utilities, _AppInitialize, New Object() {1, iCount, Max, oRM.GetString(_FctInitTU), False, String.Empty, True})
              Next
              ' From here Max counts the transactions actually to be written; zero skips both
              ' insert passes.
              Max = sl_TCImport.Count
              If Max > 0 Then
                Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, _DllUtilities), _C_Utilities, _AppInitialize, New Object() {1, 0, Max, oRM.GetString(_TImport), True, oRM.GetString(_FctInitTU), True})
                Dim iCountDeleteNothing As Integer
                Dim sqlQuery As String
                Dim bTransactionImportInsert As Boolean
                Dim strbInsertSQL As Text.StringBuilder
                strbInsertSQL = New Text.StringBuilder
                sqlQuery = String.Empty
                iCountDeleteNothing = 0
                i = 0
                bTransactionImportInsert = True
                ' First pass: transactions without markers or split categories need no id after
                ' insertion, so their INSERT statements are batched. A batch runs once it holds
                ' 201 statements, and the remainder runs after the loop.
                For iCount = 0 To sl_TCImport.Count - 1
                  ' The For bound is read only once, so this guard stops reads past the end after
                  ' RemoveAt shrinks the list. iCount steps back after each removal so the entry
                  ' that slides into its slot is not skipped.
                  If iCount < sl_TCImport.Count Then
                    objTCI = CType(sl_TCImport.GetByIndex(iCount), TransactionImport)
                    If objTCI.stIdMarker = String.Empty AndAlso objTCI.stIdValueSubCat = String.Empty Then
                      objTCI.strTransaction.bValidated = CB_Validated.Checked
                      'Enregistrement des transactions (si des données ont été saisies)
                      strbInsertSQL.Append(Add_TransactionCurrent(objTCI.strTransaction, False))
                      strbInsertSQL.AppendLine()
                      iCountDeleteNothing += 1
                      ' Example: 450 plain transactions run as batches of 201, 201 and 48
                      ' statements.
                      If iCountDeleteNothing > 200 Then
                        sqlQuery = strbInsertSQL.ToString
                        If ExecuteSQLNonQuery(sqlQuery, oConnection, True, True, False, Nothing, String.Empty) = False Then
                          ' A failed batch is recorded but processing continues; the flag later
                          ' turns Max into -2 for the final message.
                          bTransactionImportInsert = False
                        End If
                        iCountDeleteNothing = 0
                        sqlQuery = String.Empty
                        strbInsertSQL = New Text.StringBuilder
                      End If
                      ' i counts written transactions across both passes, so the progress display
                      ' keeps rising through the second pass.
                      Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, _DllUtilities), _C_Utilities, _AppInitialize, New Object() {1, i + 1, Max, oRM.GetString(_TImport), False, String.Empty, True})
                      sl_TCImport.RemoveAt(iCount)
                      iCount = iCount - 1
                      i += 1
                    End If
                  End If
                Next

                If iCountDeleteNothing > 0 Then
                  sqlQuery = strbInsertSQL.ToString
                  If ExecuteSQLNonQuery(sqlQuery, oConnection, True, True, False, Nothing, String.Empty) = False Then
                    bTransactionImportInsert = False
                  End If
                End If

                'Validation insertion des imports
                For iCount = 0 To sl_TCImport.Count - 1
                  ' Second pass: what remains has markers or split categories. Each one is
                  ' inserted alone so its new id can be read back and used to link the marker rows
                  ' and split-category rows.
                  objTCI = CType(sl_TCImport.GetByIndex(iCount), TransactionImport)
                  objTCI.strTransaction.bValidated = CB_Validated.Checked
                  If Add_TransactionCurrent(objTCI.strTransaction, True) <> String.Empty Then
                    'transaction enregistrée : enregistrement des imports associés (cat et marqueur)
                    Dim iMaxID As Integer = Get_IdMaxTableNoInDataset(_DBF_IdTC, New Integer() {objTCI.strTransaction.iIdAccount}, New String() {_DBF_idTR & _DBF_op_E}, _T_Import, oConnection, oDataSetMain)
                    Dim stMarkerContent As String = String.Empty
                    If objTCI.stIdMarker <> String.Empty Then
                      Dim stMarkerSplit() As String = objTCI.stIdMarker.Split(CChar("|"))
                      For iCountDeleteNothing = 0 To stMarkerSplit.Length - 1
                        stMarkerContent &= System.Environment.NewLine & _SQL_InsertTCMarker & iMaxID & _SQL_Comma & CInt(stMarkerSplit(iCountDeleteNothing)) & _SQL_EndInsert
                      Next
                    End If
                    If objTCI.stIdValueSubCat <> String.Empty Then
                      Dim stIdVSCSplit() As String = objTCI.stIdValueSubCat.Split(CChar("|"))
                      ' Split labels are encrypted with an EncryptData built from Get_StringId of
                      ' the new transaction id, so each transaction's labels use their own key.
                      Dim encrypt As New EncryptData(Get_StringId(0, Integer.MaxValue), Get_StringId(iMaxID, Integer.MaxValue))
                      Dim iPosSep As Integer
                      Dim stValueSubCat As String
                      For iCountDeleteNothing = 0 To stIdVSCSplit.Length - 1 Step 2
                        iPosSep = stIdVSCSplit(iCountDeleteNothing).IndexOf(_Tiret)
                        ' Each value is parsed and written back with the invariant culture, so the
                        ' SQL always gets '.' decimals whatever the user's culture.
                        stValueSubCat = Decimal.Parse(stIdVSCSplit(iCountDeleteNothing + 1), Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture).ToString(Globalization.CultureInfo.InvariantCulture)
                        If iPosSep > 0 Then
                          stMarkerContent &= System.Environment.NewLine & _SQL_InsertTCSubCat & iMaxID & _SQL_Comma & CInt(stIdVSCSplit(iCountDeleteNothing).Substring(0, iPosSep)) & _SQL_Comma & stValueSubCat & _SQL_CommaQuote & encrypt.EncryptData(stIdVSCSplit(iCountDeleteNothing).Substring(iPosSep + 1)) & _SQL_QuoteEndInsert
                        Else
                          stMarkerContent &= System.Environment.NewLine & _SQL_InsertTCSubCat & iMaxID & _SQL_Comma & CInt(stIdVSCSplit(iCountDeleteNothing)) & _SQL_Comma & stValueSubCat & _SQL_EndInsertSubCat
                        End If
                      Next
                    End If
                    ' All marker and split-category inserts for one transaction run as a single
                    ' statement batch.
                    If ExecuteSQLNonQuery(stMarkerContent, oConnection, True, True, True, Nothing, String.Empty) = False Then bTransactionImportInsert = False
                  Else
                    bTransactionImportInsert = False
                  End If
                  i += 1
                  Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, _DllUtilities), _C_Utilities, _AppInitialize, New Object() {1, i, Max, oRM.GetString(_TImport), False, String.Empty, True})
                Next
                ' -2 tells ImportTCMsg that at least one insert failed; otherwise it receives the
                ' number of transactions that were to be written.
                If bTransactionImportInsert = False Then Max = -2
              End If
              AccountBookVariable.ImportTCMsg(Max)
              Application.DoEvents()
              Dim bCheque As Boolean = CBool(Run_FunctionStaticFromPlugin(IO.Path.Combine(IO.Path.Combine(My.Application.Info.DirectoryPath, _PluginPath), _Plugin_TCCheque), _C, _IsCheque, Nothing))

              Get_TC_ChequeNoteList(bCheque, iIdAcTransfer)
              'Update les mois payés réels pour les comptes associés
              If ahAccountSelected.Kind = AType.CreditRevolving OrElse ahAccountSelected.Kind = AType.RetailCredit Then
                ' Revolving and retail credit accounts paid by period get their paid months
                ' recomputed against today.
                If ahAccountSelected.KindPaid = APaidType.ByPeriod Then
                  UpdatePaidAccountByPeriod(iIdAcTransfer, ahAccountSelected.iIdAccount, ahAccountSelected.iNbDecimalMax, ahAccountSelected.iNbMonthToDisplayTCP, ahAccountSelected.ValuePeriodByPeriod, ahAccountSelected.PaymentDateByPeriod, Today, Globalization.CultureInfo.CurrentCulture, bLoadingGesFine, False)
                End If
              End If
              Update_PluginTables(_Pl_Account, False, MultiOrSingleMode.Single)
            Else
              ' Without the tree plugins the import display is only ended; nothing is written.
              Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, _DllUtilities), _C_Utilities, _TCImportEnd, New Object() {True})
            End If
          Else
            Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, _DllUtilities), _C_Utilities, _TCImportEnd, New Object() {True})
          End If
          Me.Close()
        End If
      Else
        Me.Close()
      End If
    Catch ex As Exception
      ' Any exception closes the form first, so the Form_Closed cleanup still runs. The progress
      ' display is then set to 100 of 100 and the import display ended before the error is shown.
      Me.Close()
      Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, _DllUtilities), _C_Utilities, _AppInitialize, New Object() {1, 100, 100, String.Empty, True, String.Empty, True})
      Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, _DllUtilities), _C_Utilities, _TCImportEnd, New Object() {True})
      oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, _MsgTitle, MessageBoxButtons.OK, MessageBoxIcon.None)
    End Try
  End Sub

  ''' <summary>
  ''' Cancelling writes nothing; Form_Closed performs the same cleanup as after an import.
  ''' </summary>
  Private Sub Annuler(ByVal sender As Object, ByVal e As System.EventArgs)
    Try
      Me.Close()
    Catch ex As Exception
      oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, _MsgTitle, MessageBoxButtons.OK, MessageBoxIcon.None)
    End Try

  End Sub

#End Region

#Region "Events DataGridView"
  ''' <summary>
  ''' Virtual-mode source for DGV_TCI: each requested cell is read from the row of _T_TCImport at
  ''' the same index, so grid order is the table's row order. A missing table or an index past the
  ''' end leaves the cell empty.
  ''' </summary>
  Private Sub DGV_TCI_CellValueNeeded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValueEventArgs)
    Try
      If (Not oDataSetMain.Tables(_T_TCImport) Is Nothing AndAlso _
        e.RowIndex < oDataSetMain.Tables(_T_TCImport).Rows.Count) Then
        Dim drTCI As DataRow = oDataSetMain.Tables(_T_TCImport).Rows(e.RowIndex)
        Dim iColIndex As Integer = e.ColumnIndex
        If iColIndex = DGV_TCI_Status.Index Then
          ' Status 0, 1 and 2 map to red, green and orange flags, and any other value leaves the
          ' cell empty; the tooltip handler uses the same codes.
          Select Case CInt(drTCI(_DBF_op_S))
            Case 0
              e.Value = oIcon.ImageList_flag.Images(_FlagRed)
            Case 1
              e.Value = oIcon.ImageList_flag.Images(_FlagGreen)
            Case 2
              e.Value = oIcon.ImageList_flag.Images(_FlagOrange)
          End Select
        ElseIf iColIndex = DGV_TCI_n.Index Then
          Dim stL As String = drTCI(_DBF_line).ToString
          'L'import n'est pas enregistré
          If stL <> String.Empty Then
            e.Value = oIcon.ImageList_item.Images(_LinkGrey)
          Else
            e.Value = oIcon.ImageList_item.Images(_Transparent)
          End If
        ElseIf iColIndex = DGV_TCI_l.Index Then
          Dim stL As String = drTCI(_DBF_link).ToString
          If stL <> String.Empty Then
            e.Value = Get_IconLink(ahAccountSelected, stL, False)
          Else
            e.Value = oIcon.ImageList_item.Images(_Transparent)
          End If
        ElseIf iColIndex = DGV_TCI_ms.Index Then
          Dim stMs As String = drTCI(_DBF_stMarkerSubCat).ToString
          If stMs <> String.Empty Then
            e.Value = oIcon.ImageList_item.Images(_mrkCat)
          Else
            e.Value = oIcon.ImageList_item.Images(_Transparent)
          End If
        ElseIf iColIndex = DGV_TCI_d.Index Then
          ' Operation and execution dates shown together, joined by _Tiret2.
          e.Value = CDate(drTCI(_DBF_dateoperation)).ToShortDateString & _Tiret2 & CDate(drTCI(_DBF_dateexec)).ToShortDateString
        ElseIf iColIndex = DGV_TCI_f_k.Index Then
          e.Value = Get_KindTransaction(CType(CInt(drTCI(_DBF_kind)), TCType))
        ElseIf iColIndex = DGV_TCI_tp.Index Then
          e.Value = drTCI(_DBF_tp).ToString
        ElseIf iColIndex = DGV_TCI_cb_c.Index Then
          Dim stLitCategory As String = drTCI(_DBF_t).ToString
          ' When the text column is empty the cheque number is shown instead, with the account's
          ' cheque mask applied only for cheque kinds.
          If stLitCategory <> String.Empty Then
            e.Value = drTCI(_DBF_t).ToString
          Else
            Dim stFormatCheque As String = String.Empty
            Dim eFKind As TCType = CType(CInt(drTCI(_DBF_kind)), TCType)
            If eFKind = TCType.Cheque OrElse eFKind = TCType.ChequePinned Then stFormatCheque = ahAccountSelected.stChequeMask
            e.Value = FormatCheque_BddToDisplay(drTCI(_DBF_dbf_c).ToString, stFormatCheque)
          End If
        ElseIf iColIndex = DGV_TCI_cts.Index Then
          Dim stLitCategory As String = drTCI(_DBF_c).ToString
          ' The column holds alternating subcategory and value entries. One entry shows category
          ' and subcategory, two entries (a single split) show the resolved text, and more than
          ' two show a fixed multi-category message.
          Dim stLitCat() As String = stLitCategory.Split(CChar("|"))
          If stLitCat.Length > 2 Then
            e.Value = oRM.GetString(_FTCI_DGV_subCatRptMultiImport_TT)
          ElseIf stLitCat.Length > 1 Then
            e.Value = Get_stCatRepartTransactionFromIDSubCatValue(drTCI, False)
          Else
            e.Value = drTCI(_DBF_lc).ToString & SpaceEx(1) & _Tiret & SpaceEx(1) & drTCI(_DBF_c).ToString
          End If
        ElseIf iColIndex = DGV_TCI_f_v.Index Then
          e.Value = FormatNumber_Transaction(CDec(drTCI(_DBF_format_v)), ahAccountSelected.iNbDecimalMax, ahAccountSelected.iNbDecimalDisplay, True, False)
        ElseIf iColIndex = DGV_TCI_i.Index Then
          ' Backs the checkbox column; edits come back through CellValuePushed.
          e.Value = CBool(drTCI(_DBF_Valid))
        ElseIf iColIndex = DGV_TCI_id.Index Then
          ' Id value that CellValuePushed and RowEnter read to find the source row and the
          ' duplicate list.
          e.Value = CInt(drTCI(_DBF_IdTC))
        End If
      End If
    Catch ex As Exception
      oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, _MsgTitle, MessageBoxButtons.OK, MessageBoxIcon.None)
    End Try
  End Sub

  ''' <summary>
  ''' Writes a checkbox change back to _T_TCImport. The row is found by id with Rows.Find, which
  ''' relies on the table's primary key, not by grid index. AcceptChanges leaves the row unmodified
  ''' after the edit, and then the totals are recomputed.
  ''' </summary>
  Private Sub DGV_TCI_CellValuePushed(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValueEventArgs)
    Try
      If e.RowIndex >= 0 AndAlso DGV_TCI.Columns.Item(e.ColumnIndex).Name = DGV_TCI_i.Name Then
        Dim bValid As Boolean = CBool(e.Value)
        Dim iIdTC As Integer = CInt(DGV_TCI.Rows(e.RowIndex).Cells(DGV_TCI_id.Name).Value)
        Dim oDR As DataRow = oDataSetMain.Tables(_T_TCImport).Rows.Find(iIdTC)
        If Not oDR Is Nothing Then
          oDR.BeginEdit()
          oDR(_DBF_Valid) = bValid
          oDR.EndEdit() : oDR.AcceptChanges()
          Sum_validated()
        End If
      End If

    Catch ex As Exception
      oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, _MsgTitle, MessageBoxButtons.OK, MessageBoxIcon.None)
    End Try
  End Sub

  ''' <summary>
  ''' Colours only the amount column, and only while no global operation is in progress.
  ''' </summary>
  Private Sub DGV_TCI_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs)
    If AccountBookVariable.bGlobalInProgress = False AndAlso e.ColumnIndex = DGV_TCI_f_v.Index Then DGVFormatting_CellForecolor(e)
  End Sub

  ''' <summary>
  ''' Supplies tooltips on demand for the same rows and columns that CellValueNeeded serves, and
  ''' likewise only for indexes inside _T_TCImport.
  ''' </summary>
  Private Sub DGV_TCI_CellToolTipTextNeeded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellToolTipTextNeededEventArgs)
    Try
      If AccountBookVariable.bGlobalInProgress = False AndAlso e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then
        If (Not oDataSetMain.Tables(_T_TCImport) Is Nothing AndAlso _
        e.RowIndex < oDataSetMain.Tables(_T_TCImport).Rows.Count) Then

          Dim iColIndex As Integer = e.ColumnIndex
          If iColIndex = DGV_TCI_Status.Index Then
            Dim drImp As DataRow = oDataSetMain.Tables(_T_TCImport).Rows(e.RowIndex)
            Select Case CInt(drImp(_DBF_op_S))
              Case 0
                e.ToolTipText = oRM.GetString(_FTCI_DGV_StatusError_HLPTS_TT)
              Case 1
                e.ToolTipText = oRM.GetString(_FTCI_DGV_StatusOk_HLPTS_TT)
              Case 2
                e.ToolTipText = oRM.GetString(_FTCI_DGV_StatusAvert_HLPTS_TT)
            End Select

          ElseIf iColIndex = DGV_TCI_n.Index Then
            Dim drTCI As DataRow = oDataSetMain.Tables(_T_TCImport).Rows(e.RowIndex)
            Dim stL As String = drTCI(_DBF_line).ToString
            If stL <> String.Empty Then
              e.ToolTipText = stL
            Else
              e.ToolTipText = String.Empty
            End If
          ElseIf iColIndex = DGV_TCI_l.Index Then
            Dim drTCI As DataRow = oDataSetMain.Tables(_T_TCImport).Rows(e.RowIndex)
            Dim stL As String = drTCI(_DBF_link).ToString
            If stL <> String.Empty Then
              e.ToolTipText = stL
            Else
              e.ToolTipText = String.Empty
            End If
          ElseIf iColIndex = DGV_TCI_ms.Index Then
            Dim drTCI As DataRow = oDataSetMain.Tables(_T_TCImport).Rows(e.RowIndex)
            Dim stMs As String = drTCI(_DBF_stMarkerSubCat).ToString
            If stMs <> String.Empty Then
              ' Each '|' separated entry goes on its own tooltip line.
              Dim stRepart() As String = stMs.Split(CChar("|"))
              Dim stRepartRslt As String = String.Empty
              For i As Integer = 0 To stRepart.Length - 1
                If i = 0 Then
                  stRepartRslt = stRepart(i)
                Else
                  stRepartRslt = stRepartRslt & System.Environment.NewLine & stRepart(i)
                End If
              Next
              e.ToolTipText = stRepartRslt
            End If
          ElseIf iColIndex = DGV_TCI_cts.Index Then
            Dim drTCI As DataRow = oDataSetMain.Tables(_T_TCImport).Rows(e.RowIndex)
            Dim stMs As String = Get_stCatRepartTransactionFromIDSubCatValue(drTCI, True)
            If stMs <> String.Empty Then
              e.ToolTipText = stMs
            End If
          End If
        End If
      End If
    Catch ex As Exception
      oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, _MsgTitle, MessageBoxButtons.OK, MessageBoxIcon.None)
    End Try
  End Sub

  ''' <summary>
  ''' Turns the '|' list of a split row into readable text. The list is read pairwise from _DBF_c
  ''' and matched by position to the category names in _DBF_lc, giving one line per split with
  ''' category, subcategory and optional label. With bLitSeparateLineWithSpace, each line also
  ''' starts with its formatted value, padded to a common width, for tooltips. Returns empty for
  ''' unsplit rows and on error.
  ''' </summary>
  Private Function Get_stCatRepartTransactionFromIDSubCatValue(ByVal drTCI As DataRow, ByVal bLitSeparateLineWithSpace As Boolean) As String
    Try
      Dim stMs As String = drTCI(_DBF_c).ToString
      Dim stRepart() As String = stMs.Split(CChar("|"))
      If stRepart.Length > 1 Then
        'Contrôle si le IDCAT|IDVALUESUBCAT a été trouvé
        Dim stIdCat() As String = drTCI(_DBF_lc).ToString.Split(CChar("|"))
        Dim stPercent(stIdCat.Length - 1) As String
        Dim iCountMax2SpaceLine, i As Integer
        For i = 0 To stIdCat.Length - 1
          ' Values are stored with the invariant decimal separator; swapping in the current
          ' culture's separator lets CDec, which parses with the current culture, read them.
          stPercent(i) = FormatNumber_Transaction(CDec(stRepart(1 + 2 * i).Replace(System.Globalization.CultureInfo.InvariantCulture.NumberFormat.NumberDecimalSeparator, Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator)), AccountBookSetting.A_NbDecimalMax, AccountBookSetting.A_NbDecimalDisplay, True, False)
        Next
        ' Pads the formatted values to a shared width and returns that width, which is used to
        ' line up zero-value lines.
        iCountMax2SpaceLine = PadnTextOrNumeric(stPercent, True, True)
        Dim stPsc(stIdCat.Length - 1), stSC(stIdCat.Length - 1) As String, j As Integer
        For i = 0 To stIdCat.Length - 1
          j = stRepart(2 * i).IndexOf(_Tiret)
          ' j > 0 keeps a leading tiret inside the name; a tiret with nothing after it yields no
          ' label.
          If j > 0 Then
            stPsc(i) = stRepart(2 * i).Substring(0, j)
            If stRepart(2 * i).Length > j + 1 Then
              stSC(i) = SpaceEx(2) & _DBF_PrevCat & SpaceEx(2) & stRepart(2 * i).Substring(j + 1)
            Else
              stSC(i) = String.Empty
            End If
          Else
            stPsc(i) = stRepart(2 * i)
            stSC(i) = String.Empty
          End If
        Next
        Dim stRepartVerif As String = String.Empty, stRepartVerifLines As String, dcAmount As Decimal
        For i = 0 To stIdCat.Length - 1
          stRepartVerifLines = stIdCat(i) & SpaceEx(1) & _Tiret & SpaceEx(1) & stPsc(i) & stSC(i)
          dcAmount = CDec(stRepart(1 + 2 * i).Replace(System.Globalization.CultureInfo.InvariantCulture.NumberFormat.NumberDecimalSeparator, Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator))
          If bLitSeparateLineWithSpace Then
            If i = 0 Then
              ' A zero value prints a diamond symbol instead, followed by the shared width minus
              ' two plus five spaces; with a width of 8, that is 11 spaces before the text.
              If dcAmount = 0 Then
                stRepartVerif = EnumGridSymbolOther.DiamondS & SpaceEx(iCountMax2SpaceLine - 2 + 5) & stRepartVerifLines
              Else
                stRepartVerif = stPercent(i) & SpaceEx(5) & stRepartVerifLines
              End If
            Else
              If dcAmount = 0 Then
                stRepartVerif = stRepartVerif & System.Environment.NewLine & EnumGridSymbolOther.DiamondS & SpaceEx(iCountMax2SpaceLine - 2 + 5) & stRepartVerifLines
              Else
                stRepartVerif = stRepartVerif & System.Environment.NewLine & stPercent(i) & SpaceEx(5) & stRepartVerifLines
              End If
            End If
          Else
            If i = 0 Then
              stRepartVerif = stRepartVerifLines
            Else
              stRepartVerif = stRepartVerif & System.Environment.NewLine & stRepartVerifLines
            End If
          End If
        Next
        Return stRepartVerif
      Else
        Return String.Empty
      End If
    Catch ex As Exception
      oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, _MsgTitle, MessageBoxButtons.OK, MessageBoxIcon.None)
      Return String.Empty
    End Try
  End Function

  ''' <summary>
  ''' Commits the checkbox edit on mouse release, so CellValuePushed fires at once instead of when
  ''' the cell is left.
  ''' </summary>
  Private Sub DGV_TCI_CellMouseUp(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs)
    If e.RowIndex >= 0 AndAlso e.ColumnIndex = DGV_TCI_i.Index Then
      DGV_TCI.EndEdit()
    End If
  End Sub

  ''' <summary>
  ''' Recomputes the totals from the ticked rows of _T_TCImport: positive amounts go to credit, zero
  ''' and negative ones to debit. It shows credit, debit, their sum, and dcTCAboveJour plus that
  ''' sum. The expected-balance label turns to the alert colour when that balance differs from the
  ''' expected one, and the status line shows grid rows against ticked rows.
  ''' </summary>
  Private Sub Sum_validated()
    Try
      Dim dcValue As Decimal
      Dim row As DataRow
      ' Assigning Nothing to a Decimal resets it to zero.
      dcTCCredit = Nothing : dcTCDebit = Nothing
      Dim iCountRow As Integer = 0
      For Each row In oDataSetMain.Tables(_T_TCImport).Rows
        If CBool(row(_DBF_Valid)) Then
          dcValue = CDec(row(_DBF_format_v))
          If dcValue > 0 Then
            ' Example: ticked amounts 100, -40, 0 and 25 give credit 125, debit -40 and a delta of
            ' 85.
            dcTCCredit = dcTCCredit + dcValue
          Else
            dcTCDebit = dcTCDebit + dcValue
          End If
          iCountRow = iCountRow + 1
        End If
      Next
      ' Tag keeps the raw decimal next to the formatted text.
      TB_Credit.Tag = dcTCCredit
      TB_Credit.Text = FormatNumber_Transaction(dcTCCredit, ahAccountSelected.iNbDecimalMax, ahAccountSelected.iNbDecimalDisplay, True, False)
      TB_Forecolor(TB_Credit, dcTCCredit, ahAccountSelected.iNbDecimalMax)

      TB_Debit.Tag = dcTCDebit
      TB_Debit.Text = FormatNumber_Transaction(dcTCDebit, ahAccountSelected.iNbDecimalMax, ahAccountSelected.iNbDecimalDisplay, True, False)
      TB_Forecolor(TB_Debit, dcTCDebit, ahAccountSelected.iNbDecimalMax)

      TB_Delta.Text = FormatNumber_Transaction(dcTCCredit + dcTCDebit, ahAccountSelected.iNbDecimalMax, ahAccountSelected.iNbDecimalDisplay, True, False)
      TB_Forecolor(TB_Delta, dcTCCredit + dcTCDebit, ahAccountSelected.iNbDecimalMax)

      TB_Balance.Text = FormatNumber_Transaction(dcTCAboveJour + dcTCCredit + dcTCDebit, ahAccountSelected.iNbDecimalMax, ahAccountSelected.iNbDecimalDisplay, True, False)
      TB_Forecolor(TB_Balance, dcTCAboveJour + dcTCCredit + dcTCDebit, ahAccountSelected.iNbDecimalMax)

      If dcBalanceExpected <> Decimal.MinValue AndAlso dcBalanceExpected <> dcTCAboveJour + dcTCCredit + dcTCDebit Then
        L_BalanceExpected.ForeColor = GesFineColor.ColorTextAlert
      Else
        L_BalanceExpected.ForeColor = GesFineColor.ColorTextControl
      End If

      TSL_TCI_NbTC.Text = String.Format(oRM.GetString(_FTCI_Select_Rpt), DGV_TCI.RowCount, iCountRow)
    Catch ex As Exception
      oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, _MsgTitle, MessageBoxButtons.OK, MessageBoxIcon.None)
    End Try
  End Sub

  ''' <summary>
  ''' Ticks every row directly in the table, writing only rows whose value changes; Invalidate makes
  ''' the virtual grid request the checkbox values again.
  ''' </summary>
  Private Sub SelectAll()
    Try
      For Each drTI As DataRow In oDataSetMain.Tables(_T_TCImport).Rows
        If Not CBool(drTI(_DBF_Valid)) Then drTI(_DBF_Valid) = True
      Next
      DGV_TCI.Invalidate()
      Sum_validated()
    Catch ex As Exception
      oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, _MsgTitle, MessageBoxButtons.OK, MessageBoxIcon.None)
    End Try
  End Sub

  ''' <summary>
  ''' Mirror of SelectAll that unticks every row.
  ''' </summary>
  Private Sub SelectNone()
    Try
      For Each drTI As DataRow In oDataSetMain.Tables(_T_TCImport).Rows
        If CBool(drTI(_DBF_Valid)) Then drTI(_DBF_Valid) = False
      Next
      DGV_TCI.Invalidate()
      Sum_validated()
    Catch ex As Exception
      oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, _MsgTitle, MessageBoxButtons.OK, MessageBoxIcon.None)
    End Try
  End Sub

  ''' <summary>
  ''' Rebuilds DGV_TCC for the entered row. Row 0 repeats the imported row, row 1 is a thin frozen
  ''' separator, and each row from 2 on shows an existing transaction it may duplicate. The grid is
  ''' cleared first, so a row with no duplicates, or one shown with the error status, leaves it
  ''' empty.
  ''' </summary>
  Private Sub DGV_TCI_RowEnter(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)
    Try
      If bRestoreLocation = False Then
        DGV_TCC.Rows.Clear()
        ' The row's id cell value is the key into sl_TCDoublon.
        If DGV_TCI.Rows(e.RowIndex).Cells(DGV_TCI_Status.Index).ToolTipText <> oRM.GetString(_FTCI_DGV_StatusError_HLPTS_TT) AndAlso sl_TCDoublon.ContainsKey(DGV_TCI.Rows(e.RowIndex).Cells(DGV_TCI_id.Index).Value) Then
          Dim iRow, i As Integer
          ' Cells are copied by index, so the first DGV_TCC.ColumnCount columns of both grids must
          ' line up.
          Dim o(DGV_TCC.ColumnCount - 1) As Object
          For i = 0 To DGV_TCC.ColumnCount - 1
            o(i) = DGV_TCI.Rows(e.RowIndex).Cells(i).Value
          Next
          ' The comparing icon replaces the imported row's status flag.
          o(0) = oIcon.ImageList_item.Images(_GFCyr_comparing)
          DGV_TCC.Rows.Add(o)
          DGV_TCC.Rows(0).Cells(DGV_TCC_Status.Index).ToolTipText = oRM.GetString(_FTCI_DGV_ImportedTCCaption_H_TT)
          DGV_TCC.Rows(0).Cells(DGV_TCC_n.Index).ToolTipText = DGV_TCI.Rows(e.RowIndex).Cells(DGV_TCI_n.Index).ToolTipText
          DGV_TCC.Rows(0).Cells(DGV_TCC_l.Index).ToolTipText = DGV_TCI.Rows(e.RowIndex).Cells(DGV_TCI_l.Index).ToolTipText
          DGV_TCC.Rows(0).Cells(DGV_TCC_ms.Index).ToolTipText = DGV_TCI.Rows(e.RowIndex).Cells(DGV_TCI_ms.Index).ToolTipText
          DGV_TCC.Rows(0).Cells(DGV_TCC_cts.Index).ToolTipText = DGV_TCI.Rows(e.RowIndex).Cells(DGV_TCI_cts.Index).ToolTipText
          For i = 0 To DGV_TCC.ColumnCount - 1
            ' The first four columns are image columns and need an image even in the separator
            ' row.
            If i < 4 Then
              o(i) = oIcon.ImageList_item.Images(_Transparent)
            Else
              o(i) = Nothing
            End If
          Next
          DGV_TCC.Rows.Add(o)
          DGV_TCC.Rows(1).DefaultCellStyle.BackColor = GesFineColor.ColorBackDark
          DGV_TCC.Rows(1).Height = 4
          DGV_TCC.Rows(1).Frozen = True
          Dim encryptThirdParty As EncryptData, drForComparison() As DataRow
          drForComparison = CType(sl_TCDoublon.Item(DGV_TCI.Rows(e.RowIndex).Cells(DGV_TCI_id.Index).Value), DataRow())
          iRow = 2

          Dim stName_Rec, Thirdparty, MarkerRes, key As String, kind As TCType
          Dim accountSelected As BddMod.AccountHolder = Nothing
          Dim arrAccountHolder() As BddMod.AccountHolder = CType(Get_Plugin(_Pl_AcBookAC, True).ReturnCheckedItem(Nothing), BddMod.AccountHolder())
          If Not arrAccountHolder Is Nothing AndAlso arrAccountHolder.Length = 1 Then accountSelected = arrAccountHolder(0)
          ' Linked names and third parties of existing transactions are decrypted with a key built
          ' from the selected account id.
          encryptThirdParty = New EncryptData(Get_StringId(0, Integer.MaxValue), Get_StringId(ahAccountSelected.iIdAccount, Integer.MaxValue))
          Dim tree As System.Windows.Forms.TreeView = CType(Get_Plugin(_Pl_AcBook, True).ReturnControlOfItems(), System.Windows.Forms.TreeView)
          Dim stCat, stThirdParty, stDbfC, stIdTC, stFormatCheque As String, dr, drCheque As DataRow, dcAmount As Decimal, bAmountCreditOrDebit As Boolean
          Dim drForCheckCategorie() As DataRow
          ' Each existing transaction becomes one row; o is reused, so every cell is cleared
          ' before its column is filled.
          For Each row As DataRow In drForComparison
            stName_Rec = String.Empty : Thirdparty = String.Empty : MarkerRes = String.Empty
            For i = 0 To DGV_TCC.ColumnCount - 1
              o(i) = Nothing
              Select Case i
                Case DGV_TCC_Status.Index
                  o(i) = oIcon.ImageList_item.Images(_GFCyr_compared)
                Case DGV_TCC_n.Index
                  stName_Rec = row(_DBF_line).ToString
                  If stName_Rec <> String.Empty Then
                    o(i) = oIcon.ImageList_item.Images(_LinkGrey)
                  Else
                    o(i) = oIcon.ImageList_item.Images(_Transparent)
                  End If
                Case DGV_TCC_l.Index
                  Thirdparty = row(_DBF_link).ToString
                  If Thirdparty <> String.Empty Then
                    o(i) = Get_IconLink(ahAccountSelected, row(_DBF_link).ToString, True)
                  Else
                    o(i) = oIcon.ImageList_item.Images(_Transparent)
                  End If
                Case DGV_TCC_ms.Index
                  stCat = String.Empty
                  ' Get_stMarkerFromTC sets stCat; when it is not empty it names the marker image
                  ' to show, otherwise a generic marker icon is used.
                  MarkerRes = Get_stMarkerFromTC(CInt(row(_DBF_IdTC)), TCorTCPorTSO.TC, stCat)
                  If MarkerRes <> String.Empty Then
                    If stCat <> String.Empty Then
                      o(i) = oIcon.ImageList_mrk.Images.Item(stCat)
                    Else
                      o(i) = oIcon.ImageList_item.Images(_mrkCat)
                    End If
                  Else
                    o(i) = oIcon.ImageList_item.Images(_Transparent)
                  End If
                Case DGV_TCC_d.Index
                  o(i) = CDate(row(_DBF_dateoperation)).ToShortDateString & _Tiret2 & CDate(row(_DBF_dateexec)).ToShortDateString
                Case DGV_TCC_f_k.Index
                  o(i) = Get_KindTransaction(CType(CInt(row(_DBF_kind)), TCType))
                Case DGV_TCC_tp.Index
                  key = row(_DBF_idCB).ToString
                  If key <> String.Empty Then
                    dr = oDataSetMain.Tables(_T_CB).Rows.Find(key)
                    If Not dr Is Nothing Then
                      o(i) = dr(_DBF_Name).ToString
                    End If
                  End If
                Case DGV_TCC_cb_c.Index
                  kind = CType(CInt(row(_DBF_kind)), TCType)
                  ' Transfers and direct debits show the decrypted third party, and a failed
                  ' decryption shows a fixed message without stopping the row. Other kinds show
                  ' the cheque number found in _T_TCCheque.
                  If kind = TCType.Transfer OrElse kind = TCType.DirectDebit OrElse kind = TCType.TransferInternal Then
                    stThirdParty = row(_DBF_thirdParty).ToString
                    If stThirdParty <> String.Empty Then
                      Try
                        o(i) = encryptThirdParty.DecryptData(stThirdParty)
                      Catch ex As Exception
                        o(i) = oRM.GetString(_FTCI_DecryptError)
                      End Try
                    End If
                  Else
                    stDbfC = row(_DBF_dbf_c).ToString
                    If stDbfC <> String.Empty Then
                      stIdTC = row(_DBF_IdTC).ToString
                      drCheque = oDataSetMain.Tables(_T_TCCheque).Rows.Find(stIdTC)
                      If Not drCheque Is Nothing Then
                        stFormatCheque = String.Empty
                        If kind = TCType.Cheque OrElse kind = TCType.ChequePinned Then stFormatCheque = ahAccountSelected.stChequeMask
                        o(i) = FormatCheque_BddToDisplay(drCheque(_DBF_dbf_c).ToString, stFormatCheque)
                      End If
                    End If
                  End If
                Case DGV_TCC_cts.Index
                  dcAmount = CDec(row(_DBF_format_v))
                  ' bAmountCreditOrDebit is True for zero or positive amounts and is later passed
                  ' to Get_stCatRepartToolTipFromTC.
                  If dcAmount < 0 Then
                    bAmountCreditOrDebit = False
                  ElseIf dcAmount >= 0 Then
                    bAmountCreditOrDebit = True
                  End If
                  If CDec(row(_DBF_format_v)) <> 0 Then
                    ' A positive subcategory id means the transaction has a single category. Zero
                    ' means its categories live in the split table keyed by transaction id, shown
                    ' by name when only one is found.
                    If CInt(row(_DBF_id_sc)) > 0 Then
                      o(i) = Get_CatNodeFromID(tree, False, CInt(row(_DBF_IdCat)), 0).Text & SpaceEx(1) & _Tiret & SpaceEx(1) & Get_CatNodeFromID(tree, True, CInt(row(_DBF_IdCat)), CInt(row(_DBF_id_sc))).Text
                    Else
                      drForCheckCategorie = oDataSetMain.Tables(_DBF_T_CategoryReparty).Select(_DBF_Fk_TC & _DBF_OpEgal & CStr(CInt(row(_DBF_IdTC))))
                      If drForCheckCategorie.Length > 1 Then
                        o(i) = oRM.GetString(_FTCI_DGV_subCatRptMultiImport_TT)
                      Else
                        o(i) = Get_CatNodeFromID(tree, False, CInt(drForCheckCategorie(0).Item(_DBF_IdCategory)), 0).Text & SpaceEx(1) & _Tiret & SpaceEx(1) & Get_CatNodeFromID(tree, True, CInt(drForCheckCategorie(0).Item(_DBF_IdCategory)), CInt(drForCheckCategorie(0).Item(_DBF_id_sc))).Text & SpaceEx(2) & _DBF_PrevCat & SpaceEx(2) & drForCheckCategorie(0).Item(_DBF_line).ToString
                      End If
                    End If
                  End If
                Case DGV_TCC_f_v.Index
                  o(i) = FormatNumber_Transaction(CDec(row(_DBF_format_v)), ahAccountSelected.iNbDecimalMax, ahAccountSelected.iNbDecimalDisplay, True, False)
                Case Else
                  o(i) = Nothing
              End Select
            Next
            DGV_TCC.Rows.Add(o)
            DGV_TCC.Rows(iRow).Cells(DGV_TCC_Status.Index).ToolTipText = oRM.GetString(_FTCI_DGV_ComparedTC_TT)
            ' Tooltips are decrypted with the same account key as the third-party column.
            If stName_Rec <> String.Empty Then DGV_TCC.Rows(iRow).Cells(DGV_TCC_n.Index).ToolTipText = encryptThirdParty.DecryptData(stName_Rec)
            If Thirdparty <> String.Empty Then DGV_TCC.Rows(iRow).Cells(DGV_TCC_l.Index).ToolTipText = encryptThirdParty.DecryptData(Thirdparty)
            If MarkerRes <> String.Empty Then DGV_TCC.Rows(iRow).Cells(DGV_TCC_ms.Index).ToolTipText = MarkerRes
            DGV_CellForecolor(DGV_TCC, iRow, DGV_TCC_f_v.Index, CDec(row(_DBF_format_v)), ahAccountSelected.iNbDecimalMax)

            ' Split transactions also get the full split list as their tooltip.
            If CInt(row(_DBF_id_sc)) = 0 Then
              DGV_TCC.Rows(iRow).Cells(DGV_TCC_cts.Index).ToolTipText = Get_stCatRepartToolTipFromTC(tree, CInt(row(_DBF_IdTC)), bAmountCreditOrDebit, TCorTCPorTSO.TC, AccountBookSetting.A_NbDecimalMax, AccountBookSetting.A_NbDecimalDisplay)
            End If
            iRow = iRow + 1
          Next
          DGV_CellDefaultDeselect(DGV_TCC)
        End If
      End If
    Catch ex As Exception
      oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, _MsgTitle, MessageBoxButtons.OK, MessageBoxIcon.None)
    End Try
  End Sub

  Private Sub DGV_TCC_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs)
    If AccountBookVariable.bGlobalInProgress = False AndAlso e.ColumnIndex = DGV_TCC_f_v.Index Then DGVFormatting_CellForecolor(e)
  End Sub


  ''' <summary>
  ''' Copies a width change to the column at the same index in DGV_TCC, except DGV_TCC's last
  ''' column, so both grids stay aligned; it does nothing until Load completes.
  ''' </summary>
  Private Sub DGV_TCI_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs)
    Try
      If bRestoreLocation = False AndAlso e.Column.Index < DGV_TCC.Columns.Count - 1 Then
        DGV_TCC.Columns(e.Column.Index).Width = e.Column.Width
      End If
    Catch ex As Exception
      oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, _MsgTitle, MessageBoxButtons.OK, MessageBoxIcon.None)
    End Try
  End Sub

  ''' <summary>
  ''' Mirror of the handler above, copying DGV_TCC widths to DGV_TCI.
  ''' </summary>
  Private Sub DGV_TCC_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs)
    Try
      If bRestoreLocation = False AndAlso e.Column.Index < DGV_TCI.Columns.Count - 1 Then
        DGV_TCI.Columns(e.Column.Index).Width = e.Column.Width
      End If
    Catch ex As Exception
      oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, _MsgTitle, MessageBoxButtons.OK, MessageBoxIcon.None)
    End Try
  End Sub


  Private Sub DontKey(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
    e.Handled = True
  End Sub

  ''' <summary>
  ''' Changes which balance the totals compare against. dcTCAboveJour is recomputed for the day
  ''' after dtDateToBalanceExpected, with the checkbox state passed to Get_TCBalanceAtDate, and
  ''' rounded to the account's decimals; the totals are then redone. Valider also stamps this state
  ''' on every transaction it inserts.
  ''' </summary>
  Private Sub CB_Validated_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_Validated.CheckedChanged
    Try
      Dim iIdRepartForBalance As Integer
      Dim iIdAccountBook As Integer = CInt(Run_FunctionStaticFromPlugin(IO.Path.Combine(IO.Path.Combine(My.Application.Info.DirectoryPath, _PluginPath), _PluginUtil), _C, _IdTransferAccount, Nothing))
      iIdRepartForBalance = GetXml_KeyInteger(XmlDocReference, _Options_Graphic_IdRepartition, String.Empty)
      dcTCAboveJour = Math.Round(Get_TCBalanceAtDate(iIdAccountBook, iIdRepartForBalance, ahAccountSelected.iIdAccount.ToString, dtDateToBalanceExpected.AddDays(1), CB_Validated.Checked), ahAccountSelected.iNbDecimalMax)
      If CB_Validated.Checked Then
        L_Total.Text = oRM.GetString(_FTCI_ActualTC)
      Else
        L_Total.Text = oRM.GetString(_FTCI_ComparisonTCimportedAndActual_Rpt)
      End If

      Sum_validated()
    Catch ex As Exception
      oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, _MsgTitle, MessageBoxButtons.OK, MessageBoxIcon.None)
    End Try
  End Sub
#End Region
End Class
