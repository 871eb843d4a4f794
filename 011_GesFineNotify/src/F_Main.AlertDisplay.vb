' Runs the tray notification cycle on a single timer, TimClear. A tick checks the database
' connection, fades the form in at a saved screen position, and after a set duration fades it out
' and writes an archive status for messages, both to the database and to oDataSetMain.
' Handler_F_Main must run once to connect the timer, menu, grid and mouse events. The methods
' share the private flags, IsAlertDisplayed, the XmlDocReference settings, oConnection and
' oDataSetMain. Connexion_Check reloads connection and holder values from the settings file next
' to the database, and UpdateNotifyIcon shows that state in the tray icon.
Imports GesFineBdd.BddMod
Imports System.Windows
Imports System.Xml
Imports System.IO
Imports System.Environment.SpecialFolder

Imports GesFineClass

Partial Public Class F_Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' When True, TsmRefresh shows as checked, and HideAlert skips the archive update unless fm is
    ''' also True. ResetAlertState clears it.
    ''' </summary>
    Private fj As Boolean
    Private fk As Boolean
    ''' <summary>
    ''' Set once the alert has been shown, so the next timer tick fades it out instead of showing it
    ''' again. It is cleared on reset and on any error in the tick.
    ''' </summary>
    Private fl As Boolean
    ''' <summary>
    ''' Lets HideAlert write the archive status even while fj is True.
    ''' </summary>
    Private fm As Boolean
    ''' <summary>
    ''' Set by SetUserActive and cleared by RestartPendingTimer. While it is True, a tick that would
    ''' show the alert is deferred.
    ''' </summary>
    Private fo As Boolean
    ''' <summary>
    ''' Records that a tick was deferred because fo was set, so RestartPendingTimer knows to retry
    ''' soon.
    ''' </summary>
    Private fp As Boolean
    ''' <summary>
    ''' When its iIdHolder is positive, it adds an exclusion to the filter that UpdateNotifyIcon
    ''' uses to choose the tray icon.
    ''' </summary>
    Private fq As Holder
    ''' <summary>
    ''' Passed to Set_WebClientConfig on every Connexion_Check, whichever branch runs.
    ''' </summary>
    Private fs As System.Net.WebClient

#Region "Click"

    ''' <summary>
    ''' Associate every form event with the appropriate methods
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Handler_F_Main()
        ' Each AddHandler adds one more subscription, so this must run once per form; a second
        ' call would make every handler fire twice. If wiring fails partway, the error is shown in
        ' a dialog and the handlers after the failing one stay unconnected.
        Try

            AddHandler TimClear.Tick, AddressOf oTimer_Tick
            AddHandler NtfIMain.MouseClick, AddressOf pn_Move_MouseUp
            AddHandler CmsIMain.Opening, AddressOf RefreshToolStripState
            AddHandler DgvWait.CellValueNeeded, AddressOf dt_CellFormatting
            AddHandler DgvWait.CellToolTipTextNeeded, AddressOf dt_CellToolTipTextNeeded

            AddHandler BtnOpt.Click, AddressOf AlertShow

            AddHandler DgvWait.Click, AddressOf tm_mg_Tick
            AddHandler DgvWait.Scroll, AddressOf dt_Scroll

            AddHandler TsmSectorMonitoring.Click, AddressOf bn_close_Click

            AddHandler Actualiser.Click, AddressOf bn_refresh_Click
            AddHandler PauseMonitoring.Click, AddressOf bn_enable_circuit_Click
            AddHandler Labels.Click, AddressOf bn_gesfine_Click
            AddHandler TsmRefresh.Click, AddressOf bn_move_Click
            AddHandler QuitApplication.Click, AddressOf bn_exit_Click

            AddHandler ThemeMonitoring.Click, AddressOf bn_setup_Click

            AddHandler MouseDown, AddressOf pn_Move_MouseDown
            AddHandler MouseMove, AddressOf pn_Move_MouseMove
            AddHandler MouseUp, AddressOf pn_Move_MouseUp_2

            AddHandler LblSecteur.MouseDown, AddressOf pn_refresh_MouseDown
            AddHandler LblSecteur.MouseMove, AddressOf pn_refresh_MouseMove
            AddHandler LblSecteur.MouseUp, AddressOf pn_refresh_MouseUp

            AddHandler LbStop.MouseDown, AddressOf pb_refresh_MouseDown
            AddHandler LbStop.MouseMove, AddressOf pb_refresh_MouseMove
            AddHandler LbStop.MouseUp, AddressOf pb_refresh_MouseUp
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "msgError", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, FormStartPosition.CenterScreen)
        End Try
    End Sub


    ''' <summary>
    ''' Runs as the context menu opens, so the check marks match the current state.
    ''' TsmSectorMonitoring follows IsAlertDisplayed, PauseMonitoring follows the IsArchived setting
    ''' and TsmRefresh follows fj. A checked item gets the REPLY image and an unchecked one gets
    ''' none.
    ''' </summary>
    Private Sub RefreshToolStripState(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)

        Try
            If IsAlertDisplayed = True Then
                TsmSectorMonitoring.Image = MenuImages.Images(C_Img16.REPLY)
                TsmSectorMonitoring.CheckState = CheckState.Checked
            Else
                TsmSectorMonitoring.Image = Nothing
                TsmSectorMonitoring.CheckState = CheckState.Unchecked
            End If

            If GetXml_KeyBoolean(XmlDocReference, C_XN.IsArchived, String.Empty) = True Then
                PauseMonitoring.Image = MenuImages.Images(C_Img16.REPLY)
                PauseMonitoring.CheckState = CheckState.Checked
            Else
                PauseMonitoring.Image = Nothing
                PauseMonitoring.CheckState = CheckState.Unchecked
            End If
            If fj = True Then
                TsmRefresh.Image = MenuImages.Images(C_Img16.REPLY)
                TsmRefresh.CheckState = CheckState.Checked

            Else
                TsmRefresh.Image = Nothing
                TsmRefresh.CheckState = CheckState.Unchecked
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "msgError", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, FormStartPosition.CenterScreen)
        End Try

    End Sub


    Private Sub SetUserActive(ByVal lValue As Long)
        ' Only values strictly above 10 count: 11 sets fo, while 10 leaves it as it was. Nothing
        ' here clears the flag.
        If lValue > 10 Then
            fo = True
        End If
    End Sub

    Private Sub RestartPendingTimer()
        Try
            ' Clearing fo first means the retry tick started below finds no activity and can show
            ' the alert.
            fo = False
            ' The timer restarts only when a tick was actually deferred, and the 500 ms interval
            ' gives a short delay before that retry.
            If fp = True Then
                Dim oDelayMs As Integer = 500
                TimClear.Interval = oDelayMs
                TimClear.Start()
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "msgError", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, FormStartPosition.CenterScreen)
        End Try

    End Sub

    ''' <summary>
    ''' Method attached to the timer for checking state of notify 
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub oTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs)
        ' A tick has three outcomes. It shows the alert when fl and fo are both clear, hides it
        ' when fl marks it as displayed, or sets fp to defer while fo is set. In the defer case
        ' the timer keeps running, so later ticks check again.
        Try
            If fl = False AndAlso fo = False Then
                fp = False
                TimClear.Stop()

                ' The searching icon is shown while Connexion_Check closes and may reconfigure
                ' oConnection. The previous icon is restored only on success.
                Dim ioldIcon As System.Drawing.Icon = NtfIMain.Icon
                NtfIMain.Icon = My.Resources.IconSearching
                If Connexion_Check() = True Then
                    fl = True

                    'Display
                    IsAlertDisplayed = True

                    'Play First Sound
                    My.Computer.Audio.Play(My.Resources.SoundNotify, AudioPlayMode.Background)

                    ' TimeDuration is in seconds, so 8 gives 8000 ms; the next tick then takes the
                    ' fl branch and fades the alert out. ShowAlert stops the timer but keeps this
                    ' interval, so the Start below uses it.
                    TimClear.Interval = GetXml_KeyInteger(XmlDocReference, C_XN.TimeDuration, String.Empty) * 1000

                    ShowAlert(NotificationDisplay.Show, True, 99)

                    NtfIMain.Icon = ioldIcon
                    TimClear.Start()
                Else
                    ' When disconnected, the retry interval comes from TimerReceiptDisconnected in
                    ' minutes; for example, 5 gives 5 × 60 × 1000 = 300000 ms.
                    UpdateNotifyIcon()
                    TimClear.Interval = GetXml_KeyInteger(XmlDocReference, C_XN.TimerReceiptDisconnected, String.Empty) * 60 * 1000
                    TimClear.Start()
                End If
            Else
                If fl = True Then
                    ' Passes the current opacity as a percentage, so 0.99 becomes 99 and the
                    ' fade-out starts from where the form is.
                    HideAlert(NotificationStatus.Checked, CInt(Opacity * 100))
                Else
                    fp = True
                End If
            End If

        Catch ex As Exception
            ' Clearing fl on error keeps the next tick from trying to hide an alert that may never
            ' have appeared.
            fl = False
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "msgError", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, FormStartPosition.CenterScreen)
        End Try
    End Sub

    ''' <summary>
    ''' Display the notify window
    ''' </summary>
    ''' <param name="eDisplay">
    ''' Show, Hide, unchanged
    ''' </param>
    ''' <param name="bFadeIn">
    ''' Play the fade in
    ''' </param>
    ''' <remarks></remarks>
    Private Sub ShowAlert(ByVal eDisplay As NotificationDisplay, ByVal bFadeIn As Boolean, ByVal iOpacity As Integer)
        ' Stopping the timer first keeps a tick from firing during the blocking fade loop below.
        ' With fade-in, the form is hidden at zero opacity so it appears only after it is
        ' positioned.
        Try
            TimClear.Stop()
            If bFadeIn = True Then
                Visible = False
                Opacity = 0
            End If

            'get sizeX and sizeY
            Dim ix As Integer = GetXml_KeyInteger(XmlDocReference, C_XN.SizeX, String.Empty)
            Dim iy As Integer = GetXml_KeyInteger(XmlDocReference, C_XN.SizeY, String.Empty)

            'Get current position
            Dim ipositionX As Integer = GetXml_KeyInteger(XmlDocReference, C_XN.PositionX, String.Empty)
            Dim ipositionY As Integer = GetXml_KeyInteger(XmlDocReference, C_XN.PositionY, String.Empty)

            'Set position if not defined
            If (ipositionX = 0 AndAlso ipositionY = 0) Then
                SetXml_KeyValue(C_XN.PositionX, (oSystem.TailleEcran.X + oSystem.TailleEcran.Width - ix - 50), String.Empty)
                SetXml_KeyValue(C_XN.PositionY, (oSystem.TailleEcran.Y + oSystem.TailleEcran.Height - iy - 50), String.Empty)
            ElseIf eDisplay = NotificationDisplay.SeeMe Then
                If ipositionX > oSystem.TailleEcran.X + oSystem.TailleEcran.Width - ix Then
                    SetXml_KeyValue(C_XN.PositionX, (oSystem.TailleEcran.X + oSystem.TailleEcran.Width - ix), String.Empty)
                End If
                If ipositionX < oSystem.TailleEcran.X Then
                    SetXml_KeyValue(C_XN.PositionX, (oSystem.TailleEcran.X), String.Empty)
                End If

                If ipositionY > oSystem.TailleEcran.Y + oSystem.TailleEcran.Height - iy Then
                    SetXml_KeyValue(C_XN.PositionY, (oSystem.TailleEcran.Y + oSystem.TailleEcran.Height - iy), String.Empty)
                End If
                If ipositionY < oSystem.TailleEcran.Y Then
                    SetXml_KeyValue(C_XN.PositionY, (oSystem.TailleEcran.Y), String.Empty)
                End If
            End If

            ' Read again because the branch above may have saved new values.
            ipositionX = GetXml_KeyInteger(XmlDocReference, C_XN.PositionX, String.Empty)
            ipositionY = GetXml_KeyInteger(XmlDocReference, C_XN.PositionY, String.Empty)

            Dim iX3 As Integer
            Dim iy3 As Integer

            ' A final guard on the right and bottom edges only, and it is not saved. For example,
            ' X 1800 with width 300 on a 1920 screen gives 2100 > 1920, so the form moves to 1620.
            ' The left and top edges are not checked here.
            If (ipositionX + ix) > (oSystem.TailleEcran.X + oSystem.TailleEcran.Width) Then
                iX3 = oSystem.TailleEcran.X + oSystem.TailleEcran.Width - ix
            Else
                iX3 = ipositionX
            End If
            If ipositionY + iy > (oSystem.TailleEcran.Y + oSystem.TailleEcran.Height) Then
                iy3 = oSystem.TailleEcran.Y + oSystem.TailleEcran.Height - iy
            Else
                iy3 = ipositionY
            End If

            'Set final
            Location = New Point(iX3, iy3)
            Size = New Size(ix, iy)

            Select Case eDisplay
                Case NotificationDisplay.Show
                    TabControl1.SelectTab(TabPage1)
                Case NotificationDisplay.SeeMe
                    TabControl1.SelectTab(TabPage2)
            End Select
            ' Moving focus to BtnOpt and deselecting the first visible grid cell means no cell is
            ' highlighted when the form appears.
            BtnOpt.Select()

            If DgvWait.FirstDisplayedCell IsNot Nothing Then
                DgvWait.FirstDisplayedCell.Selected = False
            End If

            Me.Visible = True

            'fadein
            If bFadeIn = True Then
                ' For a target of 99 the steps are −1, 19, 39, 59, 79 and 99, and Math.Abs turns
                ' −1 into 0.01. DoEvents repaints between steps, and the sleep is skipped on the
                ' step that reaches the target.
                For i As Integer = -1 To iOpacity Step 20
                    Opacity = Math.Abs(i / 100)
                    Application.DoEvents()
                    If i < iOpacity Then
                        Threading.Thread.Sleep(20)
                    End If
                Next
            End If

            ' Sets the exact target even when the steps miss it; for example, a target of 50 ends
            ' the loop at 39 and then jumps to 0.5.
            Opacity = (iOpacity) / 100

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "msgError", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, FormStartPosition.CenterScreen)
        End Try


    End Sub

    ''' <summary>
    ''' Hide notify and archive the message
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub HideAlert(ByVal eStatus As NotificationStatus, ByVal iOpacity As Integer)
        ' From 99 the fade-out steps are 99, 79, 59, 39, 19 and −1, and the last step gives 0.01.
        ' The sleep is skipped once i is not positive. Afterwards the opacity is forced to 0 and
        ' the form is hidden.
        Try
            TimClear.Stop()

            'fadeout
            For i As Integer = iOpacity To -1 Step -20
                Opacity = Math.Abs(i / 100)
                Application.DoEvents()
                If i > 0 Then
                    Threading.Thread.Sleep(20)
                End If
            Next
            Opacity = 0
            Visible = False

            ' The database update runs only when the Messages table is loaded and either fj is
            ' False or fm is True. ResetAlertState runs afterwards in every case.
            If oDataSetMain.Tables(C_TN.Messages) IsNot Nothing AndAlso (fj = False Or fm = True) Then
                Dim stCriteriaSelectHolder As String = String.Empty
                Dim stFieldAndValue As String = String.Empty
                ' Checked writes 1 for rows with Id 0. CheckedAndReminded writes 2 and also
                ' requires IsProcessedByHolder = 1. Reminder leaves the assignment empty, so
                ' nothing is written.
                Select Case eStatus
                    Case NotificationStatus.Checked
                        stFieldAndValue = C_DFN.MessageAlert_IsArchived & "=" & 1
                        stCriteriaSelectHolder = C_DFN.Id & "=" & 0
                    Case NotificationStatus.CheckedAndReminded
                        stFieldAndValue = C_DFN.MessageAlert_IsArchived & "=" & 2
                        stCriteriaSelectHolder = C_DFN.Id & "=" & 0 & " AND " & C_DFN.IsProcessedByHolder & "=" & 1
                    Case NotificationStatus.Reminder

                End Select

                ' Calling Connexion_Check here also resets the connection string just before the
                ' update is sent.
                If stFieldAndValue <> String.Empty AndAlso Connexion_Check() Then
                    Dim odatarowTmp() As DataRow = oDataSetMain.Tables(C_TN.Messages).Select(stCriteriaSelectHolder)
                    ' Get_SQLWhereFromDataRow turns the ids of the selected rows into a clause. If
                    ' no rows match, the result is empty and no UPDATE is issued.
                    Dim stIdms As String = Get_SQLWhereFromDataRow(C_DFN.Id, odatarowTmp, False)

                    If stIdms <> String.Empty Then
                        Dim stSQL As String = "UPDATE " & C_TN.Messages & " SET " & stFieldAndValue & " WHERE " & stIdms & ";"
                        ExecuteSQLNonQuery(stSQL, oConnection, True, True, False, Nothing, String.Empty)

                        'Mj des données dans le DataSetMain et la view
                        odatarowTmp = oDataSetMain.Tables(C_TN.MessageAlert).Select(C_DFN.Ids & " IN" & "(" & stIdms & ")")
                        For Each odr As DataRow In odatarowTmp
                            ' The local rows in both tables get CInt(eStatus), matched through the
                            ' same id clause used for the database write.
                            odr.Item(C_DFN.MessageAlert_IsArchived) = CInt(eStatus)
                        Next
                        ' AcceptChanges marks the edited rows as unchanged, so the DataSet does
                        ' not treat them as pending edits.
                        oDataSetMain.Tables(C_TN.MessageAlert).AcceptChanges()

                        odatarowTmp = oDataSetMain.Tables(C_TN.Messages).Select(C_DFN.Ids & " IN" & "(" & stIdms & ")")
                        For Each odr As DataRow In odatarowTmp
                            odr.Item(C_DFN.MessageAlert_IsArchived) = CInt(eStatus)
                        Next
                        oDataSetMain.Tables(C_TN.Messages).AcceptChanges()
                    End If
                End If

            End If

            ResetAlertState()

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "msgError", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, FormStartPosition.CenterScreen)
        End Try
    End Sub

    ''' <summary>
    ''' Clears fj, fk, fl and fm but leaves fo and fp, so a deferral already in progress survives.
    ''' The timer restarts on the TimerReceiptDisconnected interval, in minutes, only when
    ''' IsArchived is False; otherwise it stays stopped.
    ''' </summary>
    Private Sub ResetAlertState()
        Try
            UpdateNotifyIcon()
            IsAlertDisplayed = False

            fj = False
            fk = False
            fl = False
            fm = False

            If GetXml_KeyBoolean(XmlDocReference, C_XN.IsArchived, String.Empty) = False Then
                TimClear.Interval = GetXml_KeyInteger(XmlDocReference, C_XN.TimerReceiptDisconnected, String.Empty) * 60 * 1000
                TimClear.Start()
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "msgError", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, FormStartPosition.CenterScreen)
        End Try
    End Sub



#End Region

#Region "DataNeeded"

    ''' <summary>
    ''' Returns True only when the database path names an existing file and its settings file loads.
    ''' Both branches reset IdHolderConnected, IsHolderLocked, the connection string and the web
    ''' settings of fs. The fallback uses 0, locked, and the connection string built for an empty
    ''' path.
    ''' </summary>
    Public Function Connexion_Check() As Boolean
        Try
            Dim bPropertyFileDb As Boolean = False
            Dim oXmlDocumentDb As New XmlDocument

            ' The database counts as present only for a non-empty path to an existing file. The
            ' settings XML is loaded from the same folder, using the file name in
            ' NomFicSetting. If that file is missing, Load throws and the method
            ' returns False.
            If stPathFileDB IsNot Nothing AndAlso stPathFileDB <> String.Empty _
                            AndAlso oFileFolder.FileExists(stPathFileDB) Then
                bPropertyFileDb = True
                ' If this Load throws, the catch returns False before the connection is closed, so
                ' the previous connection string and holder values stay in place.
                oXmlDocumentDb.Load(Path.Combine(Path.GetDirectoryName(stPathFileDB), NomFicSetting))
            End If

            ' The connection string can only change on a closed connection (an import leaves it open).
            oConnection.Close()
            If bPropertyFileDb = True Then 'Exists DB
                'load new value
                IdHolderConnected = GetXml_KeyInteger(oXmlDocumentDb, C_XN.Holder_IdHolder, String.Empty)
                IsHolderLocked = GetXml_KeyBoolean(oXmlDocumentDb, C_XN.Holder_Ark_IsLocked, String.Empty)

                'Inform the file use
                oConnection.ConnectionString = Get_ConnectionString(stPathFileDB)

                'Add Proxy Parameters for all webrequest after Login
                Set_WebClientConfig(fs)

                Return True
            Else
                'reset with default value
                IdHolderConnected = 0
                IsHolderLocked = True

                oConnection.ConnectionString = Get_ConnectionString(String.Empty)

                'Add Proxy Parameters for all webrequest
                Set_WebClientConfig(fs)
                Return False
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "msgError", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, FormStartPosition.CenterScreen)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Counts as connected when the connection string differs, ignoring case, from the one built
    ''' for an empty path, and IsArchived is False. In that state it returns True and picks the
    ''' alert or plain icon; otherwise it shows the disconnected icon and returns False.
    ''' </summary>
    Private Function UpdateNotifyIcon() As Boolean
        Try
            If String.Compare(oConnection.ConnectionString, Get_ConnectionString(String.Empty), True) <> 0 _
                AndAlso GetXml_KeyBoolean(XmlDocReference, C_XN.IsArchived, String.Empty) = False Then
                '
                'Setting Visual State
                '
                If oDataSetMain.Tables(C_TN.MessageAlert) IsNot Nothing Then
                    Dim odatarowTmp() As DataRow

                    'add criteria on status
                    Dim stCriteriaStatus As String
                    ' With iIdHolder 5, the filter requires the archive field to differ from 5 and
                    ' equal 2. With 0 or less, only the "equals 2" test remains. Any matching row
                    ' selects the alert icon.
                    If fq.iIdHolder > 0 Then
                        stCriteriaStatus = C_DFN.MessageAlert_IsArchived & "<>" & fq.iIdHolder & " AND "
                    Else
                        stCriteriaStatus = String.Empty
                    End If
                    odatarowTmp = oDataSetMain.Tables(C_TN.MessageAlert).Select(stCriteriaStatus & C_DFN.MessageAlert_IsArchived & "=" & 2)

                    If odatarowTmp.Length > 0 Then
                        ' The icon is reassigned only when the current icon is a different object.
                        If NtfIMain.Icon IsNot My.Resources.IconNotifyAlert Then
                            NtfIMain.Icon = My.Resources.IconNotifyAlert
                        End If
                    Else
                        If NtfIMain.Icon IsNot My.Resources.IconNotify Then
                            NtfIMain.Icon = My.Resources.IconNotify
                        End If
                    End If
                Else
                    If NtfIMain.Icon IsNot My.Resources.IconNotify Then
                        NtfIMain.Icon = My.Resources.IconNotify
                    End If
                End If

                Return True
            Else
                If NtfIMain.Icon IsNot My.Resources.IconNotifyDisconnected Then
                    NtfIMain.Icon = My.Resources.IconNotifyDisconnected
                End If
                Return False
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "msgError", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, FormStartPosition.CenterScreen)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Always returns a Holder. It is left empty when IdHolderConnected is 0 or less, when the
    ''' query returns zero rows or several, or when an error occurs before the fields are filled.
    ''' </summary>
    Private Function LoadHolder() As Holder
        LoadHolder = New Holder
        Try
            If IdHolderConnected > 0 Then
                ' Only a non-archived holder with exactly this id is loaded, into a temporary
                ' Holder table in oDataSetMain.
                Dim stCriteriaSelectHolder As String = C_DFN.Id & "=" & IdHolderConnected & " AND " & C_DFN.IsArchived & "=0"

                LoadTableBddInTableDts(C_TN.Holder, stCriteriaSelectHolder, oConnection, oDataSetMain, Nothing)
                With oDataSetMain.Tables(C_TN.Holder)
                    If .Rows.Count = 1 Then
                        Dim odatarow As DataRow = .Rows(0)

                        LoadHolder.iIdHolder = CInt(odatarow.Item(C_DFN.Id))
                        LoadHolder.stNameCrypted = odatarow.Item(C_DFN.Name_Crypt).ToString
                        LoadHolder.stPassCrypted = odatarow.Item(C_DFN.Password_Crypt).ToString
                        LoadHolder.bArchived = CBool(odatarow.Item(C_DFN.IsArchived))

                        Dim bmatch As Boolean = True
                        Try
                            ' An EncryptData built from Get_StringId(0, Integer.MaxValue) and the
                            ' stored encrypted password decrypts the name. If decryption fails, a
                            ' mismatch message is shown and stNameDecrypted stays unset, while the
                            ' other fields are already filled.
                            Dim ooEncryptName As New EncryptData(Get_StringId(0, Integer.MaxValue), LoadHolder.stPassCrypted)
                            LoadHolder.stNameDecrypted = ooEncryptName.DecryptData(LoadHolder.stNameCrypted)

                        Catch ex As Exception
                            bmatch = False

                            oMsg.ShowDialog(oRM.GetString(C_CRST.Password_not_match), oRM.GetString(C_CRST.Password_Decrypting_Error), MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, FormStartPosition.CenterScreen)
                        End Try

                    End If
                End With

                ' Removing the table means the next call loads it again from the database.
                oDataSetMain.Tables.Remove(C_TN.Holder)
            End If

            Return LoadHolder

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "msgError", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, FormStartPosition.CenterScreen)
            Return LoadHolder
        End Try
    End Function

#End Region

End Class
