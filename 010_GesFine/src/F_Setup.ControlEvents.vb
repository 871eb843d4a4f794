' Handles the setup form's control events: font choice, the proxy group's enabled states, backup
' folders and options, two confirmed maintenance actions, and a report that is built from two
' database queries. Many small handlers only forward a key or focus event to the shared helpers
' CB_KeyEnterToTab, TB_KeyEnterToTab, NUD_KeyEnterToTab and NUD_Select. UpdateControlStates and
' UpdateDependentControls work out enabled states from the current check boxes each time a bound
' event fires. GenerateReport loads two result sets into oDataSetMain by name. It inserts one row
' per new date in batches through oConnection, turns the rows into grouped text lists, and puts
' the report on the clipboard and in a file. Each handler catches its own exceptions and shows
' them through oMsg. ChooseFont replaces oMsg so that later messages use the new font.
#Region " Option "
Option Explicit On
Option Infer On
Option Strict On
#End Region

#Region " Imports "
Imports System.Data
Imports System.Data.SQLite
Imports System.IO
Imports System.Text

Imports GesFineClass
Imports GesFineMsg

Imports GesFineBdd.BddMod
#End Region

Partial Public Class F_Setup
    Inherits System.Windows.Forms.Form

#Region " Code "

#Region " Control "

#Region " Font "

    ''' <summary> Choice of the main font </summary>
    Private Sub ChooseFont(
        ByVal sender As System.Object,
        ByVal e As System.EventArgs)

        ' The dialog opens on the current oFontMain so the user starts from the font in use.
        ' FontMustExist makes the dialog refuse names of fonts that are not installed.
        Try
            With oFontDialog
                .Font = oFontMain
                .FontMustExist = True
            End With
            If oFontDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' DoEvents lets the form repaint the area the dialog covered before the restyling
                ' below runs.
                System.Windows.Forms.Application.DoEvents()

                '___ Change main font
                _fontChanged = True
                ' oFontMain is replaced before TryApplyStyling(Me) runs, so any styling that reads
                ' it sees the new font. The _fontChanged flag just above is raised on every OK,
                ' even when the same font is picked again.
                oFontMain = oFontDialog.Font

                TryApplyStyling(Me)

                '___ Display current font
                GetFontDefaultLabel.Text = oFontMain.Name

                '___ Changed MsgBoxEx if the font is changed
                oMsg = New MessageBoxEx(oFontMain, oIconLogoGesFine)
            End If
        Catch ex As System.Exception
            ' Every handler in this file ends this way: the exception's message and stack trace
            ' are shown through oMsg, so an error never propagates out of the event.
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace,
                            StringDecoder.DecodeString(-1934141124), Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.None)
        End Try
    End Sub ' ChooseFont

    ''' <summary>
    ''' Each ComboKeyEnterToTab wrapper forwards one combo box's key event to CB_KeyEnterToTab. The
    ''' wrappers differ only in name, one per control binding, and none uses sender.
    ''' </summary>
    Private Sub ComboKeyEnterToTab1(
        ByVal sender As Object,
        ByVal e As System.Windows.Forms.KeyEventArgs)

        CB_KeyEnterToTab(e)
    End Sub ' ComboKeyEnterToTab1

#End Region ' Font

    Private Sub ComboKeyEnterToTab2(
        ByVal sender As Object,
        ByVal e As System.Windows.Forms.KeyEventArgs)

        CB_KeyEnterToTab(e)
    End Sub ' ComboKeyEnterToTab2

    ''' <summary>
    ''' Both RefreshControlStates handlers rebuild the whole proxy block through
    ''' UpdateControlStates. The result depends only on the two check boxes' current states, not on
    ''' which event fired.
    ''' </summary>
    Private Sub RefreshControlStates1(
        ByVal sender As System.Object,
        ByVal e As System.EventArgs)

        UpdateControlStates()
    End Sub ' RefreshControlStates1

    Private Sub ComboKeyEnterToTab3(
        ByVal sender As Object,
        ByVal e As System.Windows.Forms.KeyEventArgs)

        CB_KeyEnterToTab(e)
    End Sub ' ComboKeyEnterToTab3

    Private Sub RefreshControlStates2(
        ByVal sender As System.Object,
        ByVal e As System.EventArgs)

        UpdateControlStates()
    End Sub ' RefreshControlStates2

    Private Sub ComboKeyEnterToTab4(
        ByVal sender As Object,
        ByVal e As System.Windows.Forms.KeyEventArgs)

        CB_KeyEnterToTab(e)
    End Sub ' ComboKeyEnterToTab4

    ''' <summary> Enabled/Disabled proxy controls </summary>
    Private Sub UpdateControlStates()
        ' Worked cases: if the enabled box is unchecked, all ten controls are disabled. If enabled
        ' and system are both checked, only GetProxyGetSystemCheckBox is enabled. If enabled is
        ' checked and system is unchecked, all ten are enabled.
        Try
            ' When this box is unchecked, every proxy control is disabled whatever the state of
            ' GetProxyGetSystemCheckBox.
            If GetProxyEnabledCheckBox.Checked = False Then

                GetProxyGetSystemCheckBox.Enabled = False
                GetProxyNameLabel.Enabled = False
                GetProxyNameTextBox.Enabled = False
                GetProxyUserLabel.Enabled = False
                GetProxyUserTextBox.Enabled = False
                GetPasswordLabel.Enabled = False
                GetProxyPassTextBox.Enabled = False
                GetProxyPortLabel.Enabled = False
                GetProxyPortNumericUpDown.Enabled = False
                GetProxyDisplayPassCheckBox.Enabled = False

            Else

                ' This is set before the inner test so the system option stays usable in both
                ' inner branches.
                GetProxyGetSystemCheckBox.Enabled = True

                ' When GetProxyGetSystemCheckBox is checked, only GetProxyGetSystemCheckBox stays enabled, and the host,
                ' port and credential fields are disabled.
                If GetProxyGetSystemCheckBox.Checked = True Then
                    GetProxyNameLabel.Enabled = False
                    GetProxyNameTextBox.Enabled = False
                    GetProxyPortLabel.Enabled = False
                    GetProxyPortNumericUpDown.Enabled = False
                    GetProxyUserLabel.Enabled = False
                    GetProxyUserTextBox.Enabled = False
                    GetPasswordLabel.Enabled = False
                    GetProxyPassTextBox.Enabled = False
                    GetProxyDisplayPassCheckBox.Enabled = False
                Else
                    ' Any control added to the proxy group must be set in all three branches.
                    ' Otherwise it keeps whatever state the previous call left.
                    GetProxyNameLabel.Enabled = True
                    GetProxyNameTextBox.Enabled = True
                    GetProxyPortLabel.Enabled = True
                    GetProxyPortNumericUpDown.Enabled = True
                    GetProxyUserLabel.Enabled = True
                    GetProxyUserTextBox.Enabled = True
                    GetPasswordLabel.Enabled = True
                    GetProxyPassTextBox.Enabled = True
                    GetProxyDisplayPassCheckBox.Enabled = True
                End If

            End If
        Catch ex As System.Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace,
                            StringDecoder.DecodeString(-1934141124), Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.None)
        End Try
    End Sub ' UpdateControlStates

    ''' <summary> Show or hide the password </summary>
    Private Sub TogglePasswordVisibility(
        ByVal sender As System.Object,
        ByVal e As System.EventArgs)

        Try
            ' When the box is unchecked, input is hidden. PasswordChar is set to '*', but
            ' UseSystemPasswordChar True takes precedence in WinForms, so the system mask
            ' character is what appears.
            If GetProxyDisplayPassCheckBox.Checked = False Then
                GetProxyPassTextBox.PasswordChar = "*"c
                GetProxyPassTextBox.UseSystemPasswordChar = True
            Else
                ' Showing the characters first empties the box, so a password already entered is
                ' never displayed. The user has to type it again in clear text.
                GetProxyPassTextBox.Text = String.Empty
                ' PasswordChar Nothing is the null character. Together with UseSystemPasswordChar
                ' False, this shows the text unmasked.
                GetProxyPassTextBox.PasswordChar = Nothing
                GetProxyPassTextBox.UseSystemPasswordChar = False
            End If
        Catch ex As System.Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace,
                            StringDecoder.DecodeString(-1934141124), Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.None)
        End Try
    End Sub ' TogglePasswordVisibility

    Private Sub ComboKeyEnterToTab5(
        ByVal sender As Object,
        ByVal e As System.Windows.Forms.KeyEventArgs)

        CB_KeyEnterToTab(e)
    End Sub ' ComboKeyEnterToTab5

    ''' <summary>
    ''' TB_KeyEnterToTab takes KeyPressEventArgs, so the text box wrappers belong on KeyPress
    ''' events. The combo and numeric wrappers take KeyEventArgs, so they belong on KeyDown or KeyUp
    ''' events.
    ''' </summary>
    Private Sub TextKeyEnterToTab1(
        ByVal sender As Object,
        ByVal e As System.Windows.Forms.KeyPressEventArgs)

        TB_KeyEnterToTab(e)
    End Sub ' TextKeyEnterToTab1

    Private Sub NumericKeyEnterToTab1(
        ByVal sender As Object,
        ByVal e As System.Windows.Forms.KeyEventArgs)

        NUD_KeyEnterToTab(e)
    End Sub ' NumericKeyEnterToTab1

    Private Sub NumericSelect1(
        ByVal sender As System.Object,
        ByVal e As System.EventArgs)

        ' The control is fixed here instead of taken from sender, so this handler only fits
        ' GetProxyPortNumericUpDown. NumericSelect2 and NumericSelect3 are tied to their own
        ' controls in the same way.
        NUD_Select(GetProxyPortNumericUpDown, FormType.Main)
    End Sub ' NumericSelect1

    Private Sub TextKeyEnterToTab2(
        ByVal sender As Object,
        ByVal e As System.Windows.Forms.KeyPressEventArgs)

        TB_KeyEnterToTab(e)
    End Sub ' TextKeyEnterToTab2

    Private Sub TextKeyEnterToTab3(
        ByVal sender As Object,
        ByVal e As System.Windows.Forms.KeyPressEventArgs)

        TB_KeyEnterToTab(e)
    End Sub ' TextKeyEnterToTab3

#Region " DB "

    Private Sub BrowseDatabaseFolder(
        ByVal sender As System.Object,
        ByVal e As System.EventArgs)

        Try
            ' The shared oFolderBrowserDialog is fully set up again on each call because
            ' BrowseSecondaryFolder reuses it with a different description.
            With oFolderBrowserDialog
                .Description = oRM.GetString(StringDecoder.DecodeString(-1934178579))
                .RootFolder = Environment.SpecialFolder.Desktop
                .ShowNewFolderButton = True

                ' The start folder is the path already in the text box when that folder exists.
                ' Otherwise it is the folder that holds the database file stPathFileDB.
                If oFileFolder.DirectoryExists(GetBackupCurrentDirectoryTextBox.Text) Then
                    .SelectedPath = GetBackupCurrentDirectoryTextBox.Text
                Else
                    .SelectedPath = System.IO.Path.GetDirectoryName(stPathFileDB)
                End If
            End With

            ' Cancel leaves the text box untouched; only OK writes the chosen path, after DoEvents
            ' lets the form repaint.
            If oFolderBrowserDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
                System.Windows.Forms.Application.DoEvents()
                GetBackupCurrentDirectoryTextBox.Text = oFolderBrowserDialog.SelectedPath
            End If
        Catch ex As System.Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace,
                            StringDecoder.DecodeString(-1934141124), Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.None)
        End Try
    End Sub ' BrowseDatabaseFolder

    Private Sub BrowseSecondaryFolder(
        ByVal sender As System.Object,
        ByVal e As System.EventArgs)

        Try
            ' This follows the same steps as BrowseDatabaseFolder but reads and writes
            ' GetBackupAutomaticDirectoryTextBox. It also falls back to the database file's
            ' folder.
            With oFolderBrowserDialog
                .Description = oRM.GetString(StringDecoder.DecodeString(-1934178685))
                .RootFolder = Environment.SpecialFolder.Desktop
                .ShowNewFolderButton = True

                If oFileFolder.DirectoryExists(GetBackupAutomaticDirectoryTextBox.Text) Then
                    .SelectedPath = GetBackupAutomaticDirectoryTextBox.Text
                Else
                    .SelectedPath = System.IO.Path.GetDirectoryName(stPathFileDB)
                End If
            End With

            If oFolderBrowserDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
                System.Windows.Forms.Application.DoEvents()
                GetBackupAutomaticDirectoryTextBox.Text = oFolderBrowserDialog.SelectedPath
            End If
        Catch ex As System.Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace,
                            StringDecoder.DecodeString(-1934141124), Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.None)
        End Try
    End Sub ' BrowseSecondaryFolder

#End Region ' DB

    Private Sub RefreshDependentControls(
        ByVal sender As System.Object,
        ByVal e As System.EventArgs)

        ' This forwards check box events so the periodic backup controls follow
        ' GetBackupOpeningCheckBox.
        UpdateDependentControls()
    End Sub ' RefreshDependentControls

    ''' <summary> Enabled/Disabled days to store </summary>
    Private Sub UpdateDependentControls()
        Try
            ' Checking GetBackupOpeningCheckBox also unchecks GetBackupPeriodicCheckBox and disables it. Unchecking
            ' GetBackupOpeningCheckBox re-enables it but does not restore its earlier value.
            If GetBackupOpeningCheckBox.Checked = True Then
                GetBackupPeriodicCheckBox.Checked = False
                GetBackupPeriodicCheckBox.Enabled = False
                GetBackupPeriodicNumericUpDown.Enabled = False
                GetBackupPeriodicUnitLabel.Enabled = False
            Else
                GetBackupPeriodicCheckBox.Enabled = True
                GetBackupPeriodicNumericUpDown.Enabled = True
                GetBackupPeriodicUnitLabel.Enabled = True
            End If

        Catch ex As System.Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace,
                                StringDecoder.DecodeString(-1934141124), Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.None)
        End Try
    End Sub ' UpdateDependentControls

    Private Sub TextKeyEnterToTab4(
        ByVal sender As Object,
        ByVal e As System.Windows.Forms.KeyPressEventArgs)

        TB_KeyEnterToTab(e)
    End Sub ' TextKeyEnterToTab4

    Private Sub TextKeyEnterToTab5(
        ByVal sender As Object,
        ByVal e As System.Windows.Forms.KeyPressEventArgs)

        TB_KeyEnterToTab(e)
    End Sub ' TextKeyEnterToTab5

    Private Sub NumericKeyEnterToTab2(
        ByVal sender As Object,
        ByVal e As System.Windows.Forms.KeyEventArgs)

        NUD_KeyEnterToTab(e)
    End Sub ' NumericKeyEnterToTab2

    Private Sub NumericSelect2(
        ByVal sender As System.Object,
        ByVal e As System.EventArgs)

        NUD_Select(GetBackupPeriodicNumericUpDown, FormType.Main)
    End Sub ' NumericSelect2

    Private Sub NumericKeyEnterToTab3(
        ByVal sender As Object,
        ByVal e As System.Windows.Forms.KeyEventArgs)

        NUD_KeyEnterToTab(e)
    End Sub ' NumericKeyEnterToTab3

    Private Sub NumericSelect3(
        ByVal sender As System.Object,
        ByVal e As System.EventArgs)

        NUD_Select(GetBackupDeleteNumericUpDown, FormType.Main)
    End Sub ' NumericSelect3

    Private Sub ComboKeyEnterToTab6(
        ByVal sender As Object,
        ByVal e As System.Windows.Forms.KeyEventArgs)

        CB_KeyEnterToTab(e)
    End Sub ' ComboKeyEnterToTab6

    Private Sub ComboKeyEnterToTab7(
        ByVal sender As Object,
        ByVal e As System.Windows.Forms.KeyEventArgs)

        CB_KeyEnterToTab(e)
    End Sub ' ComboKeyEnterToTab7

    Private Sub ComboKeyEnterToTab8(
        ByVal sender As Object,
        ByVal e As System.Windows.Forms.KeyEventArgs)

        CB_KeyEnterToTab(e)
    End Sub ' ComboKeyEnterToTab8

    Private Sub ConfirmAndRunAction(
        ByVal sender As System.Object,
        ByVal e As System.EventArgs)

        Try
            '___ Call procedures
            If oMsg.ShowDialog(oRM.GetString(StringDecoder.DecodeString(-1934165669)),
                oRM.GetString(StringDecoder.DecodeString(-1934157048)), Windows.Forms.MessageBoxButtons.YesNo, Windows.Forms.MessageBoxIcon.Exclamation, Windows.Forms.MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then

                FormCallbacks.Send_mailAndDelLog(Nothing)
            End If
        Catch ex As System.Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace,
                            StringDecoder.DecodeString(-1934141124), Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.None)
        End Try
    End Sub ' ConfirmAndRunAction

    Private Sub ConfirmAndExecuteSql(
        ByVal sender As System.Object,
        ByVal e As System.EventArgs)

        Try
            ' The confirmation works the same way as in ConfirmAndRunAction: No is preselected and
            ' only Yes goes on to execute.
            If oMsg.ShowDialog(oRM.GetString(StringDecoder.DecodeString(-1934165639)),
                    oRM.GetString(StringDecoder.DecodeString(-1934112880)), Windows.Forms.MessageBoxButtons.YesNo, Windows.Forms.MessageBoxIcon.Exclamation, Windows.Forms.MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then

                ' The statement is built only from StringDecoder.DecodeString, with nothing taken
                ' from the form. The third flag passed to ExecuteSQLNonQuery is True here, while
                ' the batch calls in GenerateReport pass False.
                Dim stSQL As String =
                    StringDecoder.DecodeString(-1934165649)
                ExecuteSQLNonQuery(stSQL, oConnection, True, True, True, Nothing, String.Empty)
            End If
        Catch ex As System.Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace,
                StringDecoder.DecodeString(-1934141124), Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.None)
        End Try
    End Sub ' ConfirmAndExecuteSql

    Private Sub ComboKeyEnterToTab9(
        ByVal sender As Object,
        ByVal e As System.Windows.Forms.KeyEventArgs)

        CB_KeyEnterToTab(e)
    End Sub ' ComboKeyEnterToTab9

    Private Sub ComboKeyEnterToTab10(
        ByVal sender As Object,
        ByVal e As System.Windows.Forms.KeyEventArgs)

        CB_KeyEnterToTab(e)
    End Sub ' ComboKeyEnterToTab10

    Private Sub ComboKeyEnterToTab11(
        ByVal sender As Object,
        ByVal e As System.Windows.Forms.KeyEventArgs)

        CB_KeyEnterToTab(e)
    End Sub ' ComboKeyEnterToTab11

    ''' <summary> Report of the missing entries, copied to the clipboard and saved beside the database </summary>
    Private Sub GenerateReport(
        ByVal sender As System.Object,
        ByVal e As System.EventArgs)

        ' slAdded, sbSQL, iBatch, iTotal and stList are set once before the pass loop and carry
        ' over from pass 1 to pass 2. slDates is recreated in each pass.
        Dim iBatch, iTotal As Integer
        Dim drMissing(), drOrdered(), drOther() As DataRow
        Dim slAdded As SortedList
        Dim stName, stList, stListOther, stPreviousKey, stSQL, stSQLBatch As String
        Dim sbSQL As StringBuilder
        Dim stTable As String
        Dim iPass As Integer
        Dim slDates As SortedList
        Dim drRow, drRowOrdered As DataRow
        Dim stDates, stDatesName As String
        Dim iIndex As Integer
        Dim drRowOther As DataRow
        Dim stReport, stPathReport As String

        Try
            ' The status text, status bar refresh and wait cursor are set before the slow work.
            ' Both are restored only at the end of the Try body.
            SharedContext.MainForm.StatusLabelOne.Text = oRM.GetString(StringDecoder.DecodeString(-1934165723))
            SharedContext.MainForm.StatusBar.Refresh()
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            ' stName is the ToString of a static function run from a plugin file in the
            ' application folder. It is concatenated into both queries and both filter
            ' expressions, and it is also used as a key in slDates.
            stName = Run_FunctionStaticFromPlugin(System.IO.Path.Combine(My.Application.Info.DirectoryPath, StringDecoder.DecodeString(-1934163656)),
                                                  StringDecoder.DecodeString(-1934140109), StringDecoder.DecodeString(-1934165565), Nothing).ToString()

            stSQLBatch = String.Empty
            sbSQL = New StringBuilder()
            iBatch = 0
            iTotal = 0
            stList = String.Empty
            ' slAdded lives outside the pass loop, so a date inserted in pass 1 is not inserted
            ' again in pass 2.
            slAdded = New SortedList()

            ' Pass 1 loads a query that embeds stName and today's date into one named table. Pass
            ' 2 loads a query that embeds stName, the numbers 120, 130, 280 and 270, and today's
            ' date into another table. Both tables are then read back from oDataSetMain by name.
            For iPass = 1 To 2
                If iPass = 1 Then
                    stSQL = StringDecoder.DecodeString(-1934165523) & stName & StringDecoder.DecodeString(-1934165808) &
                        FormatDate_DateToBdd(DateTime.Today) & StringDecoder.DecodeString(-1934144291)
                    LoadTableBddInTableDts(StringDecoder.DecodeString(-1934165858), stSQL, oConnection, oDataSetMain, Nothing)
                    stTable = StringDecoder.DecodeString(-1934165858)
                Else
                    stSQL = StringDecoder.DecodeString(-1934165829) & stName & StringDecoder.DecodeString(-1934165108) &
                        120 & StringDecoder.DecodeString(-1934142888) &
                        130 & StringDecoder.DecodeString(-1934142888) &
                        280 & StringDecoder.DecodeString(-1934142888) &
                        270 & StringDecoder.DecodeString(-1934165453) &
                        FormatDate_DateToBdd(DateTime.Today) & StringDecoder.DecodeString(-1934165283)
                    LoadTableBddInTableDts(StringDecoder.DecodeString(-1934165251), stSQL, oConnection, oDataSetMain, Nothing)
                    stTable = StringDecoder.DecodeString(-1934165251)
                End If

                ' A selected row counts when either of two columns is DBNull. Its date column
                ' converted with ToOADate is the key in slAdded, so each distinct date-time value
                ' appends at most one statement.
                drMissing = oDataSetMain.Tables(stTable).Select(StringDecoder.DecodeString(-1934165359) & stName & StringDecoder.DecodeString(-1934164641))
                For Each drRow In drMissing
                    If drRow(StringDecoder.DecodeString(-1934164671)) Is DBNull.Value OrElse drRow(StringDecoder.DecodeString(-1934164614)) Is DBNull.Value Then
                        If Not slAdded.Contains(CDate(drRow(StringDecoder.DecodeString(-1934147445))).ToOADate()) Then
                            slAdded.Add(CDate(drRow(StringDecoder.DecodeString(-1934147445))).ToOADate(), CDate(drRow(StringDecoder.DecodeString(-1934147445))))
                            sbSQL.Append(StringDecoder.DecodeString(-1934164617) & FormatDate_DateToBdd(CDate(drRow(StringDecoder.DecodeString(-1934147445)))) & StringDecoder.DecodeString(-1934164674))
                            sbSQL.AppendLine()
                            iBatch += 1

                            ' Statements are flushed once the count passes 200, so a full batch
                            ' holds 201 statements. For example, 450 new dates run as 201, then
                            ' 201, then 48 in the flush after the loop.
                            If iBatch > 200 Then
                                stSQLBatch = sbSQL.ToString()
                                ExecuteSQLNonQuery(stSQLBatch, oConnection, True, True, False, Nothing, String.Empty)
                                iBatch = 0
                                stSQLBatch = String.Empty
                                sbSQL = New StringBuilder()
                            End If
                        End If
                    End If
                Next

                ' Leftover statements below the threshold run here, once per pass. The builder is
                ' then reset so pass 2 starts empty.
                If iBatch > 0 Then
                    stSQLBatch = sbSQL.ToString()
                    ExecuteSQLNonQuery(stSQLBatch, oConnection, True, True, False, Nothing, String.Empty)
                    iBatch = 0
                    stSQLBatch = String.Empty
                    sbSQL = New StringBuilder()
                End If

                ' The second Select argument is a sort expression, so rows reach the loop below in
                ' that order and dates are appended to each list in that order.
                drOrdered = oDataSetMain.Tables(stTable).Select(StringDecoder.DecodeString(-1934164694) & stName & StringDecoder.DecodeString(-1934164501), StringDecoder.DecodeString(-1934164580))
                ' iTotal adds up, over both passes, the rows matched by this second filter. Below,
                ' it decides whether stList is replaced by a resource message.
                iTotal += drOrdered.Length
                ' slDates keys are either the value of one row column or stName. Each value is a
                ' list of short dates joined with the separator string.
                slDates = New SortedList()

                For Each drRowOrdered In drOrdered
                    ' When the first column is empty, the date goes under the key taken from the
                    ' row. For example, two rows for key x on different dates give one entry x
                    ' with both dates. A date for which Ctrl_IfListsJoined returns True against
                    ' the existing list is not appended.
                    If drRowOrdered(StringDecoder.DecodeString(-1934164671)) Is DBNull.Value Then
                        If slDates.ContainsKey(drRowOrdered(StringDecoder.DecodeString(-1934157591)).ToString()) Then
                            stDates = slDates(drRowOrdered(StringDecoder.DecodeString(-1934157591)).ToString()).ToString()
                            If Not Ctrl_IfListsJoined(CDate(drRowOrdered(StringDecoder.DecodeString(-1934147445))).ToShortDateString(), stDates, String.Empty) Then
                                slDates(drRowOrdered(StringDecoder.DecodeString(-1934157591)).ToString()) =
                                    slDates(drRowOrdered(StringDecoder.DecodeString(-1934157591)).ToString()).ToString() & StringDecoder.DecodeString(-1934142888) &
                                    CDate(drRowOrdered(StringDecoder.DecodeString(-1934147445))).ToShortDateString()
                            End If
                        Else
                            slDates.Add(drRowOrdered(StringDecoder.DecodeString(-1934157591)).ToString(), CDate(drRowOrdered(StringDecoder.DecodeString(-1934147445))).ToShortDateString())
                        End If
                    End If

                    ' When the second column is empty, the date is tracked under the stName key.
                    ' One row can therefore add its date to two entries.
                    If drRowOrdered(StringDecoder.DecodeString(-1934164614)) Is DBNull.Value Then
                        If slDates.ContainsKey(stName) Then
                            stDatesName = slDates(stName).ToString()
                            If Not Ctrl_IfListsJoined(CDate(drRowOrdered(StringDecoder.DecodeString(-1934147445))).ToShortDateString(), stDatesName, String.Empty) Then
                                slDates(stName) = slDates(stName).ToString() & StringDecoder.DecodeString(-1934142888) &
                                    CDate(drRowOrdered(StringDecoder.DecodeString(-1934147445))).ToShortDateString()
                            End If
                        Else
                            slDates.Add(stName, CDate(drRowOrdered(StringDecoder.DecodeString(-1934147445))).ToShortDateString())
                        End If
                    End If
                Next

                ' Each entry becomes one line: the key in upper case, two spaces, a fixed label,
                ' two spaces, then the dates with two spaces added after each separator. Pass 2
                ' lines follow pass 1 lines, and each pass is in SortedList key order.
                For iIndex = 0 To slDates.Count - 1
                    If stList = String.Empty Then
                        stList = slDates.GetKey(iIndex).ToString().ToUpper() & SpaceEx(2) & StringDecoder.DecodeString(-1934112665) & SpaceEx(2) &
                            slDates.GetByIndex(iIndex).ToString().Replace(StringDecoder.DecodeString(-1934142888), StringDecoder.DecodeString(-1934142888) & SpaceEx(2))
                    Else
                        stList = stList & System.Environment.NewLine &
                            slDates.GetKey(iIndex).ToString().ToUpper() & SpaceEx(2) & StringDecoder.DecodeString(-1934112665) & SpaceEx(2) &
                            slDates.GetByIndex(iIndex).ToString().Replace(StringDecoder.DecodeString(-1934142888), StringDecoder.DecodeString(-1934142888) & SpaceEx(2))
                    End If
                Next
            Next

            ' Only the second-filter row count matters here. Rows inserted in the first loop do
            ' not prevent the resource message from replacing stList.
            If iTotal = 0 Then
                stList = oRM.GetString(StringDecoder.DecodeString(-1934164603))
            End If

            ' The pass 1 table is no longer needed. The pass 2 table stays until drOther has been
            ' read from it.
            oDataSetMain.Tables.Remove(StringDecoder.DecodeString(-1934165858))

            ' This filter embeds the number 10, and the result is sorted by a sort expression. The
            ' grouping below starts a new line whenever the key column changes, so rows with the
            ' same key must be adjacent in that order, or the key shows up on several lines.
            drOther = oDataSetMain.Tables(StringDecoder.DecodeString(-1934165251)).Select(StringDecoder.DecodeString(-1934164897) & 10 & StringDecoder.DecodeString(-1934132191), StringDecoder.DecodeString(-1934221189))
            stPreviousKey = String.Empty
            stListOther = String.Empty

            If drOther.Length > 0 Then
                For Each drRowOther In drOther
                    ' stPreviousKey starts empty, so the first row always opens a group unless its
                    ' key text is itself empty.
                    If stPreviousKey <> drRowOther(StringDecoder.DecodeString(-1934143329)).ToString() Then
                        If stListOther = String.Empty Then
                            stListOther = drRowOther(StringDecoder.DecodeString(-1934143329)).ToString().ToUpper() & SpaceEx(2) & StringDecoder.DecodeString(-1934112665) & SpaceEx(2)
                        Else
                            stListOther = stListOther & System.Environment.NewLine &
                                drRowOther(StringDecoder.DecodeString(-1934143329)).ToString().ToUpper() & SpaceEx(2) & StringDecoder.DecodeString(-1934112665) & SpaceEx(2)
                        End If
                        ' The first date of a group follows the label directly. Later dates for
                        ' the same key are appended with the separator and two spaces.
                        stListOther &= CDate(drRowOther(StringDecoder.DecodeString(-1934147445))).ToShortDateString()
                        stPreviousKey = drRowOther(StringDecoder.DecodeString(-1934143329)).ToString()
                    Else
                        stListOther = stListOther & StringDecoder.DecodeString(-1934142888) & SpaceEx(2) & CDate(drRowOther(StringDecoder.DecodeString(-1934147445))).ToShortDateString()
                    End If
                Next
            Else
                ' With no matching rows, a resource message stands in for the whole second list.
                stListOther = oRM.GetString(StringDecoder.DecodeString(-1934164880))
            End If

            oDataSetMain.Tables.Remove(StringDecoder.DecodeString(-1934165251))

            ' For example, iTotal 0 with three rows in drOther still produces a report, with the
            ' resource message in place of stList. When both are zero, the other message box is
            ' shown and nothing is copied or written.
            If iTotal + drOther.Length > 0 Then
                stReport = Get_LogHeader() & System.Environment.NewLine & System.Environment.NewLine &
                    String.Format(oRM.GetString(StringDecoder.DecodeString(-1934164983)), stList, stListOther)
                ' The report always goes to the clipboard. The file is written beside the
                ' database, with Encoding.Default, only when stPathFileDB names an existing file.
                System.Windows.Forms.Clipboard.SetDataObject(stReport)

                If oFileFolder.FileExists(stPathFileDB) Then
                    stPathReport = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(stPathFileDB), StringDecoder.DecodeString(-1934164937))
                    oFileFolder.FileTextWriteMeth2(stPathReport, stReport, Encoding.Default, String.Empty)
                End If

                ' The message names the report by its file name only, and it is shown even when no
                ' file was written.
                oMsg.ShowDialog(String.Format(oRM.GetString(StringDecoder.DecodeString(-1934164771)), StringDecoder.DecodeString(-1934164937)),
                                oRM.GetString(StringDecoder.DecodeString(-1934180336)), Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Asterisk)
            Else
                oMsg.ShowDialog(oRM.GetString(StringDecoder.DecodeString(-1934164752)),
                                oRM.GetString(StringDecoder.DecodeString(-1934180336)), Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Asterisk)
            End If

            SharedContext.MainForm.StatusLabelOne.Text = oRM.GetString(StringDecoder.DecodeString(-1934154838))
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        Catch ex As System.Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace,
                            StringDecoder.DecodeString(-1934141124), Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.None)
        End Try
    End Sub ' GenerateReport

#End Region ' Control

#Region " Procedure "

#End Region ' Procedure

#End Region ' Code

End Class
