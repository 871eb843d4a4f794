Imports GesFineClass.UIModule
Imports GesFineClass.FileModule
Imports GesFineClass.DatabaseModule
Imports GesFineClass.RGFModule
Imports GesFineClass.TreeModule
Imports GesFineClass.MBoxModule
Imports GesFineClass.AppModule
Imports GesFineClass.ThreadModule
Imports GesFineClass.ImportModule
Imports GesFineClass.MySQLiteModule
Imports GesFineClass.GFC
Imports GesFineClass.AnalysisModule
Imports GesFineClass.StatModule
Imports GesFineClass.GraModule

Imports GesFineBdd.BddMod
Imports GesFineBdd.Module_Title
Imports GesFineBdd.GesFine.Modules.Module_MessageBoxText
Imports GesFineBdd.Module_Subtitle

Imports GesFineMsg.MsgMod
Imports GesFineIcon.IconMod
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports System.Text
Imports ZedGraph
Imports System.Drawing.Drawing2D

Partial Public Class F_SG
    Inherits System.Windows.Forms.Form

#Region " Declarations Windows - SG - declarations de l'UI (User Interface) "

    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer

    Friend WithEvents ChB_Both As System.Windows.Forms.CheckBox
    Friend WithEvents DTP_End As GesFineClass.BufferedDateTimePicker
    Friend WithEvents CB_DateMax As System.Windows.Forms.ComboBox
    Friend WithEvents DTP_Start As GesFineClass.BufferedDateTimePicker
    Friend WithEvents CB_DateMin As System.Windows.Forms.ComboBox
    Friend WithEvents L_DateEnd As System.Windows.Forms.Label
    Friend WithEvents L_DateStart As System.Windows.Forms.Label
    Friend WithEvents L_DateMode As System.Windows.Forms.Label

    Friend WithEvents TS_SG As System.Windows.Forms.ToolStrip
    Friend WithEvents TSB_SelectScrips As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSCB_Price As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents TSL_Price As System.Windows.Forms.ToolStripLabel
    Friend WithEvents TSL_Grouping As System.Windows.Forms.ToolStripLabel
    Friend WithEvents TSCB_Grouping As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents TSCB_DataGain As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents TSL_DataGain As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ChB_HighOpenLowClose As System.Windows.Forms.CheckBox
    Friend WithEvents ChB_AdjustedClose As System.Windows.Forms.CheckBox
    Friend WithEvents TSS_1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSB_Open As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSL_ListName As System.Windows.Forms.ToolStripLabel
    Friend WithEvents TSB_GroupSecurity As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSB_GroupScrips As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSS_2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSDDB_LiveData As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents TSMI_LiveDataYes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_LiveDataNo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSDDB_BookmarkView As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents TSMI_Bookmark1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_Bookmark2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_Bookmark3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_Bookmark4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSTB_ListName As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents TSCB_GainGroupingBy As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents TSL_GainGroupingBy As System.Windows.Forms.ToolStripLabel

    Friend WithEvents TSB_SelectAll As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSB_New As System.Windows.Forms.ToolStripButton
    Friend WithEvents CMS_SG As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents TSMI_SelectAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_New As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents Panel1 As System.Windows.Forms.Panel

    Friend WithEvents ZGC_SG As ZedGraph.ZedGraphControl
    Friend WithEvents Panel2 As System.Windows.Forms.Panel

#End Region

#Region " F_SG - Load - Modifications de textes (Translate) "

    Public Sub Handler_F_SG()

        Try

            ' Ne pas charger plusieurs fois de suite
            If Not Created Then

                ' The two group buttons use CheckStateChanged rather than Click. Their
                ' handlers therefore also run when the check state is set from code, not only
                ' when the user clicks.
                AddHandler TSB_GroupSecurity.CheckStateChanged, AddressOf TSB_GroupSecurity_CheckStateChanged
                AddHandler TSB_GroupScrips.CheckStateChanged, AddressOf TSB_GroupScrips_CheckStateChanged
                ' This is GotFocus on the form itself, not on a child control.
                AddHandler Me.GotFocus, AddressOf F_SG_GotFocus
                AddHandler TSCB_Price.SelectedIndexChanged, AddressOf TSCB_Price_SelectedIndexChanged
                AddHandler TSCB_DataGain.SelectedIndexChanged, AddressOf TSCB_DataGain_SelectedIndexChanged
                AddHandler TSCB_Grouping.SelectedIndexChanged, AddressOf TSCB_Grouping_SelectedIndexChanged
                AddHandler TSCB_GainGroupingBy.SelectedIndexChanged, AddressOf TSCB_GainGroupingBy_SelectedIndexChanged
                AddHandler TSB_Open.Click, AddressOf TSB_Open_Click
                AddHandler TSB_SelectScrips.Click, AddressOf TSB_SelectScrips_Click
                AddHandler TSDDB_BookmarkView.DropDownOpening, AddressOf TSDDB_BookmarkView_DropDownOpening
                AddHandler TSMI_Bookmark1.Click, AddressOf TSMI_Bookmark1_Click
                AddHandler TSMI_Bookmark2.Click, AddressOf TSMI_Bookmark2_Click
                AddHandler TSMI_Bookmark3.Click, AddressOf TSMI_Bookmark3_Click
                AddHandler TSMI_Bookmark4.Click, AddressOf TSMI_Bookmark4_Click
                AddHandler CB_DateMin.SelectedIndexChanged, AddressOf CB_DateMin_SelectedIndexChanged
                AddHandler CB_DateMax.SelectedIndexChanged, AddressOf CB_DateMax_SelectedIndexChanged
                AddHandler DTP_Start.KeyPress, AddressOf DTP_Start_KeyPress
                AddHandler DTP_End.KeyPress, AddressOf DTP_End_KeyPress
                AddHandler DTP_Start.Validated, AddressOf DTP_Start_Validated
                AddHandler DTP_End.Validated, AddressOf DTP_End_Validated
                AddHandler DTP_Start.ValueChanged, AddressOf DTP_Start_ValueChanged
                AddHandler DTP_End.ValueChanged, AddressOf DTP_End_ValueChanged
                AddHandler DTP_Start.DropDown, AddressOf DTP_Start_DropDown
                AddHandler DTP_End.DropDown, AddressOf DTP_End_DropDown
                AddHandler DTP_Start.CloseUp, AddressOf DTP_Start_CloseUp
                AddHandler DTP_End.CloseUp, AddressOf DTP_End_CloseUp
                AddHandler ChB_HighOpenLowClose.CheckedChanged, AddressOf ChB_HighOpenLowClose_CheckedChanged
                AddHandler ChB_HighOpenLowClose.KeyDown, AddressOf ChB_HighOpenLowClose_KeyDown
                AddHandler ChB_AdjustedClose.CheckedChanged, AddressOf ChB_AdjustedClose_CheckedChanged
                AddHandler ChB_AdjustedClose.KeyDown, AddressOf ChB_AdjustedClose_KeyDown
                AddHandler ChB_Both.CheckedChanged, AddressOf ChB_Both_CheckedChanged
                AddHandler ChB_Both.KeyDown, AddressOf ChB_Both_KeyDown
                ' ContextMenuBuilder fires before the chart's right-click menu opens, so the
                ' form can change the menu items each time.
                AddHandler ZGC_SG.ContextMenuBuilder, AddressOf ZGC_SG_ContextMenuBuilder
                ' PointValueEvent supplies the tooltip text shown when the mouse is over a
                ' curve point.
                AddHandler ZGC_SG.PointValueEvent, AddressOf ZGC_SG_PointValueEvent
                AddHandler ZGC_SG.MouseMove, AddressOf ZGC_SG_MouseMove
                ' ZedGraph's MouseDownEvent and MouseUpEvent handlers return a Boolean. A True
                ' result stops the chart's own zoom and pan handling for that click.
                AddHandler ZGC_SG.MouseDownEvent, AddressOf ZGC_SG_MouseDownEvent
                AddHandler ZGC_SG.MouseUpEvent, AddressOf ZGC_SG_MouseUpEvent
                AddHandler ZGC_SG.Resize, AddressOf ZGC_SG_Resize
                AddHandler ZGC_SG.ZoomEvent, AddressOf ZGC_SG_ZoomEvent
                AddHandler TSB_SelectAll.Click, AddressOf TSB_SelectAll_Click
                AddHandler TSB_New.Click, AddressOf TSB_New_Click
                AddHandler TSMI_SelectAll.Click, AddressOf TSMI_SelectAll_Click
                AddHandler TSMI_New.Click, AddressOf TSMI_New_Click
                AddHandler TSMI_LiveDataYes.Click, AddressOf TSMI_LiveDataYes_Click
                AddHandler TSMI_LiveDataNo.Click, AddressOf TSMI_LiveDataNo_Click

            End If

        Catch ex As Exception

            ' The exception is not rethrown. The user sees the message and stack trace, and
            ' the form carries on with whatever handlers were added before the failure.
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, _sQUO_Youhaveanerrorintheprogram, MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try

    End Sub

    ''' <summary>
    ''' Sets every label and menu text from the resource manager and fills each combo with its
    ''' saved choice from XmlDocReference. Any exception is swallowed and turns into False.
    ''' Texts and combos set before the failing step keep their new values, so the form can be
    ''' left partly translated.
    ''' </summary>
    Public Function Translate_F_SG(ByVal oF_SG As F_SG) As Boolean

        Try

#Region " sGN_Group - Group "

            oF_SG.TSB_GroupSecurity.Text = oRM.GetString(_sQUO_GroupSecurityBy)

            oF_SG.TSB_GroupScrips.Text = oRM.GetString(_sQUO_GroupScrips)

#End Region

#Region " sGN_SecurityGroup - Group "

            oF_SG.TSB_New.Text = oRM.GetString(_sQUO_New)
            oF_SG.TSB_SelectAll.Text = oRM.GetString(_sQUO_SelectAll)

            oF_SG.TSMI_New.Text = oRM.GetString(_sQUO_New)
            oF_SG.TSMI_SelectAll.Text = oRM.GetString(_sQUO_SelectAll)

            oF_SG.TSB_Open.ToolTipText = oRM.GetString(_sQUO_Open)
            oF_SG.TSL_ListName.Text = oRM.GetString(_sQUO_SelectSecurityGainListName)

            oF_SG.TSB_SelectScrips.Text = oRM.GetString(_sQUO_SelectScrips)

#End Region

#Region " sGN_Price - Group "

            oF_SG.TSL_Price.Text = oRM.GetString(_sQUO_SGS_NotesPrice)

            ' The saved index is read with the _sQUO_Online key. The same key is used for each
            ' combo below, so all of them read from one settings group.
            Get_PriceOnlineCombo(oF_SG.TSCB_Price.ComboBox, GetXml_KeyInteger(XmlDocReference, _s_WInterdayAdjusted, _sQUO_Online), bGlobalInProgress)

#End Region


#Region " sGN_DataGain - Group "

            oF_SG.TSL_DataGain.Text = oRM.GetString(_sQUO_SGS_NotesReturns)

            Get_DataGainCombo(oF_SG.TSCB_DataGain.ComboBox, GetXml_KeyInteger(XmlDocReference, _s_WDataGain, _sQUO_Online), bGlobalInProgress)

#End Region

#Region " sGN_Grouping - Group "

            oF_SG.TSL_Grouping.Text = oRM.GetString(_sQUO_SGS_NotesFrequency)

            ' TSCB_Grouping and TSCB_GainGroupingBy are filled from separate saved settings.
            ' Changing one does not restore the other.
            Get_GroupingGraphCombo(oF_SG.TSCB_Grouping.ComboBox, GetXml_KeyInteger(XmlDocReference, _s_WSgis_Grouping, _sQUO_Online), bGlobalInProgress)

#End Region

#Region " sGN_Grouping - Group "

            ' This label takes the same frequency text as TSL_Grouping, so both labels show
            ' identical wording.
            oF_SG.TSL_GainGroupingBy.Text = oRM.GetString(_sQUO_SGS_NotesFrequency)

            Get_GainGroupingByCombo(oF_SG.TSCB_GainGroupingBy.ComboBox, GetXml_KeyInteger(XmlDocReference, _s_WGemis_GrainGroupingBy, _sQUO_Online), bGlobalInProgress)

#End Region

#Region " sGN_LiveData - Group "

            oF_SG.TSDDB_LiveData.Text = oRM.GetString(_sQUO_SGS_NotesLiveData)

            oF_SG.TSMI_LiveDataYes.Text = oRM.GetString(_sQUO_CB_Yes)
            oF_SG.TSMI_LiveDataNo.Text = oRM.GetString(_sQUO_CB_No)

#End Region

#Region " sGN_BookmarkView - Group "

            oF_SG.TSDDB_BookmarkView.Text = oRM.GetString(_sQUO_SGS_NotesBookmarkView)

            oF_SG.TSMI_Bookmark1.Text = oRM.GetString(_sQUO_SGS_BookmarkView1)
            oF_SG.TSMI_Bookmark2.Text = oRM.GetString(_sQUO_SGS_BookmarkView2)
            oF_SG.TSMI_Bookmark3.Text = oRM.GetString(_sQUO_SGS_BookmarkView3)
            oF_SG.TSMI_Bookmark4.Text = oRM.GetString(_sQUO_SGS_BookmarkView4)

            oF_SG.TSTB_ListName.ToolTipText = oRM.GetString(_sQUO_SecurityGainListName)

#End Region

#Region " sGN_Date - Group "

            oF_SG.L_DateMode.Text = oRM.GetString(_sQUO_LongCalendarDateMode)
            oF_SG.L_DateStart.Text = oRM.GetString(_sQUO_SGS_DateStart)
            oF_SG.L_DateEnd.Text = oRM.GetString(_sQUO_SGS_DateEnd)

            ' CType to an Enum does not check the value. An out-of-range integer saved in the
            ' settings reaches Get_DateMinCombo, Get_DateMaxCombo and Get_DateMaxDTP
            ' unchanged.
            Dim iCMX As Integer = GetXml_KeyInteger(XmlDocReference, _s_WDateMaxLong, _sQUO_Online)

            Dim iCMN As Integer = GetXml_KeyInteger(XmlDocReference, _s_WDateMinLong, _sQUO_Online)

            ' iCMX is passed as the CalendarDateMinFromDateMax value and iCMN as the
            ' CalendarDateMaxFromToday value. These are the same pairings the picker call
            ' below uses.
            Get_DateMinCombo(oF_SG.CB_DateMin, _sQUO_MinimumCalendarYear, CType(iCMX, CalendarDateMinFromDateMax), bGlobalInProgress)

            Get_DateMaxCombo(oF_SG.CB_DateMax, _sQUO_MaximumCalendarYearFromToday, CType(iCMN, CalendarDateMaxFromToday), bGlobalInProgress)

            ' Both pickers are set from the same two settings as the combos above, so the
            ' combos and the pickers start in step. Changing how either value is read or cast
            ' means changing all three calls together.
            Get_DateMaxDTP(oF_SG.DTP_Start, CType(iCMX, CalendarDateMinFromDateMax), oF_SG.DTP_End, CType(iCMN, CalendarDateMaxFromToday), bGlobalInProgress, False)

#End Region

#Region " sGN_DataToImport - Group "

            oF_SG.ChB_HighOpenLowClose.Text = oRM.GetString(_sQUO_HighOpenLowClose)
            oF_SG.ChB_AdjustedClose.Text = oRM.GetString(_sQUO_AdjustedClose)
            oF_SG.ChB_Both.Text = oRM.GetString(_sQUO_BothHighLowOpenCloseAdjustedClose)

#End Region

            ' True is returned only when every text and combo above was set without an
            ' exception.
            Return True

        Catch ex As Exception

            Return False

        End Try

    End Function

#End Region

End Class
