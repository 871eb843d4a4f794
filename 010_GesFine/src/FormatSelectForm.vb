' A modal dialog in which the user picks a file format and a file path to import or export data,
' then hands the choice back to the caller. Open takes an Integer array holding the preselected
' format id and the data type. It fills the format combo and shows or hides controls and sets the
' form height by mode and data type. It then shows itself modally and copies the stored result
' into the ByRef argument. OK stores a FormatFile only after validation and Cancel stores Nothing.
' Changing the format updates the input array and saves that format as the latest one for its data
' type, and closing removes the temporary tables from the shared data set.
Option Strict Off
Option Explicit On

Imports System.Windows.Forms
Imports GesFineBdd.BddMod

Public Class FormatSelectForm
    ''' <summary>
    ''' Design height chosen in Open for the current mode and data type (210 to 285), passed with
    ''' the base width 460 to Set_ScaleVariableForm.
    ''' </summary>
    Private iHeightForm As Integer
    Private iWidthMinimum As Integer
    Private iHeightMinimum As Integer
    ''' <summary>
    ''' Integer array shared with the caller: index 0 is the format id and index 1 a FormatDataType
    ''' value. Index 0 is rewritten whenever the format combo changes, so the caller's array sees
    ''' the new id.
    ''' </summary>
    Private oInputData As Object
    ''' <summary>
    ''' Result slot: a FormatFile after a valid OK, Nothing after Cancel or an error in OK, and the
    ''' caller's own value if the window is closed any other way.
    ''' </summary>
    Private oOutputData As Object
    ''' <summary>
    ''' Must be set before Open. Open treats any value other than Import as export, while
    ''' TranslateLanguage and OK act only on Import and Export.
    ''' </summary>
    Public eFormatType As GesFineBdd.BddMod.FormatType
    ''' <summary>
    ''' Handle passed to CloseFormTopMost in both closing handlers.
    ''' </summary>
    Public oHandleParent As IntPtr


#Region "Initialization & Language"


    ''' <summary>
    ''' Blocks until the dialog closes. oInputData must be an Integer array with at least two
    ''' elements, or the cast and indexing below throw and the error box is shown.
    ''' </summary>
    Public Sub Open(ByVal oInputData As Object, ByRef oOutputData As Object)
        Try
            ' Puts a message on the main status bar, which OnLoad clears again with TSReset.
            TSEnter(MainForm, MainForm.StatusBar, oRM.GetString([Ressource].Message), True)

            'Set IO for Transmit Information between forms
            Me.oInputData = oInputData
            ' Seeding the field with the caller's value means closing via the title bar returns
            ' that value unchanged.
            Me.oOutputData = oOutputData

            'Affect language & initialization to all forms
            InitComponent()
            ' Order matters: the first call attaches event handlers, TranslateLanguage picks texts
            ' by eFormatType, and the overload sets icon, fonts and colours.
            TranslateLanguage(Me)
            InitComponent(Me)

            'Init Form Component
            Dim oInData As Integer() = CType(Me.oInputData, Integer())

            ' For example {12, Transaction} preselects format 12 and lists transaction formats.
            Dim iIdFormat As Integer = oInData(0)
            Dim eDataFormat As GesFineBdd.BddMod.FormatDataType = CType(oInData(1), GesFineBdd.BddMod.FormatDataType)

            'Fill Format Combo
            Get_FormatListCombo(Me.CB_Format, TAB_FORMAT, iIdFormat, eDataFormat, IsRunning)

            ' Heights by case: an import of historical prices uses 268 and shows the auto-category
            ' box checked, other import types use 230, a transaction export uses 285 with account
            ' and security combos, and any other export uses 210. An import data type outside the
            ' five listed keeps the current height.
            Select Case Me.eFormatType
                Case GesFineBdd.BddMod.FormatType.Import
                    Me.LL_Format.Visible = True
                    Me.L_DataToExport.Visible = False
                    Me.L_Account.Visible = False
                    Me.L_Security.Visible = False
                    Me.CB_Account.Visible = False
                    Me.CB_Security.Visible = False
                    Select Case eDataFormat
                        Case GesFineBdd.BddMod.FormatDataType.HistoricalPrice
                            Me.iHeightForm = 268
                            Me.CB_SetCatAuto.Visible = True
                            Me.CB_SetCatAuto.Checked = True
                            Me.L_Format.Text = oRM.GetString([Ressource].FileImportHistoricPrice)
                        Case GesFineBdd.BddMod.FormatDataType.ObjPosition
                            Me.iHeightForm = 230
                            Me.CB_SetCatAuto.Visible = False
                            Me.L_Format.Text = oRM.GetString([Ressource].FileImportPortfolio)
                        Case GesFineBdd.BddMod.FormatDataType.Security
                            Me.iHeightForm = 230
                            Me.CB_SetCatAuto.Visible = False
                            Me.L_Format.Text = oRM.GetString([Ressource].FileImportSec)
                        Case GesFineBdd.BddMod.FormatDataType.Transaction
                            Me.iHeightForm = 230
                            Me.CB_SetCatAuto.Visible = False
                            Me.L_Format.Text = oRM.GetString([Ressource].FileImportTransaction)
                        Case GesFineBdd.BddMod.FormatDataType.Price
                            Me.iHeightForm = 230
                            Me.CB_SetCatAuto.Visible = False
                            Me.L_Format.Text = oRM.GetString([Ressource].FileImportPrice)
                    End Select
                Case Else
                    Me.LL_Format.Visible = False
                    Me.CB_SetCatAuto.Visible = False
                    Me.L_Format.Text = oRM.GetString([Ressource].FileExport)
                    Select Case eDataFormat
                        Case GesFineBdd.BddMod.FormatDataType.Transaction
                            Me.L_DataToExport.Visible = True
                            Me.L_Account.Visible = True
                            Me.L_Security.Visible = True
                            Me.CB_Account.Visible = True
                            Me.CB_Security.Visible = True
                            Me.iHeightForm = 285
                            ' The security combo starts with account 0.
                            ' CB_Account_SelectedIndexChanged later refills it for the chosen
                            ' account.
                            Get_AccountCombo(Me.CB_Account, TAB_SECURITY_ACCOUNT, False, 0, True, True, False, IsRunning, False)
                            Get_SecurityInPortfolioCombo(Me.CB_Security, TAB_SECURITY, True, 0, 0, IsRunning)
                        Case Else
                            Me.L_DataToExport.Visible = False
                            Me.L_Account.Visible = False
                            Me.L_Security.Visible = False
                            Me.CB_Account.Visible = False
                            Me.CB_Security.Visible = False
                            Me.iHeightForm = 210
                    End Select
            End Select

            ' iWidthMinimum and iHeightMinimum are assigned nowhere else in this class, so the
            ' size set below and MinimumSize in OnLoad use whatever this call leaves in them.
            Set_ScaleVariableForm(Me, 460, Me.iHeightForm, Me.iWidthMinimum, Me.iHeightMinimum)
            ' Cancel gets the initial focus.
            Me.Cancel.Select()
            Me.Size = New Size(Me.iWidthMinimum, Me.iHeightMinimum)

            ' TopMost is raised only until the dialog appears; OnShowed sets it back to False.
            Me.TopMost = True
            ' Returns once OK or Cancel has set Me.oOutputData and closed the form, or the user
            ' closed it another way.
            Me.ShowDialog()

            ' oOutputData
            oOutputData = Me.oOutputData

        Catch ex As Exception
            ' Any failure here is shown with its stack trace and the caller's output argument is
            ' left as passed.
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, [Ressource].MsgBoxTitle_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub


#End Region


#Region "Initialize control properties"


    ''' <summary>
    ''' Handlers are attached only while the form has not been created yet, so they are not
    ''' subscribed again once the form has been shown.
    ''' </summary>
    Private Sub InitComponent()
        Try
            If Not Me.Created Then

                'AddHandler
                AddHandler Load, AddressOf OnLoad
                AddHandler Shown, AddressOf OnShowed
                AddHandler FormClosing, AddressOf OnFormClosing
                AddHandler FormClosed, AddressOf OnFormClosed

                AddHandler OK.Click, AddressOf Btn_OK_Click
                AddHandler Cancel.Click, AddressOf Btn_Cancel_Click
                AddHandler Btn_Format.Click, AddressOf Btn_Format_click
                AddHandler Btn_FileImport.Click, AddressOf Btn_FileImport_click

                AddHandler CB_Format.SelectedIndexChanged, AddressOf CB_Format_SelectedIndexChanged
                AddHandler CB_Format.KeyDown, AddressOf CB_Format_KeyDown

                AddHandler LL_Format.LinkClicked, AddressOf LL_Format_LinkClicked

                AddHandler Me.CB_Account.KeyDown, AddressOf CB_Account_KeyDown
                AddHandler Me.CB_Account.SelectedIndexChanged, AddressOf CB_Account_SelectedIndexChanged
                AddHandler Me.CB_Security.KeyDown, AddressOf CB_Security_KeyDown
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, [Ressource].MsgBoxTitle_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub


    ''' <summary>
    ''' Sets the caption and labels for the current mode, plus the tooltip and button texts. Any
    ''' exception is swallowed and reported only as False, which Open ignores.
    ''' </summary>
    Private Function TranslateLanguage(ByVal oForm As FormatSelectForm) As Boolean
        Try
            'Translate

            Select Case oForm.eFormatType
                Case GesFineBdd.BddMod.FormatType.Import
                    ' "Import a file"
                    oForm.Text = oRM.GetString([Ressource].FileImport)
                    ' "File to import"
                    oForm.L_FileImport.Text = oRM.GetString([Ressource].FileImportTitle)
                    'Select a file format (csv,csb,txt)
                    oForm.LL_Format.Text = oRM.GetString([Ressource].SelectFileFormatImport)
                    ' "Set category with automatic classification"
                    oForm.CB_SetCatAuto.Text = oRM.GetString([Ressource].SetCatAuto)
                Case GesFineBdd.BddMod.FormatType.Export
                    ' "Export a file"
                    oForm.Text = oRM.GetString([Ressource].FileExport)
                    'Name of file to export
                    oForm.L_FileImport.Text = oRM.GetString([Ressource].FileExportTitle)
                    'Data to export
                    oForm.L_DataToExport.Text = oRM.GetString([Ressource].DataToExport)
                    'Account of data to export
                    oForm.L_Account.Text = oRM.GetString([Ressource].AccountOfData)
                    'Security of data to export
                    oForm.L_Security.Text = oRM.GetString([Ressource].SecurityOfData)
            End Select

            ':::::::::::::::::::::
            ': TOOLTIPS
            ':::::::::::::::::::::

            Dim oToolTip As New ToolTip()
            ' The tooltip stays visible for 10000 ms, that is 10 seconds.
            oToolTip.AutoPopDelay = 10000
            oToolTip.SetToolTip(oForm.Btn_Format, oRM.GetString([Ressource].ButtonFileImportToolTip))

            ':::::::::::::::::::::
            ': BUTTONS
            ':::::::::::::::::::::
            oForm.OK.Text = VBB & oRM.GetString([Ressource].OK)
            oForm.Cancel.Text = VBB & oRM.GetString([Ressource].Cancel)
            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Applies the shared icon and font, scales the panels, and makes the format combo, the data
    ''' label and both export combos bold. Set_ScalePanel works on Me, which matches oForm because
    ''' Open passes Me.
    ''' </summary>
    Private Function InitComponent(ByVal oForm As FormatSelectForm) As Boolean
        Try
            oForm.Icon = oIconLogoGesFine
            oForm.Font = oFontMain

            'SCALE PANEL
            Set_ScalePanel(Me, Me.Controls, Nothing)

            'FONTS
            oForm.CB_Format.Font = New System.Drawing.Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            oForm.L_DataToExport.Font = New System.Drawing.Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            oForm.CB_Account.Font = New System.Drawing.Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            oForm.CB_Security.Font = New System.Drawing.Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))

            ' Link colours come from the shared palette; the link opens help through
            ' LL_Format_LinkClicked.
            oForm.Btn_Format.Image = oIcon.ImageList_generic.Images(ICONGENERIC_Format2)
            oForm.LL_Format.LinkColor = GesFineBdd.GesFineColor.ColorLink
            oForm.LL_Format.VisitedLinkColor = GesFineBdd.GesFineColor.ColorLinkVisited
            oForm.LL_Format.ActiveLinkColor = GesFineBdd.GesFineColor.ColorLinkActive
            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Runs inside ShowDialog, after Open has computed the minimum size, so the user cannot shrink
    ''' the form below its scaled size.
    ''' </summary>
    Private Sub OnLoad(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            'REDIM Min Width and Height
            Me.MinimumSize = New Size(Me.iWidthMinimum, Me.iHeightMinimum)

            'HELP
            Me.HelpProvider.HelpNamespace = MainForm.HelpSupport.HelpNamespace

            TSReset(MainForm, MainForm.StatusBar, True)
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, [Ressource].MsgBoxTitle_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Drops TopMost once the dialog is on screen so it does not stay above other windows.
    ''' </summary>
    Private Sub OnShowed(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Determine if TopMost
        Me.TopMost = False
    End Sub
    Private Sub OnFormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        ' Called with True while closing and with False in OnFormClosed once closed.
        CloseFormTopMost(sender, oHandleParent, True)
    End Sub

    Private Sub OnFormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs)
        Try
            CloseFormTopMost(sender, oHandleParent, False)

            ' Removes the tables filled by the combos from the shared data set so the next dialog
            ' reloads them. The DataTableCollection indexer returns Nothing for a missing name, so
            ' each removal is guarded.
            If Not oDataSetMain Is Nothing Then
                'Remove table if exist
                If Not oDataSetMain.Tables(TAB_FORMAT) Is Nothing Then oDataSetMain.Tables.Remove(TAB_FORMAT)
                If Not oDataSetMain.Tables(TAB_SECURITY_ACCOUNT) Is Nothing Then oDataSetMain.Tables.Remove(TAB_SECURITY_ACCOUNT)
                If Not oDataSetMain.Tables(TAB_SECURITY) Is Nothing Then oDataSetMain.Tables.Remove(TAB_SECURITY)
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, [Ressource].MsgBoxTitle_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
#End Region


#Region "OK, CANCEL"

    ''' <summary>
    ''' Validation runs in order: the format id must be above 0, then an import needs an existing
    ''' file, and an export needs a non-empty path and, for transactions, an account above 0. On any
    ''' failure a message is shown and the form stays open.
    ''' </summary>
    Private Sub Btn_OK_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim oReturn As GesFineBdd.BddMod.FormatFile
        Dim iIdFormatType As Integer
        Dim oInData As Integer()
        Try
            ' With nothing selected, SelectedValue is Nothing and CInt gives 0, which the check
            ' below rejects.
            oReturn.iIdFormat = CInt(CB_Format.SelectedValue)
            oReturn.stFile = Me.TB_FileImport.Text
            oReturn.bSetCategoryAuto = Me.CB_SetCatAuto.Checked

            If oReturn.iIdFormat <= 0 Then
                ' "Input data is badly formatted or empty or invalid format"
                oMsg.ShowDialog(oRM.GetString([Ressource].ErrorBexInputData), oRM.GetString([Ressource].MsgBoxTitle_Warning), MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            Else
                Select Case Me.eFormatType
                    Case GesFineBdd.BddMod.FormatType.Import
                        ' The path is checked again here because it can be typed directly into the
                        ' text box.
                        If (oFileFolder.FileExists(oReturn.stFile)) Then
                            Me.oOutputData = oReturn
                            Me.Close()
                        Else
                            ' "No file to import"
                            oMsg.ShowDialog(oRM.GetString([Ressource].ErrorNoFileImport), oRM.GetString([Ressource].MsgBoxTitle_Warning), MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End If
                    Case GesFineBdd.BddMod.FormatType.Export
                        If oReturn.stFile <> String.Empty Then
                            oInData = CType(Me.oInputData, Integer())
                            ' Compared with the FormatDataType members; Option Strict Off lets the
                            ' integer match the enum values.
                            iIdFormatType = oInData(1)
                            Select Case iIdFormatType
                                Case GesFineBdd.BddMod.FormatDataType.Transaction
                                    ' Only the account is required; a security id of 0 is accepted
                                    ' and returned as is.
                                    oReturn.iIdSecurityAccount = CInt(CB_Account.SelectedValue)
                                    oReturn.iIdSecurity = CInt(CB_Security.SelectedValue)
                                    If CInt(Me.CB_Account.SelectedValue) > 0 Then
                                        Me.oOutputData = oReturn
                                        Me.Close()
                                    Else
                                        oMsg.ShowDialog(oRM.GetString([Ressource].ErrorAccountStatement), oRM.GetString([Ressource].MsgBoxTitle_Warning), MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    End If
                                ' Non-transaction exports return the FormatFile with only the
                                ' format, path and auto-category flag set.
                                Case Else
                                    Me.oOutputData = oReturn
                                    Me.Close()
                            End Select

                        Else

                            ' "No file to export"
                            oMsg.ShowDialog(oRM.GetString([Ressource].ErrorNoFileExport), oRM.GetString([Ressource].MsgBoxTitle_Warning), MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End If
                End Select
            End If

        Catch ex As Exception
            ' On any exception the running flag is cleared and the result is set to Nothing, so
            ' the caller receives Nothing.
            IsRunning = False
            Me.oOutputData = Nothing
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, [Ressource].MsgBoxTitle_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Clears the result before closing so Open returns Nothing to the caller.
    ''' </summary>
    Private Sub Btn_Cancel_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Me.oOutputData = Nothing

            Me.Close()
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, [Ressource].MsgBoxTitle_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

#End Region


#Region "ComboBox"

    ''' <summary>
    ''' Skipped while IsRunning is True and before input exists. Otherwise it records the chosen
    ''' format, e.g. picking format 7 for historical prices sets oInData(0) to 7 and writes 7 under
    ''' XML_SECTION_LATESTFORMATHISTORICPRICE.
    ''' </summary>
    Private Sub CB_Format_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If Not IsRunning AndAlso Not oInputData Is Nothing Then
                'New Format -> Modify Infodata
                Dim oInData As Integer() = CType(Me.oInputData, Integer())
                oInData(0) = CInt(Me.CB_Format.SelectedValue)
                Me.oInputData = oInData

                ' Each data type keeps its own latest-format key, and a type not listed here is
                ' not saved.
                Select Case CType(oInData(1), GesFineBdd.BddMod.FormatDataType)
                    Case GesFineBdd.BddMod.FormatDataType.HistoricalPrice
                        SetXml_KeyValue(XML_SECTION_LATESTFORMATHISTORICPRICE, CInt(CB_Format.SelectedValue), String.Empty)
                    Case GesFineBdd.BddMod.FormatDataType.Transaction
                        SetXml_KeyValue(XML_SECTION_LATESTFORMATTRANSACTION, CInt(CB_Format.SelectedValue), String.Empty)
                    Case GesFineBdd.BddMod.FormatDataType.Security
                        SetXml_KeyValue(XML_SECTION_LATESTFORMATSECURITY, CInt(CB_Format.SelectedValue), String.Empty)
                    Case GesFineBdd.BddMod.FormatDataType.ObjPosition
                        SetXml_KeyValue(XML_SECTION_LATESTFORMATOBJPOSITION, CInt(CB_Format.SelectedValue), String.Empty)
                    Case GesFineBdd.BddMod.FormatDataType.Price
                        SetXml_KeyValue(XML_SECTION_LASTESTFORMATPRICES, CInt(CB_Format.SelectedValue), String.Empty)
                End Select

            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, [Ressource].MsgBoxTitle_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub CB_Format_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
        CB_KeyEnterToTab(e)
    End Sub

    ''' <summary>
    ''' Opens the format detail dialog for the current data type and selected format, with this form
    ''' as parent, then refills the combo so edits to formats show up.
    ''' </summary>
    Private Sub Btn_Format_click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If oInputData IsNot Nothing Then
                Dim oInData As Integer() = CType(Me.oInputData, Integer())
                Dim oFormatDetail As FormatDetailForm
                Dim eDataFormat As GesFineBdd.BddMod.FormatDataType = CType(oInData(1), GesFineBdd.BddMod.FormatDataType)
                oFormatDetail = New FormatDetailForm()
                oFormatDetail.oHandleParent = Me.Handle
                oFormatDetail.Open(eDataFormat, CInt(Me.CB_Format.SelectedValue))
                ' oInData(0) holds the last selection recorded by CB_Format_SelectedIndexChanged,
                ' so the same format is reselected after the refill.
                Get_FormatListCombo(Me.CB_Format, TAB_FORMAT, oInData(0), eDataFormat, IsRunning)
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, [Ressource].MsgBoxTitle_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the extension of the selected format in a temporary table, then opens an open or
    ''' save dialog filtered on that extension and puts the chosen path into TB_FileImport.
    ''' </summary>
    Private Sub Btn_FileImport_click(ByVal sender As Object, ByVal e As EventArgs)
        Dim stExtension As String
        Dim stSql As String
        Try

            'Extension of the selected format
            stSql = SQL_FORMAT_EXTENSION_BEGIN & CStr(CInt(Me.CB_Format.SelectedValue)) & SQL_END
            LoadTableBddInTableDts(TAB_FORMAT_EXTENSION, stSql, oConnection, oDataSetMain, Nothing)
            If oDataSetMain.Tables(TAB_FORMAT_EXTENSION).Rows.Count > 0 Then
                stExtension = oDataSetMain.Tables(TAB_FORMAT_EXTENSION).Rows(0)(COL_FORMAT_EXTENSION).ToString
            Else
                ' When the format has no extension row, the default extension is used for the
                ' filter.
                stExtension = DEFAULT_FORMAT_EXTENSION
            End If
            ' The temporary table is removed at once so the next click loads it again for the
            ' newly selected format.
            oDataSetMain.Tables.Remove(TAB_FORMAT_EXTENSION)

            Select Case Me.eFormatType
                Case GesFineBdd.BddMod.FormatType.Import
                    With oOpenFileDialog
                        ' The folder from the XML settings is used only while the dialog has no
                        ' initial directory; after a choice it is set to the chosen file's folder.
                        If .InitialDirectory = String.Empty Then .InitialDirectory = GetXml_KeyString(XmlDocReference, XML_SECTION_LATESTFOLDERADDFILE, String.Empty)

                        .Title = oRM.GetString([Ressource].SelectFileImport)
                        .Filter = oRM.GetString([Ressource].AllFilesImport) & FILTER_PATTERN_BEGIN & stExtension & FILTER_PATTERN_SEPARATOR & stExtension

                        .FileName = String.Empty
                        .Multiselect = False
                        ' An import must point at an existing file, and the dialog refuses paths
                        ' that do not exist.
                        .CheckFileExists = True
                        .CheckPathExists = True
                        .ValidateNames = True
                        .AddExtension = True
                    End With

                    If (oOpenFileDialog.ShowDialog() = DialogResult.OK) Then
                        Me.TB_FileImport.Text = oOpenFileDialog.FileName
                        ' Remembers the folder of the chosen file so the next open dialog starts
                        ' there.
                        oOpenFileDialog.InitialDirectory = IO.Path.GetDirectoryName(oOpenFileDialog.FileName)
                    End If

                Case GesFineBdd.BddMod.FormatType.Export
                    With oSaveFileDialog
                        If .InitialDirectory = String.Empty Then .InitialDirectory = GetXml_KeyString(XmlDocReference, XML_SECTION_LATESTFOLDERADDFILE, String.Empty)
                        .FileName = String.Empty
                        .Title = oRM.GetString([Ressource].SelectNameFileFormatExport)
                        .Filter = oRM.GetString([Ressource].AllFilesExport) & FILTER_PATTERN_BEGIN & stExtension & FILTER_PATTERN_SEPARATOR & stExtension

                        ' For export the target may be new, and an existing file can be chosen
                        ' without an overwrite prompt.
                        .OverwritePrompt = False
                        .CheckFileExists = False
                        .CheckPathExists = True
                        .ValidateNames = True
                        .AddExtension = True

                    End With

                    If (oSaveFileDialog.ShowDialog() = DialogResult.OK) Then
                        Me.TB_FileImport.Text = oSaveFileDialog.FileName
                        ' The parent folder of the chosen file becomes the starting folder for the
                        ' next save dialog.
                        oSaveFileDialog.InitialDirectory = (IO.Directory.GetParent(oSaveFileDialog.FileName)).ToString
                    End If

            End Select


        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, [Ressource].MsgBoxTitle_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Without a help namespace, a message says no help is available. Otherwise F1 is sent so the
    ''' HelpProvider opens help, and the link is marked visited.
    ''' </summary>
    Private Sub LL_Format_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        Try
            If Me.HelpProvider.HelpNamespace = String.Empty Then
                oMsg.ShowDialog(oRM.GetString([Ressource].MsgBoxMessageNoHelpAvailable), [Ressource].MsgBoxTitle_Info, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Else
                SendKeys.Send("{F1}")
                Me.LL_Format.LinkVisited = True
            End If

        Catch ex As Exception
            ' Errors here are shown without the stack trace, unlike the other handlers.
            oMsg.ShowDialog(ex.Message, [Ressource].MsgBoxTitle_Info, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub CB_Account_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
        CB_KeyEnterToTab(e)
    End Sub

    ''' <summary>
    ''' Refills the security combo with the securities of the selected account, skipped while
    ''' IsRunning is True.
    ''' </summary>
    Private Sub CB_Account_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        If Not IsRunning Then
            Get_SecurityInPortfolioCombo(Me.CB_Security, TAB_SECURITY, True, CInt(Me.CB_Account.SelectedValue), 0, IsRunning)
        End If
    End Sub

    Private Sub CB_Security_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
        CB_KeyEnterToTab(e)
    End Sub

#End Region


End Class
