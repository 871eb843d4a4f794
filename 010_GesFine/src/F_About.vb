' Builds and shows a modal information window with the program version, install folder, database
' version and path, backup database path, OS, framework and SQLite versions, and author and
' license links. Open wires the handlers, styles the form, paints a layered background bitmap,
' fills every label and then blocks in ShowDialog. Once the form is shown, a BackgroundWorker
' looks up the public IP only while the shared stIP is still empty. Its completion handler then
' writes the result to the IP label. Clicking the form or almost any label closes the window,
' while the license link and logo open a web page chosen by UI language.
Imports System.ComponentModel
Imports System.Net
Imports System.Threading
Imports System.IO
Imports GesFineBdd.BddMod
Imports GesFineClass
Imports GesFineBdd

Public Class F_About

    'about windows
    Dim iMinWidth As Integer
    Dim iMinHeight As Integer
    ''' <summary>
    ''' Worker that fetches the public IP off the UI thread so the window appears without waiting
    ''' for the network.
    ''' </summary>
    Dim oWorker As New BackgroundWorker

    ''' <summary>
    ''' Handle passed to CloseFormTopMost on both the closing and the closed event.
    ''' </summary>
    Public oHandleParent As IntPtr

    ''' <summary>
    ''' The order matters: handlers and scaling must be in place before ShowDialog raises Load and
    ''' Shown. The status bar entered here is reset in the Load handler. Any failure is reported
    ''' with its stack trace and the dialog is not shown.
    ''' </summary>
    Sub Open()
        Try
            TSEnter(SharedContext.MainForm, SharedContext.MainForm.StatusBar, oRM.GetString("Information"), True)
            AddHandlerObject()
            SetControlAttributes(Me)
            Dim oComSystem As New ComSystem

            VersionLabel.Text = oRM.GetString("Version")
            VersionContentLabel.Text = GetAssemblyAttributeTitleVersion
            DirectoryLabel.Text = oRM.GetString("Directory")
            DirectoryContentLabel.Text = System.Windows.Forms.Application.StartupPath
            DataLabel.Text = oRM.GetString("Data")
            DataVersionLabel.Text = oRM.GetString("Version")
            DataVersionContentLabel.Text = FormCallbacks.GetDBVersion(stPathFileDB, oDataSetMain)
            DataDirectoryLabel.Text = oRM.GetString("Path")
            DataDirectoryContentLabel.Text = stPathFileDB
            BackupLabel.Text = oRM.GetString("Backup")
            BackupDirectoryLabel.Text = oRM.GetString("Path")
            ' The backup path is shown only when a private database folder is configured and the
            ' database file exists in it; otherwise the label is blank.
            Dim stPathPrivateDB As String = GetXml_KeyString(XmlDocReference, DefaultComConfigXML.IO.BddPrivate, String.Empty)
            If stPathPrivateDB <> String.Empty Then
                If oFileFolder.FileExists(Path.Combine(stPathPrivateDB, GesFineConst.stPrivateDBName)) Then
                    BackupDirectoryContentLabel.Text = Path.Combine(stPathPrivateDB, GesFineConst.stPrivateDBName)
                Else
                    BackupDirectoryContentLabel.Text = String.Empty
                End If
            Else
                BackupDirectoryContentLabel.Text = String.Empty
            End If
            OsContentLabel.Text = oComSystem.VersionOS
            FrameworkContentLabel.Text = oComSystem.VersionFrameWork
            SqliteContentLabel.Text = FormCallbacks.GetSQLiteVersion()
            AuthorLabel.Text = oRM.GetString("Author")
            AuthorLink.Text = "Brilero"
            LicenseLabel.Text = oRM.GetString("License")
            LicenseLink.Text = oRM.GetString("LicenseGNU")
            ' Forced on top so the dialog opens above other windows; the Shown handler turns this
            ' off again.
            Me.TopMost = True
            Me.ShowDialog()
        Catch Ex As Exception
            oMsg.ShowDialog(Ex.Message & Environment.NewLine & Ex.StackTrace, GesFineConst.stGesFine, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub AddHandlerObject()
        Try
            ' Handlers are attached only while the form has not been created, so a repeated Open
            ' on an existing instance does not attach them twice.
            If Not Me.Created Then
                AddHandler Me.Load, AddressOf F_About_Load
                AddHandler Me.Shown, AddressOf F_About_Shown
                AddHandler Me.FormClosing, AddressOf F_About_FormClosing
                AddHandler Me.FormClosed, AddressOf F_About_FormClosed
                ' The form background and every plain label share one handler that closes the
                ' window.
                AddHandler MyBase.Click, AddressOf L_Generic_MouseClick

                AddHandler Me.VersionLabel.Click, AddressOf L_Generic_MouseClick
                AddHandler Me.VersionContentLabel.Click, AddressOf L_Generic_MouseClick
                AddHandler Me.DirectoryLabel.Click, AddressOf L_Generic_MouseClick
                AddHandler Me.DirectoryContentLabel.Click, AddressOf L_Generic_MouseClick
                AddHandler Me.DataLabel.Click, AddressOf L_Generic_MouseClick
                AddHandler Me.DataVersionLabel.Click, AddressOf L_Generic_MouseClick
                AddHandler Me.DataVersionContentLabel.Click, AddressOf L_Generic_MouseClick
                AddHandler Me.DataDirectoryLabel.Click, AddressOf L_Generic_MouseClick
                AddHandler Me.DataDirectoryContentLabel.Click, AddressOf L_Generic_MouseClick
                AddHandler Me.BackupLabel.Click, AddressOf L_Generic_MouseClick
                AddHandler Me.BackupDirectoryLabel.Click, AddressOf L_Generic_MouseClick
                AddHandler Me.BackupDirectoryContentLabel.Click, AddressOf L_Generic_MouseClick
                AddHandler Me.OsLabel.Click, AddressOf L_Generic_MouseClick
                AddHandler Me.OsContentLabel.Click, AddressOf L_Generic_MouseClick
                AddHandler Me.FrameworkLabel.Click, AddressOf L_Generic_MouseClick
                AddHandler Me.FrameworkContentLabel.Click, AddressOf L_Generic_MouseClick
                AddHandler Me.SqliteLabel.Click, AddressOf L_Generic_MouseClick
                AddHandler Me.SqliteContentLabel.Click, AddressOf L_Generic_MouseClick
                AddHandler Me.AuthorLabel.Click, AddressOf L_Generic_MouseClick
                AddHandler Me.LicenseLabel.Click, AddressOf L_Generic_MouseClick
                AddHandler Me.LicenseLink.LinkClicked, AddressOf L_LinkClicked
                AddHandler Me.LicenseLogoLabel.Click, AddressOf L_LL_Language_Click

                AddHandler oWorker.DoWork, AddressOf oWorker_DoWork
                AddHandler oWorker.RunWorkerCompleted, AddressOf oWorker_RunWorkerCompleted

            End If
        Catch Ex As Exception
            oMsg.ShowDialog(Ex.Message + Environment.NewLine + Ex.StackTrace, GesFineConst.stGesFine, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Sets fonts, colors and scaling, then paints the background image. It returns False on any
    ''' exception without reporting it, and Open ignores the result.
    ''' </summary>
    Private Function SetControlAttributes(ByVal [oF] As F_About) As Boolean
        Try
            [oF].Font = oFontMain
            ' The design size is 650 by 455 before scaling to the current font metrics.
            Set_ScaleVariableForm([oF], 650, 455, iMinWidth, iMinHeight)
            Dim oFont As New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            [oF].VersionContentLabel.Font = oFont
            [oF].DataVersionContentLabel.Font = oFont
            [oF].VersionContentLabel.ForeColor = Color.Gold
            [oF].DataVersionContentLabel.ForeColor = Color.LightGreen
            [oF].AuthorLink.ForeColor = Color.DarkSalmon

            [oF].LicenseLink.LinkColor = Color.LightSkyBlue
            [oF].LicenseLink.VisitedLinkColor = GesFineColor.ColorLinkVisited
            [oF].LicenseLink.ActiveLinkColor = GesFineColor.ColorLinkActive



            'Layer
            Dim oBitMap As New Bitmap([oF].Width, [oF].Height, Imaging.PixelFormat.Format32bppArgb)
            Dim oGraph As Graphics = Graphics.FromImage(oBitMap)

            ' Margins are scaled from a base of 6 by 13 auto-scale units. At exactly 6 by 13 both
            ' margins are 10. The outer panel is then Width minus 18 wide and Height minus 26
            ' high. At a width unit of 7, iMarginX becomes 10*7/6 = 11.67, which rounds to 12.
            Dim iMarginX As Integer = CType(10 * Me.CurrentAutoScaleDimensions.Width / 6, Integer)
            Dim iMarginY As Integer = CType(10 * Me.CurrentAutoScaleDimensions.Height / 13, Integer)

            'Layer Apply LinearGradient 1 level
            With oGraph
                Dim oLGB1 As New Drawing2D.LinearGradientBrush(New Rectangle(iMarginX, iMarginY, [oF].Width - 2 * (iMarginX - 1), [oF].Height - 2 * (iMarginY + 3)), Color.FromArgb(241, 115, 50), Color.Orange, Drawing2D.LinearGradientMode.ForwardDiagonal)
                .FillRectangle(oLGB1, New Rectangle(iMarginX, iMarginY, [oF].Width - 2 * (iMarginX - 1), [oF].Height - 2 * (iMarginY + 3)))
                oLGB1.Dispose()
            End With

            'Layer Apply LinearGradient 2eme level
            Dim iMarginY2 As Integer = CType(20 * Me.CurrentAutoScaleDimensions.Height / 13, Integer)
            With oGraph
                ' Both gradient colors are identical, so this layer is a flat dark fill over the
                ' orange gradient.
                Dim oLGB2 As New Drawing2D.LinearGradientBrush(New Rectangle(iMarginX, iMarginY + iMarginY2, [oF].Width - 2 * (iMarginX - 1), [oF].Height - 2 * (iMarginY + iMarginY2 + 3)), Color.FromArgb(40, 40, 40), Color.FromArgb(40, 40, 40), Drawing2D.LinearGradientMode.ForwardDiagonal)
                .FillRectangle(oLGB2, New Rectangle(iMarginX, iMarginY + iMarginY2, [oF].Width - 2 * (iMarginX - 1), [oF].Height - 2 * (iMarginY + iMarginY2 + 3)))
                oLGB2.Dispose()

                'Logo gesfine
                .DrawImage(ResourceAccessor.GetLogoBitmap(), New Rectangle(CType(22 * [oF].CurrentAutoScaleDimensions.Width / 6, Integer), CType(45 * [oF].CurrentAutoScaleDimensions.Height / 13, Integer), CType(170 * [oF].CurrentAutoScaleDimensions.Width / 6, Integer), CType(82 * [oF].CurrentAutoScaleDimensions.Height / 13, Integer)))

                'gesfine label
                .DrawImage(ResourceAccessor.GetLogoLabelBitmap(), New Rectangle(CType(530 * [oF].CurrentAutoScaleDimensions.Width / 6, Integer), CType(42 * [oF].CurrentAutoScaleDimensions.Height / 13, Integer), CType(88 * [oF].CurrentAutoScaleDimensions.Width / 6, Integer), CType(31 * [oF].CurrentAutoScaleDimensions.Height / 13, Integer)))

                ' The drawing surface is released before the bitmap is assigned as the form
                ' background; the bitmap itself stays alive as the BackgroundImage.
                oGraph.Dispose()
            End With


            'Apply to form
            [oF].BackgroundImage = oBitMap
            Return True

        Catch Ex As Exception
            Return False
        End Try
    End Function

    Private Sub F_About_Load(ByVal e As Object, ByVal Arg As EventArgs)
        Try
            ' Uses the minimum size computed during scaling, so the user cannot shrink the form
            ' below its scaled design size.
            Me.MinimumSize = New Size(iMinWidth, iMinHeight)
            TSReset(SharedContext.MainForm, SharedContext.MainForm.StatusBar, True)
        Catch Ex As Exception
            oMsg.ShowDialog(Ex.Message + Environment.NewLine + Ex.StackTrace, GesFineConst.stGesFine, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub F_About_Shown(ByVal e As Object, ByVal Arg As EventArgs)
        TopMost = False
        ' The IsBusy guard avoids starting the worker again while a lookup is still running, which
        ' RunWorkerAsync would reject with an exception.
        If Not oWorker.IsBusy Then oWorker.RunWorkerAsync()
    End Sub

    Private Sub F_About_FormClosing(ByVal e As Object, ByVal Arg As System.Windows.Forms.FormClosingEventArgs)
        ' The same helper runs on closing and on closed with a different flag, each time with the
        ' parent handle.
        CloseFormTopMost(e, oHandleParent, True)
    End Sub
    Private Sub F_About_FormClosed(ByVal e As Object, ByVal Arg As System.Windows.Forms.FormClosedEventArgs)
        CloseFormTopMost(e, oHandleParent, False)
    End Sub

    ''' <summary>
    ''' Runs on the worker thread and only writes the shared stIP, never a control. Every error is
    ''' swallowed, leaving stIP empty.
    ''' </summary>
    Private Sub oWorker_DoWork(ByVal e As Object, ByVal Arg As System.ComponentModel.DoWorkEventArgs)
        'IP
        Try
            If stIP = String.Empty Then
                Dim stHTML As String = String.Empty
                Dim IPDetailTab() As String
                ' Config flag passed to CheckInternetConnection; the download is attempted only
                ' when that check succeeds.
                Dim bCheck As Boolean = GetXml_KeyBoolean(XmlDocReference, DefaultComConfigXML.Generic.CheckInternetConnect, String.Empty)
                Dim stUrlError As String = Nothing
                If CheckInternetConnection(bCheck, stUrlError) Then
                    Try
                        Dim oWebClient As New WebClient
                        Set_WebClientConfig(oWebClient)
                        ' A failed download or parse leaves stHTML empty. The split then yields
                        ' one element, and stIP stays unset.
                        stHTML = oWebClient.DownloadString(New Uri(GesFineConst.stUrlIP))
                        stHTML = Get_HTMLToTextTab(stHTML)
                    Catch Ex As Exception
                    End Try
                End If
                ' The page text must split into exactly two parts on a colon. For example, "Label:
                ' value" gives "value". Text with more colons is ignored.
                IPDetailTab = stHTML.Split(":"c)
                If IPDetailTab.Length = 2 Then
                    stIP = IPDetailTab(1).Trim
                End If
            End If
        Catch Ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Raised after DoWork ends. When no IP was obtained, the label keeps whatever text it already
    ''' had.
    ''' </summary>
    Private Sub oWorker_RunWorkerCompleted(ByVal e As Object, ByVal Arg As System.ComponentModel.RunWorkerCompletedEventArgs)
        Try
            If stIP <> String.Empty Then
                IpLabel.Text = oRM.GetString("IP") & " " & stIP
            End If
        Catch Ex As Exception
        End Try
    End Sub

    Private Sub L_Generic_MouseClick(ByVal e As Object, ByVal Arg As EventArgs)
        Try
            Close()
        Catch Ex As Exception
            oMsg.ShowDialog(Ex.Message + Environment.NewLine + Ex.StackTrace, GesFineConst.stGesFine, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the language-dependent page with the system's default handler, then marks the link as
    ''' visited; a failure shows only the message.
    ''' </summary>
    Private Sub L_LinkClicked(ByVal e As Object, ByVal Arg As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        Try
            Process.Start(Get_OpenWebPageURL())
            LicenseLink.LinkVisited = True
        Catch Ex As Exception
            oMsg.ShowDialog(Ex.Message, GesFineConst.stGesFine, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the French page when the UI culture's two-letter language matches the French
    ''' constant and the English page for every other culture; on error it falls back to English.
    ''' </summary>
    Private Function Get_OpenWebPageURL() As String
        'Default URL Language form english
        Try
            If Thread.CurrentThread.CurrentUICulture.TwoLetterISOLanguageName = GesFineConst.stLanguageAlternateFr Then
                Return GesFineConst.stUrlAboutFr
            Else
                Return GesFineConst.stUrlAboutEn
            End If
        Catch Ex As Exception
            oMsg.ShowDialog(Ex.Message, GesFineConst.stGesFine, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return GesFineConst.stUrlAboutEn
        End Try
    End Function

    ''' <summary>
    ''' The logo opens the same page as the license link but does not mark that link as visited.
    ''' </summary>
    Private Sub L_LL_Language_Click(ByVal e As Object, ByVal Arg As EventArgs)
        Try
            Process.Start(Get_OpenWebPageURL())
        Catch Ex As Exception
            oMsg.ShowDialog(Ex.Message, GesFineConst.stGesFine, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub L_IP_MouseMove(ByVal e As Object, ByVal Arg As System.Windows.Forms.MouseEventArgs)
        Cursor.Current = Cursors.Hand
    End Sub

    Private Sub L_IP_MouseLeave(ByVal e As Object, ByVal Arg As EventArgs)
        Cursor.Current = Cursors.Default
    End Sub

End Class
