Partial Public Class F_BR
    Inherits Form

    ''' <summary>
    ''' Attaches the handlers of the form (PluginClass.LoadForm calls it once). F_BR.Translation.vb, left out, wired 70
    ''' handlers that exist in no file to controls that exist in no file; here the handlers the other files hold
    ''' are attached to the controls F_BR.designer.vb creates.
    ''' </summary>
    Public Sub Handler_F_BR()
        If Me.Created Then Return
        ' The four view buttons (CheckOnClick) of the toolbar: grid, by period, by category and period, by category.
        AddHandler Tbn_open.Click, AddressOf Btn_BR_Grid_Click
        AddHandler Tbn_Save.Click, AddressOf Btn_BR_ByPeriod_Click
        AddHandler Tbn_Calc.Click, AddressOf Btn_BR_ByCategoryPeriod_Click
        AddHandler Tbn_plot.Click, AddressOf Btn_BR_ByCategory_Click
        ' Expand and collapse the grid (F_BR.GridEvents.vb).
        AddHandler Tbn_ExpandAll.Click, AddressOf F_BR_GridViewExpandAll
        AddHandler Tbn_ReduceAll.Click, AddressOf F_BR_GridViewCollapseAll
        ' The graph: its layout, cursor and point tooltips (F_BR.GraphEvents.vb).
        AddHandler Graph_BR.Resize, AddressOf graph_Resize
        AddHandler Graph_BR.MouseMove, AddressOf zgwBR_MouseMove
        AddHandler Graph_BR.PointValueEvent, AddressOf Get_TooltipTextPerD
        AddHandler Graph_BR.MouseDownEvent, AddressOf GraphTransac_ObjectClick
        ' The reset button (shown when a filter is on, Update_BR_Grid).
        AddHandler ToolStripButton1.Click, AddressOf Btn_BR_Reset_Click
        ' The two pairs of pickers, their period presets and the third party (F_BR.FilterEvents.vb).
        AddHandler Cbx_dimension.SelectedIndexChanged, AddressOf CB_BudgetDesignation_SelectedIndexChanged
        AddHandler Cbx_typeReal.SelectedIndexChanged, AddressOf CB_BudgetDate_SelectedIndexChanged
        AddHandler Dt_Debut.ValueChanged, AddressOf DTP_DateMin_ValueChanged
        AddHandler Dt_Fin.ValueChanged, AddressOf DTP_DateMax_ValueChanged
        AddHandler Dt_Debut.DropDown, AddressOf dTP_DateMin_DropDown
        AddHandler Dt_Fin.DropDown, AddressOf dTP_DateMax_DropDown
        AddHandler Dt_Debut.CloseUp, AddressOf DTP_DateMin_DropDownClosed
        AddHandler Dt_Fin.CloseUp, AddressOf DTP_DateMax_DropDownClosed
        AddHandler Dt_Debut.KeyPress, AddressOf DTP_DateMin_KeyPress
        AddHandler Dt_Fin.KeyPress, AddressOf DTP_DateMax_KeyPress
        AddHandler Cbx_titreRevision.SelectedIndexChanged, AddressOf CB_BudgetDesignationPer_SelectedIndexChanged
        AddHandler Cbx_titreExercice.SelectedIndexChanged, AddressOf CB_BudgetDatePer_SelectedIndexChanged
        AddHandler Dt_titreDebut.ValueChanged, AddressOf DTP_DateMinPer_ValueChanged
        AddHandler Dt_titreFin.ValueChanged, AddressOf DTP_DateMaxPer_ValueChanged
        AddHandler Dt_titreDebut.DropDown, AddressOf dTP_DateMinPer_DropDown
        AddHandler Dt_titreFin.DropDown, AddressOf dTP_DateMaxPer_DropDown
        AddHandler Dt_titreDebut.CloseUp, AddressOf DTP_DateMinPer_DropDownClosed
        AddHandler Dt_titreFin.CloseUp, AddressOf DTP_DateMaxPer_DropDownClosed
        AddHandler Dt_titreDebut.KeyPress, AddressOf DTP_DateMinPer_KeyPress
        AddHandler Dt_titreFin.KeyPress, AddressOf DTP_DateMaxPer_KeyPress
        AddHandler Cb_BudgetSearch.SelectedIndexChanged, AddressOf CB_ThirdPartyPer_SelectedIndexChanged
        AddHandler Cb_BudgetSearch.TextChanged, AddressOf CB_ThirdPartyPer_TextChanged
        AddHandler Cb_BudgetSearch.KeyPress, AddressOf CB_ThirdPartyPer_KeyDownPress
    End Sub

    ''' <summary>
    ''' Translates the form (PluginClass.LoadForm, ReloadUserInterface). F_BR.Translation.vb's version texts only controls
    ''' that exist in no file; as it did for its own date combos, the period presets of the two pairs of pickers
    ''' are filled from the saved settings PluginClass checks (ReloadDateToday reads the same keys).
    ''' </summary>
    Public Function Translate_F_BR(ByVal oF_BR As F_BR) As Boolean
        Try
            With oF_BR
                Set_DatePresets(.Cbx_dimension, .Dt_Debut, KeyXmlConfig_BR_AmountCurrency, .Cbx_typeReal, .Dt_Fin, KeyXmlConfig_BR_AmountLabel)
                Set_DatePresets(.Cbx_titreRevision, .Dt_titreDebut, KeyXmlConfig_BR_IconSize_ComboBox, .Cbx_titreExercice, .Dt_titreFin, KeyXmlConfig_BR_WithTypeId_ComboBox)
                ' The dates are set: the grid's refresh (Update_BR_Grid) now queries.
                .bBR_DateInitialized = True
            End With
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Sub Set_DatePresets(ByVal oComboMin As ComboBox, ByVal oDtpMin As DateTimePicker, ByVal stKeyMin As String, ByVal oComboMax As ComboBox, ByVal oDtpMax As DateTimePicker, ByVal stKeyMax As String)
        Dim iMin As Integer = GetXml_KeyInteger(XmlDocReference, stKeyMin, KeyXmlConfig_Critere)
        Dim iMax As Integer = GetXml_KeyInteger(XmlDocReference, stKeyMax, KeyXmlConfig_Critere)
        Get_DateMinCombo(oComboMin, stKeyMin, iMin, bGlobalInProgress)
        Get_DateMaxCombo(oComboMax, stKeyMax, iMax, bGlobalInProgress)
        Get_DateMaxDTP(oDtpMin, iMin, oDtpMax, iMax, bGlobalInProgress, True)
    End Sub

End Class
