' Shows the securities held in the checked accounts as a paged chart of horizontal bars: a balance
' pane on the left, a value/credit/debit pane on the right and a title strip across the top. Calc
' loads the security time series for the picked reference date. SortTable turns them into parallel
' per-security arrays kept in the Calc* fields and orders them by the chosen sort. LoadGraph cuts
' one page out of those arrays and builds the panes, which Graph_Account and Graph_Line then
' format. The page buttons and the bar click reuse those fields together with
' m_iGraph_PageLineCount and the page number kept in TSL_StateS_Page.Tag, without reloading data.
' Handler_F_StateS must run before the form is created, and Presentation_F_StateS before its
' handle exists, so that events are wired once, the date picker is hosted in the toolbar and
' m_TSHeight is ready for layout.
Option Explicit On
Option Strict On
Imports System.IO
Imports GesFineBdd
Imports GesFineBdd.BddMod
Imports GesFineBdd.GesFineColor

Partial Public Class F_StateS
    Inherits System.Windows.Forms.Form
#Region "Constructeur"
    ''' <summary>
    ''' InitializeComponent has to run first because every handler and formatting routine below
    ''' reads the designer controls it creates.
    ''' </summary>
    Public Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().

    End Sub
#End Region
#Region "Form"
    'Gestion des elements du Forms
    Public WithEvents oDTP_DateReference As New DateTimePicker
#End Region
#Region "Handler_F_StateS"
    'Traitement des handlers des objets de la forms
    Sub Handler_F_StateS()

        ' Wiring only happens while the form is not yet created, so a later call adds no second
        ' registration; a duplicate AddHandler would make each handler run once per registration.
        Try
            If Not MyBase.Created Then
                'Générique
                AddHandler Graph_StateS.Resize, AddressOf Graph_ZedResize

                'Menu Contextuel Graph
                AddHandler Graph_StateS.ContextMenuBuilder, AddressOf Graph_ContextMenu
                ' ZedGraph asks this handler for the tooltip text when point values are shown; the
                ' text depends on the curve label set in LoadGraph.
                AddHandler Graph_StateS.PointValueEvent, AddressOf Graph_PointValue
                ' MouseMove only switches the cursor, while MouseDownEvent decides between opening
                ' details for a bar and normal zooming.
                AddHandler Graph_StateS.MouseMove, AddressOf Graph_ZedMouseMove
                AddHandler Graph_StateS.MouseDownEvent, AddressOf Graph_ZedMouseDown

                'Handlers controles
                AddHandler TSCB_StateS_Sort.SelectedIndexChanged, AddressOf TSCB_StateS_Sort_SelelectedIndexChanged
                ' Both combo handlers persist their index and recalculate, but only while
                ' StateSVariable.bGlobalInProgress is False, so filling the combos
                ' programmatically does not start a calculation.
                AddHandler TSCB_StateS_Live.SelectedIndexChanged, AddressOf TSCB_StateS_Live_SelelectedIndexChanged
                AddHandler Btn_StateS_Previous.Click, AddressOf Btn_StateS_Previous_Click
                AddHandler Btn_StateS_Next.Click, AddressOf Btn_StateS_Next_Click
                ' Previous and Next only redraw from the cached Calc* arrays; Refresh goes through
                ' Run_Calc.
                AddHandler Btn_StateS_Calc.Click, AddressOf Btn_StateS_Calc_Click

                'DateTimePicker
                AddHandler oDTP_DateReference.Validated, AddressOf oDTP_DateReference_Validated
                ' ValueChanged only raises m_bDTPValueChange; Validated does the recalculation, so
                ' typing a date triggers at most one Calc when the picker loses focus.
                AddHandler oDTP_DateReference.ValueChanged, AddressOf oDTP_DateReference_ValueChanged
                ' DropDown removes the ValueChanged handler and CloseUp adds it back, so browsing
                ' the calendar does not raise the flag; these two must stay paired.
                AddHandler oDTP_DateReference.DropDown, AddressOf oDTP_DateReference_DropDown
                AddHandler oDTP_DateReference.CloseUp, AddressOf oDTP_DateReference_CloseUp
                ' Enter in the picker moves focus to the graph so that Validated fires and
                ' recalculates.
                AddHandler oDTP_DateReference.KeyPress, AddressOf oDTP_DateReference_KeyPress
            End If
        Catch ex As Exception
            ' Wiring errors are shown with message and stack trace rather than stopping form
            ' creation.
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, NameSub, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
#End Region
#Region "Translate_F_StateS"
    ''' <summary>
    ''' The delegate lets other threads or callers marshal the translation onto the form through
    ''' Invoke with the target form as argument.
    ''' </summary>
    Public Delegate Sub Translate_F_StateSDelegateHandler(ByVal oF_StateS As F_StateS)
    Public Translate_F_StateSDelegate As New Translate_F_StateSDelegateHandler(AddressOf Translate_F_StateS)
    ''' <summary>
    ''' Returns True when every caption and combo was set; any exception makes it return False
    ''' without a message.
    ''' </summary>
    Function Translate_F_StateS(ByVal oF_StateS As F_StateS) As Boolean
        Try
            'Définit la langue des controles de la forms Securities principale
            oF_StateS.Btn_StateS_Previous.Text = oRM.GetString("Previous")
            oF_StateS.Btn_StateS_Next.Text = oRM.GetString("Next")
            oF_StateS.TSL_DateReference.Text = oRM.GetString("Page")
            oF_StateS.TSL_StateS_Sort.Text = oRM.GetString("Accounts sort by :")
            ' The sort combo is refilled by BddMod with the saved A_State_SecuritySort index; that
            ' index is the one SortTable switches on (0 name, 1 to 4 numeric keys).
            Call BddMod.Get_StateSSortCombo(oF_StateS.TSCB_StateS_Sort.ComboBox, GetXml_KeyInteger(XmlDocReference, "A_State_SecuritySort", NameSub), StateSVariable.bGlobalInProgress)
            oF_StateS.TSL_StateS_Live.Text = oRM.GetString("Operate only on :")
            ' The live-price combo is restored from the saved P_Online index; Calc and the bar
            ' click both read its SelectedIndex.
            Call BddMod.Get_PriceOnlineCombo(oF_StateS.TSCB_StateS_Live.ComboBox, GetXml_KeyInteger(XmlDocReference, "P_Online", NameSub), StateSVariable.bGlobalInProgress)
            oF_StateS.Btn_StateS_Calc.Text = oRM.GetString("Refresh")
            Return True
        Catch ex As Exception
            ' Failures are swallowed so a missing resource string does not block the form.
            Return False
        End Try
    End Function
#End Region
#Region "Presentation_F_StateS"
    Public Delegate Sub Presentation_F_StateSDelegateHandler(ByVal oF_StateS As F_StateS)
    Public Presentation_F_StateSDelegate As New Presentation_F_StateSDelegateHandler(AddressOf Presentation_F_StateS)
    Dim m_TSHeight As Integer
    ''' <summary>
    ''' Applies fonts, colors and icons; re-run on theme change, it restyles existing panes, and on
    ''' its first run it also hosts the date picker in the toolbar.
    ''' </summary>
    Function Presentation_F_StateS(ByVal oF_StateS As F_StateS) As Boolean
        Try
            oF_StateS.Font = oFontMain
            ' m_TSHeight scales a 30 pixel strip by the current DPI, taking 13 as the base font
            ' height, e.g. 30 * 26 / 13 = 60 at double scale; it sizes the title pane and offsets
            ' the data panes in Graph_ZedResize and is subtracted in Calc's page size.
            m_TSHeight = CType(30 * oF_StateS.CurrentAutoScaleDimensions.Height / 13, Integer)
            oF_StateS.TSL_DateReference.ForeColor = ColorTextControl
            oF_StateS.TSL_StateS_Sort.ForeColor = ColorTextControl
            oF_StateS.TSL_StateS_Live.ForeColor = ColorTextControl
            oF_StateS.TSL_StateS_Page.ForeColor = ColorTextControl
            oF_StateS.TSL_Title.ForeColor = ColorTextSelect
            ' The title uses the main font one point larger with Bold added to whatever style it
            ' already has.
            oF_StateS.TSL_Title.Font = New Font(oFontMain.Name, oFontMain.Size + 1, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            oF_StateS.Btn_StateS_Calc.Image = oIcon.ImageList_generic.Images("icon_refresh.ico")
            oF_StateS.Btn_StateS_Previous.Image = oIcon.ImageList_nav.Images("icon_left.ico")
            oF_StateS.Btn_StateS_Next.Image = oIcon.ImageList_nav.Images("icon_right.ico")
            oF_StateS.Graph_StateS.MasterPane.Border.Color = ColorGraphBack
            oF_StateS.Graph_StateS.BackColor = ColorGraphBack
            ' Panes can only be restyled once the control exists; before that LoadGraph has not
            ' built any.
            If oF_StateS.IsHandleCreated Then
                ' Only when exactly two panes are present are they restyled here, the first as the
                ' balance pane and the second as the variation pane, followed by a redraw.
                If oF_StateS.Graph_StateS.MasterPane.PaneList.Count = 2 Then
                    Call Formating_Account(oF_StateS.Graph_StateS.MasterPane.PaneList(0))
                    Call Formating_Line(oF_StateS.Graph_StateS.MasterPane.PaneList(1))
                    oF_StateS.Graph_StateS.Invalidate()
                End If
            End If

            ' Hosting the picker is done only before the handle exists, so a second Presentation
            ' call does not insert a second host into the toolbar.
            If Not oF_StateS.IsHandleCreated Then
                oDTP_DateReference.Format = DateTimePickerFormat.Short
                oDTP_DateReference.Width = DTPInToolBarScale
                ' Index 1 places the picker right after the first toolbar item.
                Tool_StateS.Items.Insert(1, New ToolStripControlHost(oDTP_DateReference))
            End If
            ' Returns True once all styling is applied, False on any exception.
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Puts the current theme colors on the balance pane; the bar gradient is reapplied by label
    ''' because ZedGraph keeps the fill on each curve.
    ''' </summary>
    Private Sub Formating_Account(ByVal selectPane As ZedGraph.GraphPane)

        ' Errors are reported in a dialog and leave the pane partly styled.
        Try
            With selectPane
                .Fill.Color = ColorGraphBack
                .Chart.Fill.Type = ZedGraph.FillType.Solid
                .Chart.Fill.Color = ColorGraphBackChart
                .Chart.Border.Color = ColorGraphAxis
                With .YAxis
                    .Scale.FontSpec.FontColor = ColorGraphText
                    ' Scale fonts are two points below the main font height so labels stay smaller
                    ' than the title.
                    .Scale.FontSpec.Size = oFontMain.Height - 2
                    .MajorGrid.Color = ColorGraphGrid
                    .MajorTic.Color = ColorGraphAxis
                    .MinorTic.Color = ColorGraphAxis
                End With
                With .Y2Axis
                    ' Y2 carries the value/percentage labels of the balance bars, so it gets the
                    ' line-value color instead of the plain text color.
                    .Scale.FontSpec.FontColor = ColorGraphLineValue
                    .Scale.FontSpec.Size = oFontMain.Height - 2
                    .MajorGrid.Color = ColorGraphGrid
                    .MajorTic.Color = ColorGraphAxis
                    .MinorTic.Color = ColorGraphAxis
                End With
                With .XAxis
                    .Scale.FontSpec.Size = oFontMain.Height - 2
                End With
            End With
            ' Only bar curves are touched, and only the one labelled "Balance" gets a new
            ' gradient.
            For i As Integer = 0 To selectPane.CurveList.Count - 1
                If selectPane.CurveList.Item(i).IsBar Then
                    Select Case selectPane.CurveList.Item(i).Label.Text
                        Case "Balance"
                            ' The gradient runs from the second balance color to the first, the
                            ' same order LoadGraph uses when it creates the bar.
                            CType(selectPane.CurveList.Item(i), ZedGraph.BarItem).Bar.Fill = New ZedGraph.Fill(ColorGraphBarBalance2, ColorGraphBarBalance1)
                    End Select
                End If
            Next
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, NameSub, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    ''' <summary>
    ''' Restyles the variation pane; the Y axis holds the debit labels and Y2 the credit labels, so
    ''' each axis text takes its bar's color.
    ''' </summary>
    Private Sub Formating_Line(ByVal selectPane As ZedGraph.GraphPane)

        ' Errors are reported in a dialog and leave the pane partly styled.
        Try
            With selectPane
                .Fill.Color = ColorGraphBack
                .Chart.Fill.Type = ZedGraph.FillType.Solid
                .Chart.Fill.Color = ColorGraphBackChart
                .Chart.Border.Color = ColorGraphAxis
                With .YAxis
                    ' Y axis text uses the debit color because Graph_Line puts the negative-value
                    ' labels on this axis.
                    .Scale.FontSpec.FontColor = ColorGraphBarDebit1
                    .Scale.FontSpec.Size = oFontMain.Height - 2
                    .MajorGrid.Color = ColorGraphGrid
                    .MajorTic.Color = ColorGraphAxis
                    .MinorTic.Color = ColorGraphAxis
                End With
                With .Y2Axis
                    ' Y2 text uses the credit color because Graph_Line puts the positive-value
                    ' labels on it.
                    .Scale.FontSpec.FontColor = ColorGraphBarCredit1
                    .Scale.FontSpec.Size = oFontMain.Height - 2
                    .MajorGrid.Color = ColorGraphGrid
                    .MajorTic.Color = ColorGraphAxis
                    .MinorTic.Color = ColorGraphAxis
                End With
                With .XAxis
                    .Scale.FontSpec.Size = oFontMain.Height - 2
                    ' The X axis line itself is recolored here, unlike in Formating_Account.
                    .Color = ColorGraphAxis
                End With
            End With
            ' Credit and Debit bars get their gradients again by label; the gray "Value" bar keeps
            ' its fixed fill.
            For i As Integer = 0 To selectPane.CurveList.Count - 1
                If selectPane.CurveList.Item(i).IsBar Then
                    Select Case selectPane.CurveList.Item(i).Label.Text
                        Case "Credit"
                            CType(selectPane.CurveList.Item(i), ZedGraph.BarItem).Bar.Fill = New ZedGraph.Fill(ColorGraphBarCredit2, ColorGraphBarCredit1)
                        Case "Debit"
                            ' The debit gradient runs in the opposite order to the credit one
                            ' (first color, then second), matching LoadGraph.
                            CType(selectPane.CurveList.Item(i), ZedGraph.BarItem).Bar.Fill = New ZedGraph.Fill(ColorGraphBarDebit1, ColorGraphBarDebit2)

                    End Select
                End If
            Next
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, NameSub, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
#End Region
#Region "LoadPara"
    Public Delegate Sub LoadParameterDelegateHandler()
    Public LoadParameterDelegate As New LoadParameterDelegateHandler(AddressOf LoadPara)
    ''' <summary>
    ''' Reads the decimal settings through a static call into Setting.dll in the plugin's Setting
    ''' folder; every FormatNumber_Transaction call in this form reads them through StateSSetting.
    ''' </summary>
    Private Sub LoadPara()
        Try
            ' Nothing is loaded while the form is disposing, disposed or not yet created, because
            ' the delegate may be invoked at those times.
            If Not (Me.Disposing OrElse Me.IsDisposed OrElse Not Me.Created) Then
                'Recuperation du nombre de decimales
                StateSSetting.A_NbDecimalMax = CType(Run_FunctionStaticFromPlugin(IO.Path.Combine(IO.Path.Combine(oPlugin.Info.DirectoryPath, "Setting"), "Setting.dll"), "Public", "Get_NbDecimalMax", Nothing), Integer)
                ' A_NbDecimalMax and A_NbDecimalDisplay are always passed together to
                ' FormatNumber_Transaction below.
                StateSSetting.A_NbDecimalDisplay = CType(Run_FunctionStaticFromPlugin(IO.Path.Combine(IO.Path.Combine(oPlugin.Info.DirectoryPath, "Setting"), "Setting.dll"), "Public", "Get_NbDecimalDisplay", Nothing), Integer)

            End If
        Catch ex As Exception
            ' Load errors are shown but leave the previous decimal settings in place.
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Erreur :", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

#End Region
#Region "Calc"
    ''' <summary>
    ''' Security ids are kept as Double because they are handed to ZedGraph as point values; every
    ''' Calc* array shares one index per security after SortTable.
    ''' </summary>
    Dim CalcSecurity As Double() = Nothing
    ''' <summary>
    ''' Display names, with the currency suffix and padding applied by SortTable.
    ''' </summary>
    Dim CalcNameSecurity As String() = Nothing
    Dim CalcQtty As Decimal() = Nothing
    ''' <summary>
    ''' Filled through SortTable's statNbValue_Array parameter, so it holds what SecurityTSCalcul
    ''' writes there; LoadGraph uses it for the balance bars.
    ''' </summary>
    Dim CalcValueDate As Decimal() = Nothing
    ''' <summary>
    ''' Filled through SortTable's statNbPru_Array parameter; LoadGraph uses it for the credit/debit
    ''' bars.
    ''' </summary>
    Dim CalcValueClose As Decimal() = Nothing
    ''' <summary>
    ''' Filled through SortTable's statNbClose_Array parameter; LoadGraph uses it for the gray value
    ''' bar.
    ''' </summary>
    Dim CalcValuePRU As Decimal() = Nothing
    ''' <summary>
    ''' Variation arrays hold Decimal.MaxValue or Decimal.MinValue where no variation was computed;
    ''' LoadGraph reads them directly from these fields.
    ''' </summary>
    Dim CalcValueVar1D As Decimal() = Nothing
    Dim CalcValueVarYTD As Decimal() = Nothing
    ''' <summary>
    ''' Rows per page; 12 is only a starting value, since Calc recomputes it from the available
    ''' height before each build.
    ''' </summary>
    Dim m_iGraph_PageLineCount As Integer = 12

    'Déclare la procedure de remplissage
    Public Delegate Sub LoadMainDelegateHandler(ByVal oRefreshType As RefreshType)
    ''' <summary>
    ''' The delegate lets outside code request a refresh with a RefreshType, for example after
    ''' database changes.
    ''' </summary>
    Public LoadMainDelegate As New LoadMainDelegateHandler(AddressOf Calc)
    ''' <summary>
    ''' Reloads data, sorts it, fixes the page and navigation state, then draws through LoadGraph.
    ''' </summary>
    Private Sub Calc(ByVal oRefreshType As GesFineBdd.BddMod.RefreshType)
        Try
            ' Skips the work when the form is closing or not yet created, since the delegate can
            ' arrive at those times.
            If Not (Me.Disposing OrElse Me.IsDisposed OrElse Not Me.Created) Then

                'Rafraichit la liste des portefeuilles submit for security
                Dim bCheckAccountSecurity As Boolean = False
                ' Any refresh other than a transaction change rebuilds the chart; a transaction
                ' change rebuilds it only when the live combo is on index 1.
                If oRefreshType <> RefreshType.BddTransactionChange Then
                    bCheckAccountSecurity = True
                ElseIf Me.TSCB_StateS_Live.SelectedIndex = 1 Then
                    bCheckAccountSecurity = True
                Else
                    ' Otherwise nothing is recomputed and only the list/graph call is made with
                    ' True.
                    Run_SubStaticFromPlugin(IO.Path.Combine(oPlugin.Info.DirectoryPath, "BaseModelMain"), "Public", "Graph_AccountSecurityListShowOrGraph", New Object() {True})
                End If

                If bCheckAccountSecurity Then
                    ' Called with the localized "List" text before loading; LoadGraph repeats this
                    ' call and ends with the True-only form.
                    Run_SubStaticFromPlugin(IO.Path.Combine(oPlugin.Info.DirectoryPath, "BaseModelMain"), "Public", "Graph_AccountSecurityListShowOrGraph", New Object() {oRM.GetString("List"), True})

                    'Paramètres de sélection dans setting
                    Dim m_iAccountSecuritySelect As Integer = GetXml_KeyInteger(XmlDocReference, "A_State_AccountSecuritySelect", String.Empty)
                    ' Number of ticker years to load is read from Setting.dll through a static
                    ' plugin call.
                    Dim m_iSecurityTickerNbYear As Integer = CType(Run_FunctionStaticFromPlugin(System.IO.Path.Combine(IO.Path.Combine(oPlugin.Info.DirectoryPath, "Setting"), "Setting.dll"), "Public", "Get_SecurityTickerNbYear", Nothing), Integer)
                    Dim m_stIdAccountSecuritySelect As String = String.Empty
                    ' The returned list of checked accounts is used later by LoadGraph, which
                    ' joins element 1 of each entry into the title text.
                    Dim m_oAccountSecurity As ArrayList = Get_AccountListSecurityCheck(m_stIdAccountSecuritySelect)
                    ' Referential currency: names of securities in another currency get a
                    ' conversion suffix, and the totals and tooltips show this currency.
                    Dim m_stCurrency As String = Run_FunctionStaticFromPlugin(System.IO.Path.Combine(oPlugin.Info.DirectoryPath, GFExeName), GFForPluginClass, "Get_ReferentialCurrencyAccount", Nothing).ToString

                    'Selectionne le dataset dans les datatables
                    SecurityTSLoad(m_iAccountSecuritySelect, m_iSecurityTickerNbYear, oRefreshType, _
                                   "SecurityAccountView", "SecurityView", Me.TSCB_StateS_Live.SelectedIndex, _
                                    False, m_stIdAccountSecuritySelect, True, Nothing, _
                                   Me.oDTP_DateReference.Value.Date, True, m_stCurrency, True)

                    'Recupère le treeview dans Accountlist.dll
                    Dim m_oTreeView As TreeView = CType(GesFineBdd.BddMod.Get_Plugin("AccountList", True).ReturnControlOfItems, TreeView)
                    ' SortTable receives the Calc* fields ByRef and replaces them with freshly
                    ' sized, sorted arrays.
                    Call SortTable(m_oTreeView, m_stCurrency, CalcSecurity, CalcNameSecurity, CalcQtty, CalcValueDate, CalcValueClose, CalcValuePRU, CalcValueVar1D, CalcValueVarYTD) 'Remplir le tableau de ressources

                    ' Height left for bars divided by three text lines per row, e.g. (600 - 30 -
                    ' 30 - 2) / ((13 + 2) * 3) = 538 / 45 = 11.96, which CType rounds to 12 rows.
                    m_iGraph_PageLineCount = CType((Me.Parent.Height - Tool_StateS.Height - m_TSHeight - 2) / ((oFontMain.Height + 2) * 3), Integer)
                    Dim m_Page As Integer = 1

                    ' Stays Nothing until SortTable has added at least one security.
                    If Not CalcNameSecurity Is Nothing Then
                        ' Page count rounds up, e.g. 25 securities at 12 rows gives Ceiling(2.08)
                        ' = 3 pages.
                        Dim m_oPageFinal As Integer = CType(Math.Ceiling(CalcSecurity.Length / m_iGraph_PageLineCount), Integer)
                        ' The page kept in the Tag survives a recalculation only if it is above 1
                        ' and still exists; e.g. page 3 with a list shrunk to 2 pages falls back
                        ' to 1, and a Nothing Tag converts to 0 and also gives 1.
                        If CType(TSL_StateS_Page.Tag, Integer) > 1 AndAlso CType(TSL_StateS_Page.Tag, Integer) <= m_oPageFinal Then
                            m_Page = CType(TSL_StateS_Page.Tag, Integer)
                        Else
                            m_Page = 1
                        End If
                        ' The Tag is the only place the current page is stored; both page buttons
                        ' and the bar click read it back.
                        TSL_StateS_Page.Tag = m_Page
                        TSL_StateS_Page.Text = oRM.GetString("Page") & m_Page & " of " & m_oPageFinal
                        ' When all securities fit on one page the whole navigation group is
                        ' hidden.
                        If CalcSecurity.Length <= m_iGraph_PageLineCount Then
                            Btn_StateS_Separator1.Visible = False
                            TSL_StateS_Page.Visible = False
                            Btn_StateS_Next.Visible = False
                            Btn_StateS_Previous.Visible = False
                        Else
                            ' On page 1 only Next is usable, on the last page only Previous, in
                            ' between both.
                            If m_Page = 1 Then
                                Btn_StateS_Previous.Enabled = False
                                Btn_StateS_Next.Enabled = True
                            ElseIf m_Page = m_oPageFinal Then
                                Btn_StateS_Previous.Enabled = True
                                Btn_StateS_Next.Enabled = False
                            Else
                                Btn_StateS_Previous.Enabled = True
                                Btn_StateS_Next.Enabled = True
                            End If
                            Btn_StateS_Separator1.Visible = True
                            TSL_StateS_Page.Visible = True
                            Btn_StateS_Next.Visible = True
                            Btn_StateS_Previous.Visible = True
                        End If
                    Else
                        ' Clearing the Tag makes the next calculation start from page 1.
                        TSL_StateS_Page.Tag = Nothing
                        Btn_StateS_Separator1.Visible = False
                        TSL_StateS_Page.Visible = False
                        Btn_StateS_Next.Visible = False
                        Btn_StateS_Previous.Visible = False
                    End If
                    ' The Calc* arrays are passed in the same positional order as to SortTable, so
                    ' each keeps the role that position had there.
                    Call LoadGraph(m_oAccountSecurity, m_stCurrency, CalcSecurity, CalcNameSecurity, CalcQtty, CalcValueDate, CalcValueClose, CalcValuePRU, m_Page)

                End If
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, NameSub, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Builds one entry per security into the ByRef arrays, fills the figures through
    ''' SecurityTSCalcul, then orders all arrays together by the sort combo.
    ''' </summary>
    Private Sub SortTable(ByVal tv As TreeView, ByVal currency As String, ByRef parentIdSource_Array As Double(), ByRef parentNameSource_Array As String(), _
                    ByRef statNbQuantity_Array As Decimal(), ByRef statNbValue_Array As Decimal(), _
                    ByRef statNbPru_Array As Decimal(), ByRef statNbClose_Array As Decimal(), _
                    ByRef statNbVar1DValue_Array As Decimal(), ByRef statNbVarYTDValue_Array As Decimal())
        Try
            ' The securities come from the account tree, filtered by a WHERE clause built from the
            ' SecurityAccountView rows already loaded in oDataSetMain.
            Dim m_oSecurity As SecurityStock() = Get_SecurityStructureFromSecurityId(tv, _
                                                                                     Get_SQLWhereFromDataTable("SECURITYVIEW", "SecurityAccountView", oDataSetMain, False))
            Dim m_ParentCount As Integer = 0
            ' The temp arrays are snapshots taken before sorting; with no security they are sized
            ' -1, which makes them empty.
            Dim m_oParentIdArray_Temp(m_oSecurity.Length - 1) As Double
            Dim m_oParentNameArray_Temp(m_oSecurity.Length - 1) As String
            Dim statNbQuantity_Temp(m_oSecurity.Length - 1) As Decimal
            Dim statNbValue_Temp(m_oSecurity.Length - 1) As Decimal
            Dim statNbPru_Temp(m_oSecurity.Length - 1) As Decimal
            Dim statNbClose_Temp(m_oSecurity.Length - 1) As Decimal
            Dim statNbVar1DValue_Temp(m_oSecurity.Length - 1) As Decimal
            Dim statNbVarYTDValue_Temp(m_oSecurity.Length - 1) As Decimal

            ' m_ParentCount equals the loop position, so all arrays stay aligned index by index.
            For Each oSecurity As SecurityStock In m_oSecurity
                Dim m_stParentCurrency As String = String.Empty
                ' Only real securities (positive id) that are not fund of funds get a currency
                ' suffix; e.g. a USD line with EUR as referential gets "  (USD -> EUR)", and a EUR
                ' line gets "  (EUR)".
                If oSecurity.iIdSecurity > 0 AndAlso CType(oSecurity.oKind, SKind) <> SKind.Fund_Of_Funds Then
                    m_stParentCurrency = CType(oSecurity.stCurrency, String)
                    If currency <> m_stParentCurrency Then
                        m_stParentCurrency = m_stParentCurrency & SpaceEx(1) & "->" & SpaceEx(1) & currency
                    End If
                    m_stParentCurrency = SpaceEx(2) & "(" & m_stParentCurrency & ")"
                End If
                ' Each ReDim Preserve resizes the caller's array to m_ParentCount + 1, so after
                ' the last pass every array is exactly as long as the security list, even if it
                ' was longer from a previous run.
                ReDim Preserve parentIdSource_Array(m_ParentCount)
                ReDim Preserve parentNameSource_Array(m_ParentCount)
                ReDim Preserve statNbQuantity_Array(m_ParentCount)
                ReDim Preserve statNbValue_Array(m_ParentCount)
                ReDim Preserve statNbPru_Array(m_ParentCount)
                ReDim Preserve statNbClose_Array(m_ParentCount)
                ReDim Preserve statNbVar1DValue_Array(m_ParentCount)
                ReDim Preserve statNbVarYTDValue_Array(m_ParentCount)

                parentIdSource_Array(m_ParentCount) = CType(oSecurity.iIdSecurity, Double)
                parentNameSource_Array(m_ParentCount) = oSecurity.stName & m_stParentCurrency

                ' Rows of this security only, newest date first, are the input for the time-series
                ' calculation.
                Dim m_oSelectNode() As DataRow = oDataSetMain.Tables("SecurityAccountView").Select("iIdSecurity = " & parentIdSource_Array(m_ParentCount), "iDateRef DESC")
                ' SecurityTSCalcul writes its results straight into the current array elements
                ' passed ByRef; the Nothing slots are outputs this form does not use.
                Call SecurityTSCalcul(m_oSelectNode, True, "SecurityView", oDTP_DateReference.Value.Date, Nothing, _
                                      statNbQuantity_Array(m_ParentCount), Nothing, statNbValue_Array(m_ParentCount), _
                                      Nothing, statNbPru_Array(m_ParentCount), Nothing, statNbClose_Array(m_ParentCount), _
                                      Nothing, statNbVar1DValue_Array(m_ParentCount), Nothing, statNbVarYTDValue_Array(m_ParentCount), _
                                       Nothing, Nothing)

                ' The values are saved before sorting because Array.Sort reorders only the key
                ' array and one companion array; the rest are put back afterwards by matching ids.
                m_oParentIdArray_Temp(m_ParentCount) = parentIdSource_Array(m_ParentCount)
                m_oParentNameArray_Temp(m_ParentCount) = parentNameSource_Array(m_ParentCount)

                statNbQuantity_Temp(m_ParentCount) = statNbQuantity_Array(m_ParentCount)
                statNbValue_Temp(m_ParentCount) = statNbValue_Array(m_ParentCount)
                statNbPru_Temp(m_ParentCount) = statNbPru_Array(m_ParentCount)
                statNbClose_Temp(m_ParentCount) = statNbClose_Array(m_ParentCount)

                ' For a Decimal, comparing with Nothing means comparing with zero; a zero
                ' variation becomes Decimal.MaxValue when the figure is non-negative, otherwise
                ' Decimal.MinValue, and LoadGraph reads these values as "No price in database".
                If statNbVar1DValue_Array(m_ParentCount) = Nothing Then
                    If statNbPru_Array(m_ParentCount) >= 0 Then
                        statNbVar1DValue_Array(m_ParentCount) = Decimal.MaxValue
                    Else
                        statNbVar1DValue_Array(m_ParentCount) = Decimal.MinValue
                    End If
                End If
                statNbVar1DValue_Temp(m_ParentCount) = statNbVar1DValue_Array(m_ParentCount)

                ' Same marker rule for the year-to-date variation, so a row without prices carries
                ' the marker in both variation arrays.
                If statNbVarYTDValue_Array(m_ParentCount) = Nothing Then
                    If statNbPru_Array(m_ParentCount) >= 0 Then
                        statNbVarYTDValue_Array(m_ParentCount) = Decimal.MaxValue
                    Else
                        statNbVarYTDValue_Array(m_ParentCount) = Decimal.MinValue
                    End If
                End If
                statNbVarYTDValue_Temp(m_ParentCount) = statNbVarYTDValue_Array(m_ParentCount)

                m_ParentCount += 1
            Next

            ' An empty list is not sorted, but its names still go through padding below.
            If m_oSecurity.Length > 0 Then
                Select Case TSCB_StateS_Sort.SelectedIndex
                    Case 0
                        ' Sort by name: names are the keys and ids follow; every other figure is
                        ' then found again by id. Matching assumes each id appears once, and the
                        ' search costs n times n comparisons.
                        Array.Sort(parentNameSource_Array, parentIdSource_Array)
                        For i As Integer = 0 To m_oParentIdArray_Temp.Length - 1
                            For ii As Integer = 0 To parentIdSource_Array.Length - 1
                                If parentIdSource_Array(ii) = m_oParentIdArray_Temp(i) Then
                                    statNbQuantity_Array(ii) = statNbQuantity_Temp(i)
                                    statNbValue_Array(ii) = statNbValue_Temp(i)
                                    statNbPru_Array(ii) = statNbPru_Temp(i)
                                    statNbClose_Array(ii) = statNbClose_Temp(i)
                                    statNbVar1DValue_Array(ii) = statNbVar1DValue_Temp(i)
                                    statNbVarYTDValue_Array(ii) = statNbVarYTDValue_Temp(i)
                                    Exit For
                                End If
                            Next
                        Next
                    Case 1
                        ' Sort on the value figure, with ids following; names and the other
                        ' figures come back from the snapshots by id.
                        Array.Sort(statNbValue_Array, parentIdSource_Array)
                        For i As Integer = 0 To m_oParentIdArray_Temp.Length - 1
                            For ii As Integer = 0 To parentIdSource_Array.Length - 1
                                If parentIdSource_Array(ii) = m_oParentIdArray_Temp(i) Then
                                    parentNameSource_Array(ii) = m_oParentNameArray_Temp(i)
                                    statNbQuantity_Array(ii) = statNbQuantity_Temp(i)
                                    statNbPru_Array(ii) = statNbPru_Temp(i)
                                    statNbClose_Array(ii) = statNbClose_Temp(i)
                                    statNbVar1DValue_Array(ii) = statNbVar1DValue_Temp(i)
                                    statNbVarYTDValue_Array(ii) = statNbVarYTDValue_Temp(i)
                                    Exit For
                                End If
                            Next
                        Next
                    Case 2
                        ' Sort on the figure passed as statNbPru_Array; the value array is
                        ' restored from the snapshot like the rest.
                        Array.Sort(statNbPru_Array, parentIdSource_Array)
                        For i As Integer = 0 To m_oParentIdArray_Temp.Length - 1
                            For ii As Integer = 0 To parentIdSource_Array.Length - 1
                                If parentIdSource_Array(ii) = m_oParentIdArray_Temp(i) Then
                                    parentNameSource_Array(ii) = m_oParentNameArray_Temp(i)
                                    statNbQuantity_Array(ii) = statNbQuantity_Temp(i)
                                    statNbValue_Array(ii) = statNbValue_Temp(i)
                                    statNbClose_Array(ii) = statNbClose_Temp(i)
                                    statNbVar1DValue_Array(ii) = statNbVar1DValue_Temp(i)
                                    statNbVarYTDValue_Array(ii) = statNbVarYTDValue_Temp(i)
                                    Exit For
                                End If
                            Next
                        Next
                    Case 3
                        ' Sort on the one-day variation, so rows with the MaxValue marker end up
                        ' at one end and rows with the MinValue marker at the other.
                        Array.Sort(statNbVar1DValue_Array, parentIdSource_Array)
                        For i As Integer = 0 To m_oParentIdArray_Temp.Length - 1
                            For ii As Integer = 0 To parentIdSource_Array.Length - 1
                                If parentIdSource_Array(ii) = m_oParentIdArray_Temp(i) Then
                                    parentNameSource_Array(ii) = m_oParentNameArray_Temp(i)
                                    statNbQuantity_Array(ii) = statNbQuantity_Temp(i)
                                    statNbValue_Array(ii) = statNbValue_Temp(i)
                                    statNbPru_Array(ii) = statNbPru_Temp(i)
                                    statNbClose_Array(ii) = statNbClose_Temp(i)
                                    statNbVarYTDValue_Array(ii) = statNbVarYTDValue_Temp(i)
                                    Exit For
                                End If
                            Next
                        Next
                    Case 4
                        ' Sort on the year-to-date variation, with the same marker behaviour as
                        ' the one-day sort.
                        Array.Sort(statNbVarYTDValue_Array, parentIdSource_Array)
                        For i As Integer = 0 To m_oParentIdArray_Temp.Length - 1
                            For ii As Integer = 0 To parentIdSource_Array.Length - 1
                                If parentIdSource_Array(ii) = m_oParentIdArray_Temp(i) Then
                                    parentNameSource_Array(ii) = m_oParentNameArray_Temp(i)
                                    statNbQuantity_Array(ii) = statNbQuantity_Temp(i)
                                    statNbValue_Array(ii) = statNbValue_Temp(i)
                                    statNbPru_Array(ii) = statNbPru_Temp(i)
                                    statNbClose_Array(ii) = statNbClose_Temp(i)
                                    statNbVar1DValue_Array(ii) = statNbVar1DValue_Temp(i)
                                    Exit For
                                End If
                            Next
                        Next
                End Select

                ' Numeric sorts are ascending, so they are reversed to put the largest first, e.g.
                ' 5, 10, 20 becomes 20, 10, 5; the name sort stays A to Z.
                If TSCB_StateS_Sort.SelectedIndex <> 0 Then
                    Array.Reverse(parentIdSource_Array)
                    Array.Reverse(parentNameSource_Array)
                    Array.Reverse(statNbQuantity_Array)
                    Array.Reverse(statNbValue_Array)
                    Array.Reverse(statNbPru_Array)
                    Array.Reverse(statNbClose_Array)
                    Array.Reverse(statNbVar1DValue_Array)
                    Array.Reverse(statNbVarYTDValue_Array)
                End If
            End If

            ' Padding is applied after sorting, so the order is decided on the unpadded names.
            Call PadnTextOrNumeric(parentNameSource_Array, False, True)

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, NameSub, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
#Region "LoadGraph"
    ''' <summary>
    ''' Rebuilds every pane for one page: totals and axis limits come from all securities, bars and
    ''' labels only from the rows on iPage.
    ''' </summary>
    Private Sub LoadGraph(ByVal oSelectPortfolio As ArrayList, ByVal currency As String, ByVal parentId_Array As Double(), ByVal parentName_Array As String(), _
                    ByRef statNbQuantity_Array As Decimal(), ByRef statNbValue_Array As Decimal(), ByRef statNbPru_Array As Decimal(), ByRef statNbClose_Array As Decimal(), ByVal iPage As Integer)

        Dim sTitle As String
        Dim sSubTitle As String

        Try
            ' The same list/graph call with "List" is made before the panes are rebuilt; the
            ' True-only call at the end follows the build.
            Call Run_SubStaticFromPlugin(IO.Path.Combine(oPlugin.Info.DirectoryPath, "BaseModelMain"), "Public", "Graph_AccountSecurityListShowOrGraph", New Object() {oRM.GetString("List"), True})

            ' Panes are always rebuilt from scratch in the order balance, variation, title, and
            ' Graph_ZedResize relies on that order.
            Graph_StateS.MasterPane.PaneList.Clear()

            Dim m_Tag As New GraphTag

            ' The chart is built only if the loaded view has rows and SortTable produced ids;
            ' otherwise the else branch shows one empty pane.
            If oDataSetMain.Tables("SecurityAccountView").Rows.Count > 0 AndAlso Not parentId_Array Is Nothing Then
                'Initialisation du graph
                Dim myPane As New ZedGraph.GraphPane()
                myPane.Title.Text = "Balance"
                Graph_StateS.MasterPane.PaneList.Add(myPane)

                Dim myPaneLine As New ZedGraph.GraphPane()
                myPaneLine.Title.Text = ""
                Graph_StateS.MasterPane.PaneList.Add(myPaneLine)

                Dim myPaneTitle As New ZedGraph.GraphPane()
                myPaneTitle.Title.Text = ""
                myPaneTitle.Fill.Color = ColorGraphBack
                Graph_StateS.MasterPane.PaneList.Add(myPaneTitle)

                'Init the graph
                Graph_PurgeGraph(myPaneTitle)

                myPaneTitle.Title.IsVisible = True
                myPaneTitle.Title.FontSpec.Size = oFontMain.Height
                myPaneTitle.Title.FontSpec.FontColor = ColorTextSelect
                sTitle = String.Empty
                ' The title joins element 1 of each checked account entry with " - ", e.g. two
                ' accounts give "A  -  B".
                For i As Integer = 0 To oSelectPortfolio.Count - 1
                    Dim m_Obj() As Object = CType(oSelectPortfolio.Item(i), Object())
                    If sTitle = String.Empty Then
                        sTitle = m_Obj(1).ToString
                    Else
                        sTitle = sTitle & SpaceEx(2) & "-" & SpaceEx(2) & m_Obj(1).ToString
                    End If
                Next

                myPaneTitle.Title.Text = sTitle

                Dim parentValue_Array(-1) As Double
                Dim balanceValue_Array(-1) As Double
                Dim positiveValue_Array(-1) As Double
                Dim negativeValue_Array(-1) As Double
                Dim closeValue_Array(-1) As Double
                Dim varYd_Array(-1) As Double
                Dim varYtd_Array(-1) As Double
                Dim parentText_Array(-1) As String 'y label
                Dim statNbBalance As Decimal
                Dim statNbDebit As Decimal
                Dim statNbCredit As Decimal
                Dim statNbHigh As Decimal
                Dim highCredit As Decimal
                Dim lowCredit As Decimal
                Dim highXDebit As Decimal
                Dim cpt As Integer
                ' Page count rounds up, matching Calc's value for the same arrays.
                Dim iPageFinal As Integer = CType(Math.Ceiling(parentId_Array.Length / m_iGraph_PageLineCount), Integer)

                'PageLineCount lignes par page
                For i As Integer = 0 To iPageFinal * m_iGraph_PageLineCount - 1
                    ' The loop covers full pages, e.g. 25 securities at 12 rows loop 36 times; the
                    ' first block uses only real indices and collects totals and maxima over every
                    ' page.
                    If i < parentId_Array.Length Then
                        'Pour les totaux
                        statNbBalance += statNbValue_Array(i)
                        statNbDebit += statNbPru_Array(i)
                        statNbCredit += statNbClose_Array(i)

                        ' statNbHigh starts at 0, so if every value is negative the balance X max
                        ' stays 0.
                        If statNbValue_Array(i) > statNbHigh Then
                            statNbHigh = statNbValue_Array(i)
                        End If

                        'Pour le max de l'axe des X
                        If statNbPru_Array(i) >= 0 Then
                            ' Positive figures raise highCredit, negative ones lower lowCredit;
                            ' both start at 0, so the variation X range always includes zero.
                            If statNbPru_Array(i) > highCredit Then
                                highCredit = statNbPru_Array(i)
                            End If
                        ElseIf statNbPru_Array(i) < lowCredit Then
                            lowCredit = statNbPru_Array(i)
                        End If

                        If statNbClose_Array(i) > highXDebit Then
                            highXDebit = statNbClose_Array(i)
                        End If
                    End If
                    ' Window of the current page, e.g. page 2 with 12 rows covers indices 12 to
                    ' 23.
                    If i >= ((iPage - 1) * m_iGraph_PageLineCount) AndAlso i <= (iPage * m_iGraph_PageLineCount) - 1 Then
                        ' Real rows copy their figures; indices past the data add empty slots, so
                        ' every page has the same row count and bar thickness. E.g. page 3 of 25
                        ' items has 1 real row and 11 empty ones.
                        If i < parentId_Array.Length Then
                            ReDim Preserve parentText_Array(cpt)
                            parentText_Array(cpt) = parentName_Array(i)

                            ReDim Preserve parentValue_Array(cpt)
                            parentValue_Array(cpt) = CDbl(statNbQuantity_Array(i))

                            'Balance
                            ReDim Preserve balanceValue_Array(cpt)
                            balanceValue_Array(cpt) = CDbl(statNbValue_Array(i))

                            ReDim Preserve positiveValue_Array(cpt)
                            ReDim Preserve negativeValue_Array(cpt)
                            ' Each figure goes to the positive or the negative array and the other
                            ' stays 0, so one row never shows both Credit and Debit.
                            If statNbPru_Array(i) >= 0 Then
                                positiveValue_Array(cpt) = CDbl(statNbPru_Array(i))
                                If statNbPru_Array(i) > highCredit Then
                                    highCredit = statNbPru_Array(i)
                                End If
                            Else
                                negativeValue_Array(cpt) = CDbl(statNbPru_Array(i))
                                If statNbPru_Array(i) < lowCredit Then
                                    lowCredit = statNbPru_Array(i)
                                End If
                            End If

                            ReDim Preserve varYd_Array(cpt)
                            ' The variations are read from the Calc* fields with the global index
                            ' i, which is aligned with the passed arrays after SortTable.
                            varYd_Array(cpt) = CDbl(CalcValueVar1D(i))

                            ReDim Preserve varYtd_Array(cpt)
                            varYtd_Array(cpt) = CDbl(CalcValueVarYTD(i))

                            ReDim Preserve closeValue_Array(cpt)
                            closeValue_Array(cpt) = CDbl(statNbClose_Array(i))

                            If statNbClose_Array(i) > highXDebit Then
                                highXDebit = statNbClose_Array(i)
                            End If
                        Else
                            ReDim Preserve parentText_Array(cpt)
                            ReDim Preserve parentValue_Array(cpt)
                            ReDim Preserve balanceValue_Array(cpt)
                            ReDim Preserve positiveValue_Array(cpt)
                            ReDim Preserve negativeValue_Array(cpt)
                            ReDim Preserve varYd_Array(cpt)
                            ReDim Preserve varYtd_Array(cpt)
                            ReDim Preserve closeValue_Array(cpt)
                        End If
                        cpt += 1
                    End If
                Next
                ' One label per page row for each label axis; empty strings leave padded or
                ' non-positive rows unlabelled.
                Dim m_parentName_Array(balanceValue_Array.Length - 1) As String
                Dim m_positiveText_Array(balanceValue_Array.Length - 1) As String
                Dim m_negativeText_Array(balanceValue_Array.Length - 1) As String
                For i As Integer = 0 To balanceValue_Array.Length - 1
                    ' Positive balances show the formatted amount and the share of the total, e.g.
                    ' 250 out of a 1000 total gives "25%" on a second line.
                    If balanceValue_Array(i) > 0 Then
                        m_parentName_Array(i) = FormatNumber_Transaction(CDec(balanceValue_Array(i)), StateSSetting.A_NbDecimalMax, StateSSetting.A_NbDecimalDisplay, True, False) & _
                            Environment.NewLine & Math.Round(balanceValue_Array(i) / CDbl(statNbBalance) * 100, 2) & "%"
                    Else
                        m_parentName_Array(i) = String.Empty
                    End If

                    Dim m_sSubTitleLowCredit As String

                    If positiveValue_Array(i) > 0 Then
                        ' The marker values set in SortTable produce "No price in database"
                        ' instead of percentages.
                        If varYd_Array(i) = Decimal.MaxValue OrElse varYtd_Array(i) = Decimal.MaxValue Then
                            m_sSubTitleLowCredit = oRM.GetString("No price in database")
                        Else
                            ' Variations are ratios, so 0.0345 becomes "3.45" since last price;
                            ' the year-to-date line gets a "%" sign.
                            m_sSubTitleLowCredit = Math.Round(varYd_Array(i) * 100, 2).ToString("#,##0.00") & SpaceEx(1) & _
                            oRM.GetString("since last course") & System.Environment.NewLine & _
                            Math.Round(varYtd_Array(i) * 100, 2).ToString("#,##0.00") & "%" & SpaceEx(1) & _
                            oRM.GetString("since first course")
                        End If
                        m_positiveText_Array(i) = FormatNumber_Transaction(CDec(positiveValue_Array(i)), StateSSetting.A_NbDecimalMax, StateSSetting.A_NbDecimalDisplay, True, False) & Environment.NewLine & m_sSubTitleLowCredit
                    Else
                        m_positiveText_Array(i) = String.Empty
                    End If

                    Dim m_sSubTitleLowDebit As String
                    ' Negative figures get the same text built against the MinValue marker.
                    If negativeValue_Array(i) < 0 Then
                        If varYd_Array(i) = Decimal.MinValue OrElse varYtd_Array(i) = Decimal.MinValue Then
                            m_sSubTitleLowDebit = oRM.GetString("No price in database")
                        Else
                            m_sSubTitleLowDebit = Math.Round(varYd_Array(i) * 100, 2).ToString("#,##0.00") & SpaceEx(1) & _
                            oRM.GetString("since last course") & System.Environment.NewLine & _
                            Math.Round(varYtd_Array(i) * 100, 2).ToString("#,##0.00") & "%" & SpaceEx(1) & _
                            oRM.GetString("since first course")
                        End If
                        m_negativeText_Array(i) = FormatNumber_Transaction(CDec(negativeValue_Array(i)), StateSSetting.A_NbDecimalMax, StateSSetting.A_NbDecimalDisplay, True, False) & Environment.NewLine & m_sSubTitleLowDebit
                    Else
                        m_negativeText_Array(i) = String.Empty
                    End If
                Next
                'Balance
                Dim myBarBalance As ZedGraph.BarItem = myPane.AddBar("Balance", balanceValue_Array, parentId_Array, Nothing)
                myBarBalance.Bar.Fill = New ZedGraph.Fill(ColorGraphBarBalance2, ColorGraphBarBalance1)

                'Value bar
                Dim myBarQuantityCredit As ZedGraph.BarItem = myPaneLine.AddBar("Value", closeValue_Array, parentId_Array, Nothing)
                ' The gray value bar stays on the primary Y axis, while Credit is moved to Y2; the
                ' overlay bar type set in Graph_Line draws them over each other.
                myBarQuantityCredit.Bar.Fill = New ZedGraph.Fill(Color.Gray, Color.AliceBlue)

                'Credit the security bar
                Dim myBarValueCredit As ZedGraph.BarItem = myPaneLine.AddBar("Credit", positiveValue_Array, parentId_Array, Nothing)
                myBarValueCredit.Bar.Fill = New ZedGraph.Fill(ColorGraphBarCredit2, ColorGraphBarCredit1)
                ' Credit is plotted against Y2, whose text labels are the positive-value texts.
                myBarValueCredit.IsY2Axis = True

                'debit the security bar
                Dim myBarValueDebit As ZedGraph.BarItem = myPaneLine.AddBar("Debit", negativeValue_Array, parentId_Array, Nothing)
                myBarValueDebit.Bar.Fill = New ZedGraph.Fill(ColorGraphBarDebit1, ColorGraphBarDebit2)

                ' Repaints the toolbar at once, before the heavier chart formatting runs.
                Tool_StateS.Refresh()

                'Formate la pane balance
                Call Graph_Account(myPane, parentText_Array, m_parentName_Array, statNbHigh)
                'Formate la var line pane
                Call Graph_Line(myPaneLine, m_positiveText_Array, m_negativeText_Array, highCredit, lowCredit, highXDebit)

                ' The tag carries the formatted totals for the subtitle and the currency for the
                ' tooltips built in Graph_PointValue.
                m_Tag.oGraphType = GraphType.PortfolioSecurities
                m_Tag.oStringArray = New String() {FormatNumber_Transaction(statNbBalance, StateSSetting.A_NbDecimalMax, StateSSetting.A_NbDecimalDisplay, True, False), FormatNumber_Transaction(statNbDebit, StateSSetting.A_NbDecimalMax, StateSSetting.A_NbDecimalDisplay, True, False), FormatNumber_Transaction(statNbCredit, StateSSetting.A_NbDecimalMax, StateSSetting.A_NbDecimalDisplay, True, False)}
                m_Tag.stCurrency = currency

                Graph_StateS.Tag = m_Tag

                ' A Nothing sender skips the parent-form check in Graph_ZedResize, so the three
                ' panes are placed right away.
                Graph_ZedResize(Nothing, Nothing)

                'Active les bulles info
                Graph_StateS.IsShowPointValues = GetXml_KeyBoolean(XmlDocReference, "G_PointValue", NameSub)

                'Synchronisation de l'affichage de l'axe Y
                Graph_StateS.IsSynchronizeYAxes = True
                ' Focus goes to the graph so mouse wheel and keyboard act on the chart.
                Graph_StateS.Focus()

                'Fixe les valeurs des axes automatiquement
                Graph_StateS.MasterPane.AxisChange()

                'Raffraichissement du graph
                Graph_StateS.Invalidate()
            Else
                ' No data: a single empty pane that Graph_ZedResize stretches over the whole
                ' control.
                Dim myPane As New ZedGraph.GraphPane()
                Graph_StateS.MasterPane.PaneList.Add(myPane)

                Graph_ZedResize(Nothing, Nothing)

                Graph_PurgeGraph(myPane)

                Graph_StateS.Invalidate()
            End If

            'Recuperation des textes (quantite)
            If m_Tag.oStringArray Is Nothing Then
                ' Without built totals the subtitle is empty.
                sSubTitle = String.Empty
            Else
                Dim m_oStringArray As String() = m_Tag.oStringArray
                ' Fills the localized total line with the formatted balance, debit and credit
                ' totals, in that order.
                sSubTitle = SpaceEx(1) & String.Format(oRM.GetString("Total : Last quantity = {0}        Performance = {1}        Last price = {2}        for"), m_oStringArray(0), m_oStringArray(1), m_oStringArray(2), currency)
            End If

            Dim sText As String = String.Empty

            ' Sends the form name, subtitle and an empty text to BaseModelMain's Splash routine.
            Run_SubStaticFromPlugin(IO.Path.Combine(oPlugin.Info.DirectoryPath, "BaseModelMain"), "Public", "Splash", New Object() {NameSub, sSubTitle, sText})
            ' Last step is the True-only list/graph call, the same one Calc uses when it does not
            ' rebuild.
            Run_SubStaticFromPlugin(IO.Path.Combine(oPlugin.Info.DirectoryPath, "BaseModelMain"), "Public", "Graph_AccountSecurityListShowOrGraph", New Object() {True})

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, NameSub, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    'Graph annmunal balance per currency.Y1 pour le compte.
    Private Sub Graph_Account(ByVal selectPane As ZedGraph.GraphPane, ByVal textLabelTemp_Array As String(), ByVal valueLabelTemp_Array As String(), ByVal highValue As Decimal)

        ' Styles the balance pane as stacked horizontal bars with name labels on Y and
        ' amount/percent labels inside on Y2, then reapplies theme colors.
        Try

            With selectPane
                .Title.IsVisible = False 'Titre des panes
                ' Horizontal bars: the bar base is the Y axis, so lengths run along X.
                .BarSettings.Type = ZedGraph.BarType.Stack
                .BarSettings.Base = ZedGraph.BarBase.Y
                ' Gap scale factor (2 x rows - labels) / labels; since LoadGraph pads each page to
                ' the row count, this is normally (24 - 12) / 12 = 1 and the default gap is kept.
                .BarSettings.MinClusterGap = .BarSettings.MinClusterGap * ((2 * m_iGraph_PageLineCount) - textLabelTemp_Array.Length) / textLabelTemp_Array.Length
                .Legend.IsVisible = False
                .Border.IsVisible = False
                .Chart.Border.IsVisible = True

                .IsFontsScaled = False

                With .YAxis
                    .Type = ZedGraph.AxisType.Text
                    .MajorGrid.IsZeroLine = False

                    .MinorTic.IsOpposite = False
                    .MinorTic.IsInside = False
                    .MinorTic.IsOutside = False

                    .MajorTic.IsOpposite = False
                    .MajorTic.IsBetweenLabels = True
                    .MajorTic.IsOutside = True

                    .Scale.TextLabels = textLabelTemp_Array
                    .Scale.Align = ZedGraph.AlignP.Inside

                    .Scale.FontSpec.StringAlignment = StringAlignment.Far

                    ' Reversed so the first sorted security is drawn at the top.
                    .Scale.IsReverse = True
                    .Scale.MajorStep = 1
                End With

                'Remplace l'axe Y Linear par un axe YCategory
                With .Y2Axis
                    .IsVisible = True
                    .Type = ZedGraph.AxisType.Text
                    .MajorGrid.IsZeroLine = False
                    'Gridline on y2
                    .MajorGrid.IsVisible = True
                    .MajorGrid.DashOn = 1.0F
                    .MajorGrid.DashOff = 1.0F

                    .MinorTic.IsOpposite = False
                    .MinorTic.IsInside = False
                    .MinorTic.IsOutside = False

                    .MajorTic.IsOpposite = False
                    .MajorTic.IsBetweenLabels = True
                    .MajorTic.IsOutside = True

                    ' Y2 carries the amount and percentage texts built in LoadGraph, one per row,
                    ' drawn inside the chart.
                    .Scale.TextLabels = valueLabelTemp_Array
                    .Scale.IsLabelsInside = True
                    .Scale.Align = ZedGraph.AlignP.Inside

                    .Scale.FontSpec.StringAlignment = StringAlignment.Far

                    .Scale.IsReverse = True
                    .Scale.MajorStep = 1
                End With

                With .XAxis
                    .MajorGrid.IsZeroLine = True
                    .MinorTic.IsOpposite = False
                    .MinorTic.IsInside = False
                    .MinorTic.IsOutside = False

                    .MajorTic.IsOpposite = False
                    .MajorTic.IsInside = False
                    .MajorTic.IsOutside = False

                    ' X values are hidden; the format string shows nothing for zero.
                    .Scale.IsVisible = False
                    .Scale.Format = "#,###;-#,###;''"
                    .Scale.Mag = 0
                    ' 40% headroom leaves room for the inside labels right of the longest bar,
                    ' e.g. a highest balance of 1000 gives a max of 1400.
                    .Scale.Max = CDbl(highValue) * 1.4
                End With

            End With

            Call Formating_Account(selectPane)

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, NameSub, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    'Graph annmunal debit and credit percentage per currency.Y2 pour la balance.
    Private Sub Graph_Line(ByVal selectPane As ZedGraph.GraphPane, _
                           ByVal textLabelTemp_Array As String(), ByVal negativeLabelTemp_Array As String(), _
                           ByVal highExcess As Decimal, ByVal lowExcess As Decimal, ByVal highCloseExcess As Decimal)

        ' Styles the variation pane with overlaid bars, negative labels on Y and positive labels
        ' on Y2, then sets a symmetric-margin X range.
        Try
            With selectPane
                .Title.IsVisible = False
                ' Overlay draws Value, Credit and Debit on top of each other in the same row
                ' instead of stacking them.
                .BarSettings.Type = ZedGraph.BarType.Overlay
                .BarSettings.Base = ZedGraph.BarBase.Y
                ' Same gap factor as in Graph_Account, so both panes keep matching row heights.
                .BarSettings.MinClusterGap = .BarSettings.MinClusterGap * ((2 * m_iGraph_PageLineCount) - textLabelTemp_Array.Length) / textLabelTemp_Array.Length
                .Legend.IsVisible = False
                .Border.IsVisible = False
                .Chart.Border.IsVisible = True


                .IsFontsScaled = False

                With .YAxis
                    .Type = ZedGraph.AxisType.Text
                    .MajorGrid.IsZeroLine = False
                    .MinorTic.IsOpposite = False
                    .MinorTic.IsInside = False
                    .MinorTic.IsOutside = False

                    .MajorTic.IsOpposite = False
                    .MajorTic.IsBetweenLabels = True
                    .MajorTic.IsOutside = False
                    ' Y shows the debit texts, which are empty for rows without a negative figure.
                    .Scale.TextLabels = negativeLabelTemp_Array
                    .Scale.IsLabelsInside = True
                    .Scale.Align = ZedGraph.AlignP.Outside
                    .Scale.FontSpec.StringAlignment = StringAlignment.Far

                    .Scale.IsReverse = True
                    .Scale.MajorStep = 1
                End With
                'Axe Y2
                With .Y2Axis
                    .IsVisible = True
                    .Type = ZedGraph.AxisType.Text
                    .MajorGrid.IsZeroLine = False
                    'Gridline on y2
                    .MajorGrid.IsVisible = True
                    .MajorGrid.DashOn = 1.0F
                    .MajorGrid.DashOff = 1.0F
                    .MinorTic.IsOpposite = False
                    .MinorTic.IsInside = False
                    .MinorTic.IsOutside = False

                    .MajorTic.IsOpposite = False
                    .MajorTic.IsBetweenLabels = True
                    .MajorTic.IsOutside = False
                    ' Y2 shows the credit texts, which are empty for rows without a positive
                    ' figure.
                    .Scale.TextLabels = textLabelTemp_Array
                    .Scale.IsLabelsInside = True

                    .Scale.Align = ZedGraph.AlignP.Inside

                    .Scale.FontSpec.StringAlignment = StringAlignment.Far

                    .Scale.IsReverse = True
                    .Scale.MajorStep = 1
                End With
                'Axe X
                With .XAxis
                    .MajorGrid.IsZeroLine = True
                    .MinorTic.IsOpposite = False
                    .MinorTic.IsInside = False
                    .MinorTic.IsOutside = False

                    .MajorTic.IsOpposite = False
                    .MajorTic.IsInside = False
                    .MajorTic.IsOutside = False

                    .Scale.IsVisible = False
                    .Scale.Format = "#,###;-#,###;''"
                    .Scale.Mag = 0

                    ' Auto scaling runs first; the Max and Min set afterwards turn auto scaling
                    ' off for those bounds in ZedGraph, so the later MasterPane.AxisChange keeps
                    ' them.
                    selectPane.AxisChange()

                    ' Max is 1.6 times the larger of the highest positive figure and the highest
                    ' close, and Min is 1.6 times the lowest negative figure, e.g. 500, 800 and
                    ' -200 give 1280 and -320.
                    If highExcess > highCloseExcess Then
                        .Scale.Max = CDbl(highExcess) * 1.6
                    Else
                        .Scale.Max = CDbl(highCloseExcess) * 1.6
                    End If
                    .Scale.Min = CDbl(lowExcess) * 1.6 'Low
                End With

            End With

            ' Reapplies theme colors, including the Credit and Debit gradients looked up by label.
            Call Formating_Line(selectPane)

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, NameSub, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
#End Region
#End Region
#Region "Graph_ContextMenu"
    ''' <summary>
    ''' Adds the shared graph menu entries, then attaches the point-value toggle to the item with
    ''' that name.
    ''' </summary>
    Private Sub Graph_ContextMenu(ByVal control As ZedGraph.ZedGraphControl, ByVal strip As ContextMenuStrip, ByVal mousePt As Point, ByVal state As ZedGraph.ZedGraphControl.ContextMenuObjectState)
        Try
            ' BddMod fills the strip with the common graph entries and their icons.
            Call BddMod.Graph_ContextMenu(strip, BddMod.oIcon.ImageList_graphmenu, "ShowValue")

            ' The item is looked up by its Name key; if it is missing, the lookup yields Nothing
            ' and the exception from AddHandler is reported by the Catch.
            Dim m_Item As ToolStripItem = strip.Items.Item("Show all values format the selected item")

            AddHandler m_Item.Click, AddressOf Graph_ContextMenuShowValue

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, NameSub, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    Private Sub Graph_ContextMenuShowValue(ByVal sender As Object, ByVal e As EventArgs)
        Try

            ' Only the saved G_PointValue setting is flipped; LoadGraph reads it into
            ' IsShowPointValues, so the change takes effect on the next rebuild.
            If GetXml_KeyBoolean(XmlDocReference, "G_PointValue", NameSub) Then
                SetXml_KeyValue("G_PointValue", False, NameSub)
            Else
                SetXml_KeyValue("G_PointValue", True, NameSub)
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, NameSub, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
#End Region
#Region "Graph_PointValue"
    ''' <summary>
    ''' Builds the tooltip from the curve label, the X amount of the hovered bar and the currency
    ''' kept in the graph tag.
    ''' </summary>
    Private Function Graph_PointValue(ByVal sender As ZedGraph.ZedGraphControl, ByVal oPane As ZedGraph.GraphPane, ByVal curve As ZedGraph.CurveItem, ByVal iPt As Integer) As String
        Try

            ' Bars are horizontal, so the amount is the X of the point.
            Dim myPt As ZedGraph.PointPair = curve.Points(iPt)
            Dim titleText As String = String.Empty

            ' Labels that match none of these cases get no prefix.
            Select Case curve.Label.Text
                Case "Balance"
                    titleText = oRM.GetString("DateReference") & SpaceEx(1) & ":" & SpaceEx(1)
                Case "Credit", "Debit"
                    titleText = oRM.GetString("Value") & SpaceEx(1) & oRM.GetString("Date") & SpaceEx(1) & ":" & SpaceEx(1)
                Case "Value"
                    titleText = oRM.GetString("ValueNePRU") & SpaceEx(1) & ":" & SpaceEx(1)
            End Select

            ' The Tag must hold the GraphTag set by LoadGraph; otherwise the cast fails and the
            ' Catch returns an empty string.
            Return titleText & FormatNumber_Transaction(CDec(myPt.X), StateSSetting.A_NbDecimalMax, StateSSetting.A_NbDecimalDisplay, True, False) & SpaceEx(1) & CType(Graph_StateS.Tag, GraphTag).stCurrency

        Catch ex As Exception
            Call oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, NameSub, MessageBoxButtons.OK, MessageBoxIcon.None)
            Return String.Empty
        End Try
    End Function
#End Region
#Region "Graph_Zed"
    ''' <summary>
    ''' Places the panes by hand: one pane fills the control, otherwise balance takes 3/5 of the
    ''' width, variation 2/5 and the title the strip on top.
    ''' </summary>
    Private Sub Graph_ZedResize(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' Runs on a real resize only when the graph sits three parent forms deep, and always
            ' when called with a Nothing sender.
            If (Graph_StateS.ParentForm?.ParentForm?.ParentForm IsNot Nothing) OrElse (sender Is Nothing) Then
                Dim rect As System.Drawing.Rectangle

                If Graph_StateS.MasterPane.PaneList.Count = 1 Then
                    Dim myPane As ZedGraph.GraphPane = Graph_StateS.MasterPane.PaneList(0)
                    ' A single pane fills the control minus a 1 pixel margin.
                    rect = New Drawing.Rectangle(1, 1, Graph_StateS.Width - 2, Graph_StateS.Height - 2)
                    myPane.Rect = rect
                Else
                    Dim myPaneBalance As ZedGraph.GraphPane = Graph_StateS.MasterPane.PaneList(0)
                    ' E.g. width 1000, height 500 and m_TSHeight 30 give balance (1, 30, 599,
                    ' 469), variation (600, 30, 399, 469) and title (1, 1, 999, 30).
                    rect = New Drawing.Rectangle(1, m_TSHeight, CType(Graph_StateS.Width * 3 / 5, Integer) - 1, Graph_StateS.Height - 1 - m_TSHeight)
                    myPaneBalance.Rect = rect

                    Dim myPaneVar As ZedGraph.GraphPane = Graph_StateS.MasterPane.PaneList(1)
                    rect = New Drawing.Rectangle(CType(Graph_StateS.Width * 3 / 5, Integer), m_TSHeight, CType(Graph_StateS.Width * 2 / 5, Integer) - 1, Graph_StateS.Height - 1 - m_TSHeight)
                    myPaneVar.Rect = rect

                    ' Index 2 exists only when LoadGraph built all three panes; with two panes
                    ' this line throws and the Catch reports it.
                    Dim myPaneTitle As ZedGraph.GraphPane = Graph_StateS.MasterPane.PaneList(2)
                    rect = New Drawing.Rectangle(1, 1, Graph_StateS.Width - 1, m_TSHeight)
                    myPaneTitle.Rect = rect
                End If

            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, NameSub, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    ''' <summary>
    ''' Shows a hand over bars, which can be clicked, and a cross elsewhere for zooming.
    ''' </summary>
    Private Sub Graph_ZedMouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Try
            If Not e Is Nothing Then
                Dim mousePt As PointF = New PointF(e.X, e.Y)

                Dim pane As ZedGraph.GraphPane = Graph_StateS.MasterPane.FindPane(mousePt)

                If pane IsNot Nothing Then

                    Dim nearestObject As Object = Nothing
                    ' Index 0 is passed because the point index is not needed here, only the
                    ' object type.
                    If Graph_FindNearestObject(Graph_StateS, pane, mousePt, nearestObject, 0) Then
                        If TypeOf nearestObject Is ZedGraph.BarItem Then
                            Graph_StateS.Cursor = System.Windows.Forms.Cursors.Hand
                        Else
                            Graph_StateS.Cursor = System.Windows.Forms.Cursors.Cross
                        End If
                    Else
                        Graph_StateS.Cursor = System.Windows.Forms.Cursors.Cross
                    End If

                End If

            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, NameSub, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    ''' <summary>
    ''' Clicking a bar opens BaseModelMain with parameters for that security; clicking elsewhere
    ''' keeps left-button zoom.
    ''' </summary>
    Private Function Graph_ZedMouseDown(ByVal sender As ZedGraph.ZedGraphControl, ByVal e As System.Windows.Forms.MouseEventArgs) As Boolean
        Try
            If Not e Is Nothing Then
                Dim mousePt As PointF = New PointF(e.X, e.Y)
                Dim pane As ZedGraph.GraphPane = Graph_StateS.MasterPane.FindPane(mousePt)
                If pane IsNot Nothing Then
                    Dim nearestObject As Object = Nothing
                    Dim indexNear As Integer
                    If Graph_FindNearestObject(Graph_StateS, pane, mousePt, nearestObject, indexNear) Then
                        If TypeOf nearestObject Is ZedGraph.BarItem Then

                            Dim m_BarItem As ZedGraph.BarItem = CType(nearestObject, ZedGraph.BarItem)
                            ' Zoom is turned off on bar clicks so the click does not also start a
                            ' zoom box.
                            Graph_StateS.ZoomButtons = System.Windows.Forms.MouseButtons.None
                            ' Live combo index and reference date are added as tagged parameters,
                            ' e.g. " 'P6' #0" followed by "#" and the date in database format.
                            Dim m_Live As String = " 'P6' #" & Me.TSCB_StateS_Live.SelectedIndex
                            Dim m_DateReference As String = "#" & FormatDate_DateToBdd(Me.oDTP_DateReference.Value.Date)
                            Dim m_Type As String = "2"
                            ' Global index is (page - 1) x rows + nearest index, e.g. page 2, 12
                            ' rows, index 3 gives point 15; its Y comes from the parentId_Array
                            ' passed as Y values in LoadGraph.
                            Dim m_Quantity As String = m_BarItem.Points.Item((CType(Me.TSL_StateS_Page.Tag, Integer) - 1) * m_iGraph_PageLineCount + indexNear).Y & "#"
                            Dim m_Param As String
                            ' -1 is sent when the reference date is today and -3 for any other
                            ' date.
                            If Me.oDTP_DateReference.Value.Date = Date.Today Then
                                m_Param = (-1).ToString
                            Else
                                m_Param = (-3).ToString
                            End If
                            ' The string has the form "'P2' -1 'P3' <value># 'P5' 2 'P6'
                            ' #<live>#<date>".
                            Call Select_PluginMain("BaseModelMain", True, "'P2' " & m_Param & " 'P3' " & m_Quantity & " 'P5' " & m_Type & m_Live & m_DateReference)
                        Else
                            Graph_StateS.ZoomButtons = System.Windows.Forms.MouseButtons.Left
                        End If
                    Else
                        Graph_StateS.ZoomButtons = System.Windows.Forms.MouseButtons.Left
                    End If
                End If

            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, NameSub, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

        ' Always returns False so ZedGraph goes on with its own mouse handling.
        Return False

    End Function
#End Region
#Region "oDTP_DateReference"
    ''' <summary>
    ''' Set by a date change outside a global calculation and cleared after Validated has run Calc,
    ''' so one change leads to one recalculation.
    ''' </summary>
    Dim m_bDTPValueChange As Boolean = False
    ''' <summary>
    ''' Recalculates only if a change is pending and no global calculation is running.
    ''' </summary>
    Private Sub oDTP_DateReference_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If Not StateSVariable.bGlobalInProgress Then
                If m_bDTPValueChange Then
                    Call Calc(BddMod.RefreshType.CodeYourSelf)
                    m_bDTPValueChange = False
                End If
            End If
        Catch ex As Exception
            ' A failed recalculation clears the global busy flag so later changes are not ignored
            ' forever.
            StateSVariable.bGlobalInProgress = False
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, NameSub, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    Private Sub oDTP_DateReference_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not StateSVariable.bGlobalInProgress Then
            m_bDTPValueChange = True
        End If
    End Sub
    ''' <summary>
    ''' Re-adds the handler removed on DropDown and forces a recalculation right away, since a
    ''' calendar pick may not move focus.
    ''' </summary>
    Private Sub oDTP_DateReference_CloseUp(ByVal sender As Object, ByVal e As System.EventArgs)
        AddHandler Me.oDTP_DateReference.ValueChanged, AddressOf oDTP_DateReference_ValueChanged
        m_bDTPValueChange = True
        oDTP_DateReference_Validated(Nothing, Nothing)
    End Sub
    ''' <summary>
    ''' While the calendar is open, month browsing changes Value; removing the handler keeps those
    ''' changes from raising the flag.
    ''' </summary>
    Private Sub oDTP_DateReference_DropDown(ByVal sender As Object, ByVal e As System.EventArgs)
        RemoveHandler Me.oDTP_DateReference.ValueChanged, AddressOf oDTP_DateReference_ValueChanged

    End Sub
    ''' <summary>
    ''' Enter confirms a typed date: the flag is set and focus moves to the graph, which fires
    ''' Validated.
    ''' </summary>
    Private Sub oDTP_DateReference_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Try
            If e.KeyChar = Convert.ToChar(Keys.Enter) Then
                ' Marking the key as handled stops the picker from processing Enter itself.
                e.Handled = True
                m_bDTPValueChange = True
                Me.Graph_StateS.Select()
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, NameSub, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

#End Region
#Region "Handlers"
    ''' <summary>
    ''' Saves the new sort index so Translate restores it, then re-sorts through a full Calc.
    ''' </summary>
    Private Sub TSCB_StateS_Sort_SelelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not StateSVariable.bGlobalInProgress Then
            SetXml_KeyValue("A_State_SecuritySort", Me.TSCB_StateS_Sort.SelectedIndex, NameSub)
            Call Calc(RefreshType.CodeYourSelf)
        End If
    End Sub
    ''' <summary>
    ''' Saves the live-price index under P_Online and recalculates, since it changes both the loaded
    ''' rows and the bar click parameters.
    ''' </summary>
    Private Sub TSCB_StateS_Live_SelelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not StateSVariable.bGlobalInProgress Then
            SetXml_KeyValue("P_Online", Me.TSCB_StateS_Live.SelectedIndex, NameSub)
            Call Calc(RefreshType.CodeYourSelf)
        End If
    End Sub
    ''' <summary>
    ''' Steps back one page, never below 1, and redraws from the cached arrays without reloading
    ''' data.
    ''' </summary>
    Private Sub Btn_StateS_Previous_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try

            Dim m_iPage As Integer
            If CType(Me.TSL_StateS_Page.Tag, Integer) > 1 Then
                m_iPage = CType(Me.TSL_StateS_Page.Tag, Integer) - 1
            Else
                m_iPage = 1
            End If
            TSL_StateS_Page.Tag = m_iPage
            ' Total pages are computed again from CalcSecurity with the current rows per page.
            TSL_StateS_Page.Text = oRM.GetString("Page") & SpaceEx(1) & m_iPage & SpaceEx(1) & "of" & SpaceEx(1) & CType(Math.Ceiling(CalcSecurity.Length / m_iGraph_PageLineCount), Integer)
            If m_iPage = 1 Then
                Me.Btn_StateS_Previous.Enabled = False
            Else
                Me.Btn_StateS_Previous.Enabled = True
            End If
            ' Going back always leaves a page after this one, so Next is enabled.
            Me.Btn_StateS_Next.Enabled = True

            ' Currency and checked accounts are fetched again because LoadGraph needs them for the
            ' title and labels.
            Dim m_stCurrency As String = Run_FunctionStaticFromPlugin(System.IO.Path.Combine(oPlugin.Info.DirectoryPath, GFExeName), GFForPluginClass, "Get_ReferentialCurrencyAccount", Nothing).ToString
            LoadGraph(Get_AccountListSecurityCheck(String.Empty), m_stCurrency, CalcSecurity, CalcNameSecurity, _
                      CalcQtty, CalcValueDate, CalcValueClose, CalcValuePRU, m_iPage)

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, NameSub, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    ''' <summary>
    ''' Steps forward one page while earlier pages do not cover all securities, e.g. page 1 of 25 at
    ''' 12 rows goes to 2.
    ''' </summary>
    Private Sub Btn_StateS_Next_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try


            Dim iPageTotal As Integer = CType(Math.Ceiling(CalcSecurity.Length / m_iGraph_PageLineCount), Integer)
            Dim m_iPage As Integer
            ' Page x rows compared with the security count decides whether a further page exists;
            ' otherwise the page is set to the last page.
            If CType(Me.TSL_StateS_Page.Tag, Integer) * m_iGraph_PageLineCount <= CalcSecurity.Length Then
                m_iPage = CType(Me.TSL_StateS_Page.Tag, Integer) + 1
            Else
                m_iPage = iPageTotal
            End If
            TSL_StateS_Page.Tag = m_iPage
            TSL_StateS_Page.Text = oRM.GetString("Page") & SpaceEx(1) & m_iPage & SpaceEx(1) & "of" & SpaceEx(1) & iPageTotal
            ' On the last page Next is disabled; Previous is always enabled after moving forward.
            If m_iPage = iPageTotal Then
                Me.Btn_StateS_Next.Enabled = False
            Else
                Me.Btn_StateS_Next.Enabled = True
            End If
            Me.Btn_StateS_Previous.Enabled = True
            Dim m_stCurrency As String = Run_FunctionStaticFromPlugin(System.IO.Path.Combine(oPlugin.Info.DirectoryPath, GFExeName), GFForPluginClass, "Get_ReferentialCurrencyAccount", Nothing).ToString
            ' Redraws from the cached Calc* arrays, in the same argument order Calc uses.
            LoadGraph(Get_AccountListSecurityCheck(String.Empty), m_stCurrency, CalcSecurity, CalcNameSecurity, _
                     CalcQtty, CalcValueDate, CalcValueClose, CalcValuePRU, m_iPage)

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, NameSub, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    Private Sub Btn_StateS_Calc_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Call Run_Calc()
    End Sub
#End Region
End Class
