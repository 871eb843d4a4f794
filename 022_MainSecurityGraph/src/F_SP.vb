' Shows a modal dialog for entering a new daily price (open, high, low, close, volume) for one
' security, or for editing an existing one, and writes it to the price table. The caller sets
' eFormType and oHandleParent, then calls Add or Modify. Those store the security and price,
' attach event handlers, apply localized texts and scaling, and block in ShowDialog. OK_Click
' checks the entered values, then either inserts a row through Add_Price after checking that the
' date is free, or builds an UPDATE for the existing row. When the dialog closes, bNeedUpdateData
' goes back through the caller's ByRef argument to report whether stored prices changed.
Imports GesFineBdd
Imports GesFineBdd.BddMod
Imports GesFineClass.AppGlobal
Imports System.Globalization
Imports System.Data.SQLite
Imports System.IO


''' <summary>
''' Add or Modify fill the private fields below before ShowDialog, and the event handlers read them
''' while the dialog is open.
''' </summary>
Public Class F_SP

    ''' <summary>
    ''' Base window width passed to Set_ScaleVariableForm; both modes use it for Size and
    ''' MinimumSize.
    ''' </summary>
    Private _int_SizeNotLastDataWidth As Integer 'largeur de la fenêtre sans les données
    ''' <summary>
    ''' Base height without the last-data area: Add mode adds LastDataSplitScale to it, while Modify
    ''' uses it alone, for both Size and MinimumSize.
    ''' </summary>
    Private _int_SizeNotLastDataHeight As Integer 'hauteur de la fenêtre sans les données
    ''' <summary>
    ''' Supplies iIdSecurity for new rows and the two decimal settings used to format the four price
    ''' boxes.
    ''' </summary>
    Private _strSecuritySelected As GesFineBdd.BddMod.SecurityStock 'Value > "strSecuritySelected" without changes
    ''' <summary>
    ''' Modify reads the initial values and the row key (iIdSecurity, dDate) from here; only its
    ''' bNeedUpdateData is copied back to the caller's argument.
    ''' </summary>
    Private _strPriceSelected As GesFineBdd.BddMod.Price 'Structure of Price selected
    Private _oF_SFollowSelected As F_SFollow 'Form F_SFollow
    ''' <summary>
    ''' Nothing in this class clears it once set, so after one successful insert the Add dialog
    ''' reports a change even if later attempts fail; FormClosed turns it into bNeedUpdateData.
    ''' </summary>
    Private _blAddControl As Boolean = False 'Flag set when a price has been added
    ''' <summary>
    ''' Set by the caller and never assigned here; passed to CloseFormTopMost on closing and again
    ''' on closed.
    ''' </summary>
    Public oHandleParent As IntPtr
    ''' <summary>
    ''' Must be set before Add or Modify, which do not set it; it chooses the texts, the minimum
    ''' size, the OK branch and whether FormClosed recomputes bNeedUpdateData.
    ''' </summary>
    Public eFormType As BddMod.FormType

    ''' <summary>
    ''' Add this form > eFormType must be defined before
    ''' </summary>
    ''' <param name="oF_SFollowSelected"></param>
    ''' <param name="strSecuritySelected"></param>
    ''' <param name="strPriceSelected"></param>
    ''' <remarks>
    ''' Use "eFormType" to define forms property to "add","modify" or other.
    ''' </remarks>
    Public Sub Add(ByVal oF_SFollowSelected As F_SFollow, ByVal strSecuritySelected As SecurityStock, ByRef strPriceSelected As Price)

        ' An exception during setup or while the dialog is open is shown with its stack trace, and
        ' the write-back of bNeedUpdateData below is then skipped.
        Try
            'AppEvents_PluginRaiseSubStatic
            GesFineBdd.BddMod.Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, PluginDefinition.PLUGIN_LINK7), PluginDefinition.PUBLICRUNCLASS, PluginDefinition.SUB_APPEVENTS_PLUGINRAISESUBSTATIC, oRM.GetString(PluginDefinition.PLUGIN_LINK1), True)


            'Value member
            _oF_SFollowSelected = oF_SFollowSelected
            _strSecuritySelected = strSecuritySelected
            ' Only bNeedUpdateData of this stored value is returned to the caller after the
            ' dialog; other changes made to _strPriceSelected do not reach the argument.
            _strPriceSelected = strPriceSelected

            'Event handlers
            Add_Eventhandlers()

            'Interface language
            Return_InitLanguage(Me)

            'Apparence
            Return_Apparence(Me)

            'Visible last data
            Dim oneInt_SizeSplit As Integer = Me.SplitContainer1.SplitterDistance
            ' The splitter distance is read first and restored after the resize so the new height
            ' does not move the split; LastDataSplitScale adds room for the last-added label.
            ' Return_Apparence must already have run, since it passes the two base size fields to
            ' Set_ScaleVariableForm and nothing else in this class assigns them.
            Me.Size = New System.Drawing.Size(_int_SizeNotLastDataWidth, _int_SizeNotLastDataHeight + LastDataSplitScale)
            Me.SplitContainer1.SplitterDistance = oneInt_SizeSplit

            ' The label starts with a localized caption; OK_Click rewrites it after each
            ' successful insert.
            Me.L_LastData.Height = LastDataHeightScale
            Me.L_LastData.Location = New System.Drawing.Point(Me.L_LastData.Location.X, LastDataLocationScale)
            Me.L_LastData.Text = oRM.GetString("LastDataPrice")

            'OK
            Me.DTP_Date.Select()
            ' TopMost brings the dialog above other windows as it opens; Add_Shown clears it again
            ' so it does not stay forced on top.
            Me.TopMost = True
            ' Blocks until the form closes; FormClosed has already set bNeedUpdateData from
            ' _blAddControl by the time the next line runs.
            Me.ShowDialog()

            'Value member
            strPriceSelected.bNeedUpdateData = _strPriceSelected.bNeedUpdateData

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, My.Resources.Word.Val_TitleMsgError, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' Modify this form > eFormType must be defined before
    ''' </summary>
    ''' <param name="oF_SFollowSelected"></param>
    ''' <param name="strSecuritySelected"></param>
    ''' <param name="strPriceSelected"></param>
    ''' <remarks></remarks>
    Public Sub Modify(ByVal oF_SFollowSelected As F_SFollow, ByVal strSecuritySelected As SecurityStock, ByRef strPriceSelected As Price)

        ' As in Add, a failure while loading values or while the dialog is open skips the
        ' write-back below.
        Try
            'AppEvents_PluginRaiseSubStatic
            GesFineBdd.BddMod.Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, PluginDefinition.PLUGIN_LINK7), PluginDefinition.PUBLICRUNCLASS, PluginDefinition.SUB_APPEVENTS_PLUGINRAISESUBSTATIC, oRM.GetString(PluginDefinition.PLUGIN_LINK1), True)

            'Value member
            _oF_SFollowSelected = oF_SFollowSelected
            _strSecuritySelected = strSecuritySelected
            _strPriceSelected = strPriceSelected

            'Event handlers
            Add_Eventhandlers()

            'Interface language
            Return_InitLanguage(Me)

            'Apparence
            Return_Apparence(Me)

            'Read value
            Me.DTP_Date.Value = _strPriceSelected.dDate
            ' The date stays locked because the UPDATE in OK_Click finds the row by the original
            ' _strPriceSelected.dDate, not by the picker value.
            Me.DTP_Date.Enabled = False

            ' Handlers are already attached, so each assignment raises ValueChanged and reformats
            ' the box. NumericUpDown throws if a stored value lies outside its Minimum and
            ' Maximum; the Catch then handles it and the dialog is never shown.
            Me.NUD_Opening.Value = _strPriceSelected.dbOpen
            Me.NUD_Higher.Value = _strPriceSelected.dbHigh
            Me.NUD_Lower.Value = _strPriceSelected.dbLow
            Me.NUD_Closing.Value = _strPriceSelected.dbClose
            Me.NUD_Volume.Value = _strPriceSelected.dbVolume

            ' Modify has no last-data area, so the label is hidden and the form takes the base
            ' size that Add_Load also uses as the minimum.
            Me.L_LastData.Visible = False
            Me.Size = New System.Drawing.Size(_int_SizeNotLastDataWidth, _int_SizeNotLastDataHeight)


            'Cancel
            Me.Cancel.Select()
            Me.TopMost = True
            ' After a successful update, OK_Click sets bNeedUpdateData before closing; Cancel
            ' leaves the value the caller passed in.
            Me.ShowDialog()

            'Value member
            strPriceSelected.bNeedUpdateData = _strPriceSelected.bNeedUpdateData


        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, My.Resources.Word.Val_TitleMsgError, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

#Region "Adds"

    ''' <summary>
    '''  Adds event handlers
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Add_Eventhandlers()
        Try
            'Only once, before the form is created
            If Not Me.Created Then
                ' Created becomes True once the window exists, so a call after the form has been
                ' shown attaches nothing. Without this check each handler would be attached again
                ' and run twice per event.
                AddHandler Me.Load, AddressOf Add_Load
                AddHandler Me.Shown, AddressOf Add_Shown
                AddHandler Me.FormClosing, AddressOf Add_FormClosing
                AddHandler Me.FormClosed, AddressOf Add_FormClosed

                'Button
                AddHandler Me.OK.Click, AddressOf OK_Click
                AddHandler Me.Cancel.Click, AddressOf Cancel_Click

                'DateTimePicker
                AddHandler Me.DTP_Date.KeyPress, AddressOf DTP_Date_KeyPress

                'NumericUpDown
                AddHandler Me.NUD_Opening.ValueChanged, AddressOf NUD_Opening_ValueChanged
                ' Each NumericUpDown gets the same four handlers: ValueChanged to
                ' NUD_Format_Transaction, KeyPress to NUD_KeyDecimalSeparator, KeyDown to
                ' NUD_KeyEnterToTab and Enter to NUD_Select.
                AddHandler Me.NUD_Opening.KeyPress, AddressOf NUD_Opening_KeyPress
                AddHandler Me.NUD_Opening.KeyDown, AddressOf NUD_Opening_KeyDown
                AddHandler Me.NUD_Opening.Enter, AddressOf NUD_Opening_Enter

                ' The other boxes follow the same pattern, and each handler passes its own control
                ' to the shared BddMod helpers.
                AddHandler Me.NUD_Higher.ValueChanged, AddressOf NUD_Higher_ValueChanged
                AddHandler Me.NUD_Higher.KeyPress, AddressOf NUD_Higher_KeyPress
                AddHandler Me.NUD_Higher.KeyDown, AddressOf NUD_Higher_KeyDown
                AddHandler Me.NUD_Higher.Enter, AddressOf NUD_Higher_Enter

                AddHandler Me.NUD_Lower.ValueChanged, AddressOf NUD_Lower_ValueChanged
                AddHandler Me.NUD_Lower.KeyPress, AddressOf NUD_Lower_KeyPress
                AddHandler Me.NUD_Lower.KeyDown, AddressOf NUD_Lower_KeyDown
                AddHandler Me.NUD_Lower.Enter, AddressOf NUD_Lower_Enter

                AddHandler Me.NUD_Closing.ValueChanged, AddressOf NUD_Closing_ValueChanged
                AddHandler Me.NUD_Closing.KeyPress, AddressOf NUD_Closing_KeyPress
                AddHandler Me.NUD_Closing.KeyDown, AddressOf NUD_Closing_KeyDown
                AddHandler Me.NUD_Closing.Enter, AddressOf NUD_Closing_Enter

                AddHandler Me.NUD_Volume.ValueChanged, AddressOf NUD_Volume_ValueChanged
                AddHandler Me.NUD_Volume.KeyPress, AddressOf NUD_Volume_KeyPress
                AddHandler Me.NUD_Volume.KeyDown, AddressOf NUD_Volume_KeyDown
                AddHandler Me.NUD_Volume.Enter, AddressOf NUD_Volume_Enter

            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, My.Resources.Word.Val_TitleMsgError, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try


    End Sub

#End Region

#Region "Return"

    ''' <summary>
    ''' Initialize language
    ''' </summary>
    ''' <remarks></remarks>
    Private Function Return_InitLanguage(ByVal Managed_F_SP As F_SP) As Boolean

        ' Any failure returns False without a message; Add and Modify ignore the result and open
        ' the dialog with whatever texts were set so far.
        Try
            'Language
            Select Case Managed_F_SP.eFormType

                ' Button texts are prefixed with C_StringTab. A form type other than Add or Modify
                ' keeps the designer texts for the title, the buttons and L_Last.
                Case FormType.Add

                    Managed_F_SP.Text = oRM.GetString("AddedPriceManu")
                    Managed_F_SP.OK.Text = C_StringTab & oRM.GetString("Add")
                    ' In Add mode Cancel carries the add-and-close caption but Cancel_Click only
                    ' closes; entries already saved with OK stay saved.
                    Managed_F_SP.Cancel.Text = C_StringTab & oRM.GetString("AddAndClose")
                    Managed_F_SP.L_Last.Text = oRM.GetString("LastDataPrice")

                Case FormType.Modify

                    Managed_F_SP.Text = oRM.GetString("ModificationPrice")
                    Managed_F_SP.OK.Text = C_StringTab & oRM.GetString("Modify")
                    Managed_F_SP.Cancel.Text = C_StringTab & oRM.GetString("ModifyAndClose")
                    ' L_Last is emptied in Modify because that mode has no last-data area.
                    Managed_F_SP.L_Last.Text = String.Empty

            End Select

            Managed_F_SP.L_Date.Text = oRM.GetString("Date")
            Managed_F_SP.L_Opening.Text = oRM.GetString("Opening")
            Managed_F_SP.L_Higher.Text = oRM.GetString("Higher")
            Managed_F_SP.L_Lower.Text = oRM.GetString("Lower")
            Managed_F_SP.L_Closing.Text = oRM.GetString("Closing")
            Managed_F_SP.L_Volume.Text = oRM.GetString("Volume")


            Return True

        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Apparence
    ''' </summary>
    ''' <remarks></remarks>
    Private Function Return_Apparence(ByVal Managed_F_SP As F_SP) As Boolean

        ' Like Return_InitLanguage, it returns False silently on failure. If it fails before
        ' Set_ScaleVariableForm, the size fields keep their defaults and Add or Modify size the
        ' window from them.
        Try
            With Managed_F_SP

                .Icon = GesFineBdd.BddMod.oIconLogoGesFine
                .Font = GesFineBdd.BddMod.oFontMain

                'Scale before variable init
                BddMod.Set_ScalePanel(Managed_F_SP, .Controls, Nothing)

                'Variable init
                BddMod.Set_ScaleVariableForm(Managed_F_SP, 430, 274, _int_SizeNotLastDataWidth, _int_SizeNotLastDataHeight)

                'Font bold
                .DTP_Date.Font = New Font(GesFineBdd.BddMod.oFontMain.Name, GesFineBdd.BddMod.oFontMain.Size, GesFineBdd.BddMod.Set_FontStyleAddOnly(GesFineBdd.BddMod.oFontMain.Style, FontStyle.Bold))
                ' Each entry box gets its own Font built from oFontMain's name and size, with the
                ' style returned by Set_FontStyleAddOnly for Bold.
                .NUD_Opening.Font = New Font(GesFineBdd.BddMod.oFontMain.Name, GesFineBdd.BddMod.oFontMain.Size, GesFineBdd.BddMod.Set_FontStyleAddOnly(GesFineBdd.BddMod.oFontMain.Style, FontStyle.Bold))
                .NUD_Higher.Font = New Font(GesFineBdd.BddMod.oFontMain.Name, GesFineBdd.BddMod.oFontMain.Size, GesFineBdd.BddMod.Set_FontStyleAddOnly(GesFineBdd.BddMod.oFontMain.Style, FontStyle.Bold))
                .NUD_Lower.Font = New Font(GesFineBdd.BddMod.oFontMain.Name, GesFineBdd.BddMod.oFontMain.Size, GesFineBdd.BddMod.Set_FontStyleAddOnly(GesFineBdd.BddMod.oFontMain.Style, FontStyle.Bold))
                .NUD_Closing.Font = New Font(GesFineBdd.BddMod.oFontMain.Name, GesFineBdd.BddMod.oFontMain.Size, GesFineBdd.BddMod.Set_FontStyleAddOnly(GesFineBdd.BddMod.oFontMain.Style, FontStyle.Bold))
                .NUD_Volume.Font = New Font(GesFineBdd.BddMod.oFontMain.Name, GesFineBdd.BddMod.oFontMain.Size, GesFineBdd.BddMod.Set_FontStyleAddOnly(GesFineBdd.BddMod.oFontMain.Style, FontStyle.Bold))


                'Color
                .NUD_Closing.ForeColor = GesFineBdd.GesFineColor.ColorTextValue

            End With

            Return True

        Catch ex As Exception
            Return False
        End Try

    End Function

#End Region

#Region "EvenHandlers"

#Region "Form"

    ''' <summary>
    ''' Form Loader
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Add_Load(ByVal sender As Object, ByVal e As System.EventArgs)

        ' The minimum size matches the size Add or Modify set, so the user cannot shrink the
        ' dialog below the area that mode lays out.
        Try
            'Min size
            If Me.eFormType = BddMod.FormType.Modify Then
                'without last data
                Me.MinimumSize = New System.Drawing.Size(_int_SizeNotLastDataWidth, _int_SizeNotLastDataHeight)
            Else
                'with last data
                Me.MinimumSize = New System.Drawing.Size(_int_SizeNotLastDataWidth, _int_SizeNotLastDataHeight + LastDataSplitScale)
            End If

            'Help
            Me.HelpProvider.HelpNamespace = GetXml_KeyString(GesFineBdd.BddMod.XmlDocReference, "HelpSecurityPriceManu", String.Empty)

            'AppEvents_PluginHelp
            GesFineBdd.BddMod.Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, PluginDefinition.PLUGIN_LINK7), PluginDefinition.PUBLICRUNCLASS, PluginDefinition.SUB_APPEVENTS_PLUGINHELP, True)

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, My.Resources.Word.Val_TitleMsgError, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' Form Shown
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Add_Shown(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Clears the TopMost set just before ShowDialog once the dialog is visible.
        Me.TopMost = False

    End Sub

    ''' <summary>
    ''' Form Closing
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Add_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        ' Called here with True, and again from FormClosed with False, both times with
        ' oHandleParent.
        GesFineBdd.BddMod.CloseFormTopMost(sender, oHandleParent, True)
    End Sub

    ''' <summary>
    ''' Form Closed event
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Add_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)

        Try
            GesFineBdd.BddMod.CloseFormTopMost(sender, oHandleParent, False)

            'Need update data
            If eFormType = BddMod.FormType.Add Then

                ' Only Add mode sets the flag here; in Modify it keeps what OK_Click or the caller
                ' gave. Example: one price added, then Cancel, gives True; closing without a
                ' successful insert gives False.
                If _blAddControl Then
                    _strPriceSelected.bNeedUpdateData = True

                Else
                    _strPriceSelected.bNeedUpdateData = False
                End If

            End If


        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, My.Resources.Word.Val_TitleMsgError, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

#End Region

#Region "Button OK/Cancel"

    ''' <summary>
    ''' OK'click
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub OK_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Failed checks show a message and keep the dialog open. The plugin call at the end runs
        ' on every path that does not throw, including after Me.Close in Modify.
        Try
            'AppEvents_PluginRaiseSubStatic
            GesFineBdd.BddMod.Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, PluginDefinition.PLUGIN_LINK7), PluginDefinition.PUBLICRUNCLASS, PluginDefinition.SUB_APPEVENTS_PLUGINRAISESUBSTATIC, oRM.GetString(PluginDefinition.PLUGIN_LINK1), True)

            '-> PUBLIC
            'Control before action
            '****************************

            'Date/Closing
            If Me.DTP_Date.Value = Nothing OrElse (Not CBool(Decimal.Compare(Me.NUD_Closing.Value, 0D))) Then
                ' Not CBool(Decimal.Compare(...)) is True only when Compare returns 0, so a
                ' closing of exactly 0 is refused, for example closing 0 with opening 10. The date
                ' is compared with Nothing, the default Date value.
                oMsg.ShowDialog(oRM.GetString("ErrorAddDateClosingManu"), oRM.GetString("TitleErrorAddDateClosingManu"), MessageBoxButtons.OK, MessageBoxIcon.Information)

            'Simple price logic
            ElseIf (Decimal.Compare(Me.NUD_Higher.Value, Me.NUD_Closing.Value) < 0 AndAlso CBool(Decimal.Compare(Me.NUD_Higher.Value, 0D))) OrElse Decimal.Compare(Me.NUD_Lower.Value, Me.NUD_Closing.Value) > 0 _
                OrElse (Decimal.Compare(Me.NUD_Higher.Value, Me.NUD_Opening.Value) < 0 AndAlso CBool(Decimal.Compare(Me.NUD_Higher.Value, 0D))) _
                OrElse (Decimal.Compare(Me.NUD_Lower.Value, Me.NUD_Opening.Value) > 0 AndAlso CBool(Decimal.Compare(Me.NUD_Opening.Value, 0D))) Then
                ' Reached when the high is non-zero and below the close or the open, the low is
                ' above the close, or the low is above a non-zero open. Example: open 10, high 11,
                ' low 9, close 12 is refused; nothing is saved and the form stays open.
                oMsg.ShowDialog(oRM.GetString("ErrorAddPriceLogicManu"), oRM.GetString("TitleErrorAddDateClosingManu"), MessageBoxButtons.OK, MessageBoxIcon.Information)

            Else

                'Variable
                '****************************
                Select Case eFormType

                    ' With zeros the optional checks drop out: open 0, high 0, low 0, close 12
                    ' passes, because a zero high and a zero open skip their comparisons and low 0
                    ' is not above close 12.
                    Case BddMod.FormType.Add

                        'Add
                        '****************************

                        'Add value from form
                        Dim strPriceNew As New Price
                        ' The date is stored without its time part, so the existence check and the
                        ' insert both work on the calendar day only.
                        strPriceNew.iIdSecurity = _strSecuritySelected.iIdSecurity
                        strPriceNew.dDate = Me.DTP_Date.Value.Date
                        strPriceNew.dbOpen = Me.NUD_Opening.Value
                        strPriceNew.dbHigh = Me.NUD_Higher.Value
                        strPriceNew.dbLow = Me.NUD_Lower.Value
                        strPriceNew.dbClose = Me.NUD_Closing.Value
                        strPriceNew.dbVolume = Me.NUD_Volume.Value

                        'Date+"security" doesn't exist ?
                        Dim strSQL As String = "SELECT " & GesFineBdd.BddMod.oRM.GetString("Id") & " FROM " & GesFineBdd.BddMod.oRM.GetString("DBTPrice") & ChrW(32) & "WHERE iIdSecurity=" & strPriceNew.iIdSecurity & " AND dDate='" & GesFineBdd.BddMod.FormatDate_DateToBdd(strPriceNew.dDate) & "';"


                        ' obj_Count is meant to receive the selected Id, not a row count. If the
                        ' query yields no value and obj_Count stays Nothing, CInt gives 0 and the
                        ' price is inserted.
                        Dim obj_Count As Object = Nothing
                        Dim strResultScalar As String = String.Empty

                        ExecuteSQLScalar(strSQL, GesFineBdd.BddMod.oConnection, obj_Count, True, Nothing, strResultScalar)

                        ' A failed insert (Add_Price returning an empty string) leaves the fields
                        ' and _blAddControl as they were, and this form shows no message of its
                        ' own.
                        If CInt(obj_Count) = 0 Then

                            'not exist > Add
                            If Add_Price(strPriceNew, True) <> String.Empty Then

                                'Price added
                                _blAddControl = True

                                'View title date last data add
                                Me.L_LastData.Text = oRM.GetString("LastAddedPrice") & ChrW(32) & Me.DTP_Date.Value.ToShortDateString & System.Environment.NewLine & oRM.GetString("Closing") & ChrW(32) & Me.NUD_Closing.Value
                                ' Afterwards the date moves on by exactly one calendar day, with
                                ' no weekend skip: a price saved for a Friday leaves the picker on
                                ' Saturday.
                                Presentation_LastDataAdd(Me.L_LastData)

                                'New date
                                Me.DTP_Date.Value = Me.DTP_Date.Value.AddDays(1)

                                'Value
                                Me.NUD_Opening.Value = 0D
                                ' Clearing every box to 0 raises ValueChanged for each, and OK
                                ' then refuses the next entry until a closing value is typed.
                                Me.NUD_Higher.Value = 0D
                                Me.NUD_Lower.Value = 0D
                                Me.NUD_Closing.Value = 0D
                                Me.NUD_Volume.Value = 0D

                                'Select NUD_Opening
                                Me.NUD_Opening.Select()

                            End If

                        Else

                            'exist > error
                            oMsg.ShowDialog(oRM.GetString("ErrorAddDateExist"), oRM.GetString("TitleErrorAddDateClosingManu"), MessageBoxButtons.OK, MessageBoxIcon.Information)

                        End If

                    ' Builds SET items for high, low, open and volume, then one UPDATE keyed on
                    ' the original security and date. The closing is always written as entered,
                    ' since the check above already refused 0.
                    Case BddMod.FormType.Modify

                        'Modify
                        '****************************
                        Dim strChangeValue As String = String.Empty


                        'Higher
                        If (Decimal.Compare(Me.NUD_Higher.Value, 0D)) > 0 Then
                            ' Values above 0 are written with InvariantCulture, so the separator
                            ' is always a dot: 12,5 typed under a comma culture becomes 12.5. Zero
                            ' or negative values are written as 0, so -3 gives dbHigh = 0. Each
                            ' item starts with a comma so it can follow the dbClose item directly.
                            strChangeValue &= ", " & "dbHigh" & ChrW(32) & "=" & ChrW(32) & Me.NUD_Higher.Value.ToString(CultureInfo.InvariantCulture)
                        Else
                            strChangeValue &= ", " & "dbHigh" & ChrW(32) & "=" & ChrW(32) & "0"
                        End If

                        'Lower
                        If (Decimal.Compare(Me.NUD_Lower.Value, 0D)) > 0 Then
                            strChangeValue &= ", " & "dbLow" & ChrW(32) & "=" & ChrW(32) & Me.NUD_Lower.Value.ToString(CultureInfo.InvariantCulture)
                        Else
                            strChangeValue &= ", " & "dbLow" & ChrW(32) & "=" & ChrW(32) & "0"
                        End If

                        'Opening
                        If (Decimal.Compare(Me.NUD_Opening.Value, 0D)) > 0 Then
                            strChangeValue &= ", " & "dbOpen" & ChrW(32) & "=" & ChrW(32) & Me.NUD_Opening.Value.ToString(CultureInfo.InvariantCulture)
                        Else
                            strChangeValue &= ", " & "dbOpen" & ChrW(32) & "=" & ChrW(32) & "0"
                        End If

                        'Volume
                        If (Decimal.Compare(Me.NUD_Volume.Value, 0D)) > 0 Then
                            ' Volume follows the same rule as the prices: only a positive value is
                            ' written as typed.
                            strChangeValue &= ", " & "dbVolume" & ChrW(32) & "=" & ChrW(32) & Me.NUD_Volume.Value.ToString(CultureInfo.InvariantCulture)
                        Else
                            strChangeValue &= ", " & "dbVolume" & ChrW(32) & "=" & ChrW(32) & "0"
                        End If

                        'Build SQL Line
                        Dim strSQLOferation As String = "UPDATE " & GesFineBdd.BddMod.oRM.GetString("DBTPrice") & " SET " & "dbClose" & ChrW(32) & "=" & ChrW(32) & Me.NUD_Closing.Value.ToString(CultureInfo.InvariantCulture) & strChangeValue & " WHERE iIdSecurity=" & _strPriceSelected.iIdSecurity & " AND dDate='" & GesFineBdd.BddMod.FormatDate_DateToBdd(_strPriceSelected.dDate) & "';"

                        'View sql database
                        Dim strResultSQL As String = String.Empty

                        ' Example: close 12.5, high 13, low 0, open 12, volume 0 produces SET
                        ' dbClose = 12.5, dbHigh = 13, dbLow = 0, dbOpen = 12, dbVolume = 0 for
                        ' the selected row. On success bNeedUpdateData is set before closing, so
                        ' Modify returns True; on failure the message includes strResultSQL and
                        ' the dialog stays open.
                        If ExecuteSQLNonQuery(strSQLOferation, GesFineBdd.BddMod.oConnection, True, False, True, Nothing, strResultSQL) Then
                            _strPriceSelected.bNeedUpdateData = True
                            'Close form
                            Me.Close()
                        Else
                            'Show error message
                            oMsg.ShowDialog(GesFineBdd.BddMod.oRM.GetString("ErrorSQLMsgUI2") & System.Environment.NewLine & System.Environment.NewLine & strResultSQL, My.Resources.Word.Val_TitleMsgError2, MessageBoxButtons.OK, MessageBoxIcon.Error)

                        End If

                End Select

            End If

            'AppEvents_PluginHelp
            GesFineBdd.BddMod.Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, PluginDefinition.PLUGIN_LINK7), PluginDefinition.PUBLICRUNCLASS, PluginDefinition.SUB_APPEVENTS_PLUGINHELP, True)


        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, My.Resources.Word.Val_TitleMsgError, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' Cancel'click
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Cancel_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Closing runs FormClosing and FormClosed like any other close, so in Add mode the flag
        ' still reflects earlier inserts.
        Try
            'Close form
            Me.Close()

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, My.Resources.Word.Val_TitleMsgError, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

#End Region

#Region "Control value"

    ''' <summary>
    ''' DTP_Date_KeyPress
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub DTP_Date_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' The date picker hands its key presses to TB_KeyEnterToTab, while the number boxes use
        ' NUD_KeyEnterToTab on KeyDown.
        TB_KeyEnterToTab(e)

    End Sub

#Region "NumericUpDown"

#Region "NUD_Closing"

    Private Sub NUD_Closing_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' All four price boxes format with the selected security's iDecimalMaxPrice and
        ' iDecimalDisplayPrice, so one security's settings apply to open, high, low and close
        ' alike.
        NUD_Format_Transaction(Me.NUD_Closing, _strSecuritySelected.iDecimalMaxPrice, _strSecuritySelected.iDecimalDisplayPrice, SecurityManageVariable.bGlobalInProgress)

    End Sub

    Private Sub NUD_Closing_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        NUD_KeyDecimalSeparator(sender, e)

    End Sub

    Private Sub NUD_Closing_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        NUD_KeyEnterToTab(e)

    End Sub

    Private Sub NUD_Closing_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The Enter handlers pass FormType.Add in both modes, not eFormType.
        NUD_Select(Me.NUD_Closing, BddMod.FormType.Add)

    End Sub

#End Region

#Region "NUD_Higher"

    Private Sub NUD_Higher_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        NUD_Format_Transaction(Me.NUD_Higher, _strSecuritySelected.iDecimalMaxPrice, _strSecuritySelected.iDecimalDisplayPrice, SecurityManageVariable.bGlobalInProgress)

    End Sub

    Private Sub NUD_Higher_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        NUD_KeyDecimalSeparator(sender, e)

    End Sub

    Private Sub NUD_Higher_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        NUD_KeyEnterToTab(e)

    End Sub

    Private Sub NUD_Higher_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        NUD_Select(Me.NUD_Higher, BddMod.FormType.Add)

    End Sub

#End Region

#Region "NUD_Lower"

    Private Sub NUD_Lower_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        NUD_Format_Transaction(Me.NUD_Lower, _strSecuritySelected.iDecimalMaxPrice, _strSecuritySelected.iDecimalDisplayPrice, SecurityManageVariable.bGlobalInProgress)

    End Sub

    Private Sub NUD_Lower_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        NUD_KeyDecimalSeparator(sender, e)

    End Sub

    Private Sub NUD_Lower_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        NUD_KeyEnterToTab(e)

    End Sub

    Private Sub NUD_Lower_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        NUD_Select(Me.NUD_Lower, BddMod.FormType.Add)

    End Sub

#End Region

#Region "NUD_Opening"

    Private Sub NUD_Opening_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        NUD_Format_Transaction(Me.NUD_Opening, _strSecuritySelected.iDecimalMaxPrice, _strSecuritySelected.iDecimalDisplayPrice, SecurityManageVariable.bGlobalInProgress)

    End Sub

    Private Sub NUD_Opening_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        NUD_KeyDecimalSeparator(sender, e)

    End Sub

    Private Sub NUD_Opening_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        NUD_KeyEnterToTab(e)

    End Sub

    Private Sub NUD_Opening_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        NUD_Select(Me.NUD_Opening, BddMod.FormType.Add)

    End Sub

#End Region

#Region "NUD_Volume"

    Private Sub NUD_Volume_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Volume passes a fixed 15 and 0 where the price boxes pass the security's two decimal
        ' settings.
        NUD_Format_Transaction(Me.NUD_Volume, 15, 0, SecurityManageVariable.bGlobalInProgress)

    End Sub

    Private Sub NUD_Volume_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        NUD_KeyDecimalSeparator(sender, e)

    End Sub

    Private Sub NUD_Volume_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        NUD_KeyEnterToTab(e)

    End Sub

    Private Sub NUD_Volume_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        ' As with the price boxes, the Add form type is passed here even while editing an existing
        ' price.
        NUD_Select(Me.NUD_Volume, BddMod.FormType.Add)

    End Sub

#End Region

#End Region

#End Region

#End Region

End Class
