' Prepares this form to enter a new security and then shows it as a modal dialog. Add first runs a
' plugin routine, keeps the calling F_SM as parent, and clears the current security and the form's
' lists. It then sets default spinner values and fills the currency, nature, kind, source and
' ratio-type combos and the classification tree. After that, SSC_Set writes oSS into the controls.
' Last, it records the starting-year and name text, sets size and focus, and calls ShowDialog. Any
' exception along the way is reported through oMsg instead of being rethrown.
Imports GesFineBdd.BddMod

Partial Public Class F_S
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WithEvents lets handlers elsewhere in this partial class attach to these controls with
    ''' Handles clauses.
    ''' </summary>
    Friend WithEvents BT_56 As System.Windows.Forms.ToolStripButton
    Friend WithEvents BT_57 As System.Windows.Forms.ToolStripButton
    Friend WithEvents DG As System.Windows.Forms.DataGridView
    Friend WithEvents Bar_35773 As System.Windows.Forms.ToolStrip
    Friend WithEvents Tl_New As System.Windows.Forms.ToolStripButton
    Friend WithEvents BT_Save As System.Windows.Forms.ToolStripButton
    Friend WithEvents BT_InPortfolio As System.Windows.Forms.ToolStripButton
    Friend WithEvents BT_OutOfPortfolio As System.Windows.Forms.ToolStripButton
    Friend WithEvents Tl_Export As System.Windows.Forms.ToolStripButton
    Friend WithEvents TV As GesFineClass.BufferedTreeView
    Friend WithEvents TV_CMS As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents TVCMS_10102 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TVCMS_Bar As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TVCMS_Expand As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TVCMS_Iso As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TVCMS_Bar2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TVCMS_Delete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TVCMS_Move As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TVCMS_Modify As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TVCMS_SMI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Column89 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column43 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CBI_SSCRatioType As System.Windows.Forms.ComboBox
    Friend WithEvents Label123 As System.Windows.Forms.Label
    Friend WithEvents Label2949 As System.Windows.Forms.Label
    Friend WithEvents NUD_SSCShareByRatio As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label2914 As System.Windows.Forms.Label
    Friend WithEvents NUD_ShareByValue As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label2918 As System.Windows.Forms.Label
    Friend WithEvents BT_Family As System.Windows.Forms.Button
    Friend WithEvents CBI_SSCLiveFrequency As System.Windows.Forms.ComboBox
    Friend WithEvents TB_SSCBacktesting2 As System.Windows.Forms.TextBox
    Friend WithEvents Label2921 As System.Windows.Forms.Label
    Friend WithEvents CBI_SSCDistributionSource As System.Windows.Forms.ComboBox
    Friend WithEvents Label2943 As System.Windows.Forms.Label
    Friend WithEvents BT_PlugSSC As System.Windows.Forms.Button
    Friend WithEvents CB_SSCSecuritySource As System.Windows.Forms.ComboBox
    Friend WithEvents TB_SSCPeriod As System.Windows.Forms.TextBox
    Friend WithEvents CBI_SSCYieldSource As System.Windows.Forms.ComboBox
    Friend WithEvents Label2981 As System.Windows.Forms.Label
    Friend WithEvents Label2989 As System.Windows.Forms.Label
    Friend WithEvents Label2996 As System.Windows.Forms.Label
    Friend WithEvents BT_SSCStrategy As System.Windows.Forms.Button
    Friend WithEvents CBI_SSCLastFrequency As System.Windows.Forms.ComboBox
    Friend WithEvents TB_SSCOverlay As System.Windows.Forms.TextBox
    Friend WithEvents Label128 As System.Windows.Forms.Label
    Friend WithEvents CBI_SSCHistoricFrequency As System.Windows.Forms.ComboBox
    Friend WithEvents Label117 As System.Windows.Forms.Label
    Friend WithEvents CBI_SSCSource As System.Windows.Forms.ComboBox
    Friend WithEvents Label2700 As System.Windows.Forms.Label

    '******************************
    '*** Init
    '******************************
    Public Sub Add(ByVal oF_SMSelected As F_SM)
        ' A failure in any step, including the plugin calls, goes to the Catch at the end, which
        ' shows the message and stack trace. If that happens before ShowDialog, the form is never
        ' displayed.
        Try

            ' Holds the plugin's text result that is handed to Get_CurrencyCombo.
            Dim sTem As String

            'Add this security in temp Security DataBase
            Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, p(3)), p(1), p(5), New Object() {oRM.GetString(331), True})

            'Save parent form
            'Reset only security structure into this form:
            oF_SMParent = oF_SMSelected
            ' oSS is cleared before SSC_Reset and SSC_SetModifyNew run, so a security loaded
            ' earlier on this form instance is not carried into the new entry.
            oSS = Nothing
            SSC_Reset()
            SSC_SetModifyNew(Me, String.Empty)
            'Reset into Form:
            SSC_ResetLov(Me)

            'Frequency combo
            NUD_SSCInceptionValue.Value = 4
            ' Defaults for the value spinners: inception 4, live 3, historic 2.
            NUD_SSCLiveValue.Value = 3
            NUD_SSCHistoricValue.Value = 2

            'Currency combo
            sTem = Run_FunctionStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, p(3)), p(15), p(6), Nothing).ToString
            ' ToString is called on the plugin's return value, so a Nothing result throws here and
            ' ends up in the Catch.
            Get_CurrencyCombo(CB_SSCUrrency, False, sTem, bGlobalInProgress)
            'Security Nature
            Get_SecurityNatureCombo(CBI_SSCNature, p(11), False, Nothing, bGlobalInProgress)
            'Security Kind
            Get_SecurityKindCombo(CBI_SSCKind, p(17), Nothing, bGlobalInProgress)
            'Price source combo
            BT_SSCServer.Visible = False

            ' Price-server controls are hidden first. The calls after the closing and live source
            ' combos then set their visibility from oSS.iSourcePriceClosing and
            ' oSS.iSourcePriceLive, compared with the matching Joker source values.
            SSC_SetVisible_PriceServer(False)
            ' This is the only source combo given Excel as its source value and False as its
            ' fourth argument. Every other combo gets a Joker value and True.
            Get_SourceCombo(CBI_SSCLastFrequency, p(13), SourceImportedData.Excel, False, False, False, 0, bGlobalInProgress)
            ' This is the only source combo called with True as its sixth argument.
            Get_SourceCombo(CBI_SSCInceptionFrequency, p(12), SourceImportedData.JokerLastBySecurity, True, False, True, 0, bGlobalInProgress)
            Get_SourceCombo(CB_SSCSecuritySource, p(14), SourceImportedData.JokerDistributionBySecurity, True, False, False, 0, bGlobalInProgress)
            SSC_SetVisible_PriceServer(oSS.iSourcePriceClosing, SourceImportedData.JokerLastBySecurity)
            Get_SourceCombo(CBI_SSCDistributionSource, p(9), SourceImportedData.JokerDistributionBySecurity, True, False, False, 0, bGlobalInProgress)
            Get_SourceCombo(CBI_SSCLiveFrequency, p(10), SourceImportedData.JokerLiveBySecurity, True, False, False, 0, bGlobalInProgress)
            SSC_SetVisible_PriceServer(oSS.iSourcePriceLive, SourceImportedData.JokerLiveBySecurity)
            Get_SourceCombo(CBI_SSCHistoricFrequency, p(7), SourceImportedData.JokerHistoricBySecurity, True, False, False, 0, bGlobalInProgress)
            Get_SourceCombo(CBI_SSCYieldSource, p(8), SourceImportedData.JokerYieldBySecurity, True, False, False, 0, bGlobalInProgress)
            ' CBI_SSCSource uses JokerDistributionBySecurity, the same source value as
            ' CB_SSCSecuritySource and CBI_SSCDistributionSource.
            Get_SourceCombo(CBI_SSCSource, p(18), SourceImportedData.JokerDistributionBySecurity, True, False, False, 0, bGlobalInProgress)
            'Ratio type combo
            Get_RatioTypeCombo(CBI_SSCRatioType, p(16), True, bGlobalInProgress)
            'Percent share ratio
            NUD_SSCShareByRatio.Value = 5
            ' Fills TV with the classification and expands it one level. Like the combos, this is
            ' done before SSC_Set copies oSS into the form.
            TVClassificationLoad(TV)
            Treeview_Expand1Level(TV, 0)

            'Set value into Form:
            SSC_Set(oSS)

            ' Taken after SSC_Set, so sSCO_Pre holds the starting-year text and sSCO_Suf holds the
            ' name with every SpaceEx(1) occurrence removed.
            sSCO_Pre = TB_SSCStartingYear.Text
            sSCO_Suf = TB_SSCName.Text.Replace(SpaceEx(1), String.Empty)
            ' Sets the window to the stored iSizeWidth by iSizeHeigth size each time Add runs.
            Size = New System.Drawing.Size(iSizeWidth, iSizeHeigth)
            TB_SSCStartingYear.Select()
            ' Selects the TV_SSC node whose key equals TV_SsTy.Name.
            TV_SSC.SelectedNode = TV_SSC.Nodes.Item(TV_SsTy.Name)
            ' TopMost keeps the dialog above other windows. ShowDialog then blocks Add until the
            ' form is closed.
            TopMost = True
            ShowDialog()
        Catch ex As Exception : oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, p(0), MessageBoxButtons.OK, MessageBoxIcon.None) : End Try
    End Sub

End Class
