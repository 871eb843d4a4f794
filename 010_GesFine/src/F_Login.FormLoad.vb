Imports GesFineBdd.BddMod
Imports GesFineClass
Imports System.Text.RegularExpressions

Partial Public Class F_Login
    Inherits System.Windows.Forms.Form

#Region "Variables"


#End Region

#Region "Form"

    Private Sub LoadLoginForm(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
        'Check un grand array de variable de variable global ne doit jamais être vide tant que la langue de l'appli n'est pas définie. donc cette initialisation doit être faite apres le chargement de la langue de l'appli
        'donc fait apres tout le chargement des langues de l'appli
        If bLoadingGesFine Then

            If bConsole Then
                SharedContext.Timer.Start()
            End If

            'Variable Chemin Variable

            stRegDev = String.Empty

            'Common in App Dev and Release
            'Chemin XML de la clef dans la ruche de base de registre
            stPathXmlUser = RegKeyRoot & Regex.Replace(Environment.UserName, "\s", String.Empty)
            'Chemin XML de la clef dans la ruche de base de registre avec NomOrdinateur
            stPathXmlUserAndMachine = stPathXmlUser & "/" & Regex.Replace(Environment.MachineName, "\s", String.Empty) & stRegDev
            'XPath Filter: 'Search filter for singleNode query.
            'http://support.microsoft.com/kb/316725


            'If the database file is in the install directory
            If oFileFolder.FileExists(IO.Path.Combine(Application.StartupPath, NomFicDb)) Then
                ' A database beside the executable takes precedence over the path stored in the
                ' registry.
                stPathFileDB = IO.Path.Combine(Application.StartupPath, NomFicDb)
            Else
                stPathFileDB = GetReg_KeyString(KeyNameDb, String.Empty)
                If stPathFileDB <> String.Empty Then
                    ' A stored path whose file is gone is cleared, so an empty path always means
                    ' no database and leads to the setup view.
                    If Not oFileFolder.FileExists(stPathFileDB) Then
                        stPathFileDB = String.Empty
                    End If
                End If
            End If

            If stPathFileDB <> String.Empty Then
                ' The settings file lives beside the database; with no database, stPathSetting
                ' keeps its earlier value.
                stPathSetting = IO.Path.Combine(IO.Path.GetDirectoryName(stPathFileDB), NomFicSetting)
            End If

            'Charge dans la memoire le fichier settings.xml
            If Not oFileFolder.FileExists(stPathSetting) Then
                XmlDocReference.LoadXml(LineEnde)
            Else
                Try
                    XmlDocReference.Load(stPathSetting)
                Catch ex As Exception
                    ' A load failure is shown but startup continues with whatever XmlDocReference
                    ' already holds.
                    oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StMsgBoxErrorTitle, MessageBoxButtons.OK, MessageBoxIcon.None)
                End Try
            End If

            Dim XmlNodeUserAndMachine As Xml.XmlNode = XmlDocReference.SelectSingleNode(stPathXmlUserAndMachine)
            ' No node for this user and machine yet, so settings are moved from the registry into
            ' the XML.
            If XmlNodeUserAndMachine Is Nothing Then
                'Convert
                ConvertAndPurgeParameters_RegToXml(stPathXmlUserAndMachine)
            End If

            If GetXml_KeyBoolean(XmlDocReference, "ResetAllSettings", String.Empty) Then
                'keep the plugin setting and the database path, if we not keep database path, F_Login will not load and app will be close
                SetXml_KeyValue("ResetAllSettings", False, String.Empty)
                SetXml_KeyValue("Font", "True", String.Empty)
                If Not XmlNodeUserAndMachine Is Nothing Then
                    If XmlNodeUserAndMachine.HasChildNodes Then
                        ' The For bound is read once, so removals shrink the list under it: the
                        ' guard skips indexes past the new end, and stepping i back re-checks the
                        ' node that shifted into slot i. Every child except "Plugin" is removed.
                        For i = 0 To XmlNodeUserAndMachine.ChildNodes.Count - 1
                            If i < XmlNodeUserAndMachine.ChildNodes.Count Then
                                If XmlNodeUserAndMachine.ChildNodes(i).LocalName <> "Plugin" Then
                                    XmlNodeUserAndMachine.RemoveChild(XmlNodeUserAndMachine.ChildNodes(i))
                                    i -= 1
                                End If
                            End If

                        Next
                    End If
                End If

                XmlNodeUserAndMachine = XmlDocReference.SelectSingleNode(stPathXmlUserAndMachine & "/Plugin") 'XPath query
                If XmlNodeUserAndMachine IsNot Nothing AndAlso XmlNodeUserAndMachine.HasChildNodes Then
                    ' Same pattern as above: the bound is fixed at entry, so the guard and j -= 1
                    ' keep the walk valid while entries are removed.
                    For j = 0 To XmlNodeUserAndMachine.ChildNodes.Count - 1
                        If j < XmlNodeUserAndMachine.ChildNodes.Count Then
                            If XmlNodeUserAndMachine.ChildNodes(j).FirstChild IsNot Nothing Then
                                Select Case XmlNodeUserAndMachine.ChildNodes(j).FirstChild.InnerText
                                    ' Only plugin entries whose first child's text matches this
                                    ' list are dropped; all other plugin entries survive the
                                    ' reset.
                                    Case "Controls_Modify_Size", "Controls_SassPath", "Controls_SassPathFile", "Controls_Logo_Logout", "Last_Version_GesFine_update", "Controls_Plugin_Setting6", "Controls_Plugin_Setting7"
                                        XmlNodeUserAndMachine.RemoveChild(XmlNodeUserAndMachine.ChildNodes(j))
                                        j -= 1
                                End Select
                            End If
                        End If
                    Next
                End If
            End If


            If GetXml_KeyBoolean(XmlDocReference, "ResetDatabaseAndLoadDefaultDatabaseFile", String.Empty) Then
                SetXml_KeyValue("ResetDatabaseAndLoadDefaultDatabaseFile", False, String.Empty)
                If oFileFolder.FileExists(stPathFileDB) Then
                    ' Only the socket file next to an existing database is deleted; the database
                    ' file itself is kept.
                    oFileFolder.FileDelete(IO.Path.Combine(IO.Path.GetDirectoryName(stPathFileDB), NomFicSocketSQLite))
                End If
            End If
            If GetXml_KeyBoolean(XmlDocReference, "Rewrite_LOG_file", String.Empty) Then
                SetXml_KeyValue("Rewrite_LOG_file", False, String.Empty)
                ' Forcing a log rewrite switches on every log category.
                bLog = True
                bQuery = True
                bNoQuery = True
                bNet = True
            End If
            'Rewrite the log file
            If bLog AndAlso oFileFolder.FileExists(stPathFileDB) Then
                Dim stTexteToSave As String = Get_LogHeader()
                'if csv,txt,text use this method
                oFileFolder.FileTextWriteMeth2(IO.Path.Combine(IO.Path.GetDirectoryName(stPathFileDB), NomFicLog), stTexteToSave, System.Text.Encoding.Default)
            End If

            SharedContext.Timer.Stop()
            WriteLog(StTitrePgrm, "Stopwatch: ")

            'Verifie que c'est bien un sysem Windows avant de lancer l'application qui peut aussi supporter le systeme Mono
            Dim ClassComSystem As New ComSystem
            'The framework will run under the mono library (Unix or Windows)
            If ClassComSystem.IsRunningOnMono Then
                bRunUnderMono = True
            End If

            'If the framework is running under a Unix OS (not supported)
            If ClassComSystem.IsRunningOnUnix Then
                bRunUnderUnix = True
            End If
            'Set Culture Information
            Dim u As Integer = GetXml_KeyInteger(XmlDocReference, "LCID", String.Empty)
            'Initialisation de Lcid of the UI, by default the local application Culture Info else the english culture
            If u <= 0 OrElse Not Ctrl_Exist_Culture(Globalization.CultureInfo.GetCultureInfo(u)) Then
                If Ctrl_Exist_Culture(Threading.Thread.CurrentThread.CurrentUICulture) Then
                    SetXml_KeyValue("LCID", Threading.Thread.CurrentThread.CurrentUICulture.LCID, String.Empty)
                Else
                    SetXml_KeyValue("LCID", EnglishCulture.LCID, String.Empty)
                End If
            End If

            'Initialisation de Lcid of the UI
            u = GetXml_KeyInteger(XmlDocReference, "LCID", String.Empty)
            Set_LCID(u)

            'Initialisation of the Font disp
            Dim stFont As String = GetXml_KeyString(XmlDocReference, "Font", String.Empty)
            Set_FontMain(stFont)

            'Create singleton class for output messages
            oMsg = New GesFineMsg.MessageBoxEx(oFontMain, oIconLogoGesFine)
            SharedContext.Worker.WorkerReportsProgress = True
        End If
        'Background worker associated to the UI
        _loginWorker.WorkerReportsProgress = True


            'Wire the events
            WireEvents()
            Me.Font = oFontMain
            'Initialisation of Display according the Dpi screen with the CurrentAutoScaleDimensions form parameters setup in the IDE: FontSize, AutoSIze mode....
            Set_ScaleVariableDisplay(Me)
            Set_ScalePanel(Me, Me.Controls, Nothing)

            'Loading the UI according the database exist or not and the data exist or not.
            If Not (oFileFolder.FileExists(stPathFileDB)) Then
                eLoginType = LoginType.SetDatabase
                TabControlDesign.SelectTab(TabPageInstall)
                TabControlDesign.TabPages.Remove(TabPagePass)
                ' Heights are scaled from a 13-pixel design font height, e.g. a current height of
                ' 16 gives 155 * 16 / 13 = 190.77, stored as 191. MinimumSize is not scaled.
                Me.Height = 155 * CurrentAutoScaleDimensions.Height / 13
                Me.Refresh()
                Me.MinimumSize = New Size(535, 155)
            Else
                ' When loading with an existing database, the compact reset-password layout is
                ' used; otherwise the taller normal layout. Both paths then show only the password
                ' tab.
                If bLoadingGesFine Then
                'The Database file exists

                eLoginType = LoginType.ResetPassword
                Me.Height = 155 * CurrentAutoScaleDimensions.Height / 13
                Me.Refresh()
                Me.MinimumSize = New Size(535, 155)

            Else
                'normal use
                Me.Height = 240 * CurrentAutoScaleDimensions.Height / 13
                Me.Refresh()
                Me.MinimumSize = New Size(535, 240)
            End If
                TabControlDesign.SelectTab(TabPagePass)
                TabControlDesign.TabPages.Remove(TabPageInstall)


        End If




        'Localize the controls
        LocalizeControls(Me)

        Dim bmp As Bitmap
        Dim Gfx As Graphics
        Dim r As Drawing.Rectangle
        Dim gr As Drawing2D.LinearGradientBrush

        bmp = New Bitmap(PictureBack.Width, PictureBack.Height, Imaging.PixelFormat.Format32bppArgb)
        ' Create new bitmap 
        Gfx = Graphics.FromImage(bmp)

        r = New Drawing.Rectangle(0, 0, PictureBack.Width, PictureBack.Height)
        gr = New Drawing2D.LinearGradientBrush(r, Color.FromArgb(241, 115, 50), Color.Orange, Drawing2D.LinearGradientMode.ForwardDiagonal)

        Gfx.FillRectangle(gr, r)

        '5.1 Cache layout
        Dim CacheTopBottom As Integer = 12 * CurrentAutoScaleDimensions.Height / 13
        Dim CacheLeftRight As Integer = 12 * CurrentAutoScaleDimensions.Width / 6

        ' Both brush colours are equal, so this is a solid dark band between the margins, leaving
        ' a gradient strip of CacheTopBottom at the top and the bottom.
        Gfx.FillRectangle(New Drawing2D.LinearGradientBrush(New Drawing.Rectangle(0, CacheTopBottom, PictureBack.Width, PictureBack.Height - (2 * CacheTopBottom)), Color.FromArgb(40, 40, 40), Color.FromArgb(40, 40, 40), Drawing2D.LinearGradientMode.Horizontal), New Drawing.Rectangle(0, CacheTopBottom, PictureBack.Width, PictureBack.Height - (2 * CacheTopBottom)))

        Gfx.DrawImage(ResourceAccessor.GetLogoBitmap(), New Drawing.Rectangle(12 * CurrentAutoScaleDimensions.Width / 6, 25 * CurrentAutoScaleDimensions.Height / 13, 170 * CurrentAutoScaleDimensions.Width / 6, 82 * CurrentAutoScaleDimensions.Height / 13))

        Gfx.Dispose()

        ' The bitmap stays alive as the picture box image, so it is not disposed here.
        PictureBack.Image = bmp

        'Set transparent background for the UI Label
        LabelLog1.Parent = PictureBack
        LabelLog2.Parent = PictureBack

        LabelLog1.Location = New Point(CacheLeftRight, LabelLog1.Location.Y)
        LabelLog2.Location = New Point(CacheLeftRight, LabelLog2.Location.Y)
        ' Labels span the header minus CacheLeftRight on each side.
        LabelLog1.Width = PictureBack.Width - (2 * CacheLeftRight)
        LabelLog2.Width = PictureBack.Width - (2 * CacheLeftRight)

        PictureLogo.Location = New Point(PictureBack.Width - PictureLogo.Width - CacheLeftRight, PictureLogo.Location.Y)
        ButtonQuit.Location = New Point(SplitDesign.Panel2.Width - ButtonQuit.Width, ButtonQuit.Location.Y)
        ' Ok sits left of Quit with a gap of CacheLeftRight and takes Quit's Y so both buttons
        ' line up.
        ButtonOk.Location = New Point(SplitDesign.Panel2.Width - ButtonOk.Width - ButtonQuit.Width - CacheLeftRight, ButtonQuit.Location.Y)

        TextBoxPassword.Text = String.Empty
        TextBoxPassword.PasswordChar = "*"c
        ' When set, the system password character replaces the PasswordChar above.
        TextBoxPassword.UseSystemPasswordChar = True

        WriteLog(StTitrePgrm, "Stopwatch: ")


        Catch ex As Exception
            ' Any failure during load is logged and the application exits instead of showing a
            ' half-built window.
            WriteLog(StTitrePgrm, ex.Message & Environment.NewLine & ex.StackTrace)
            Application.Exit()
        End Try

    End Sub

    Private Sub HandleFormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        ' The top-most handling runs only after startup loading is done.
        If Not bLoadingGesFine Then
            CloseFormTopMost(sender, oHandleParent, True)
        End If
    End Sub

    Private Sub LogLoginState(ByVal sender As Object, ByVal e As System.EventArgs)
        'set LogMonitor.csv with the login_* button.
        Try

        Dim stTexteToSave As String
        Dim bPluginIsLoaded As Boolean
        Dim stLisplugin As String

        If Not bLoadingGesFine Then
            CloseFormTopMost(sender, oHandleParent, False)
        End If

        If bLog Then
            ' The monitor log is written only in setup or reset-password mode.
            If eLoginType = LoginType.SetDatabase OrElse eLoginType = LoginType.ResetPassword Then
                'Write LogMonitor.csv
                stTexteToSave = String.Empty
                bPluginIsLoaded = False
                stLisplugin = Run_FunctionStaticFromPlugin(IO.Path.Combine(IO.Path.Combine(My.Application.Info.DirectoryPath, NameNamespaceClassPlugin), NameDllPlugin), NameFunctionCheckPluginLoaded, "PluginLoaded", Nothing).ToString
                ' Any non-empty reply from the plugin counts as loaded.
                If stLisplugin <> String.Empty Then
                    bPluginIsLoaded = True
                End If
                stTexteToSave = Get_LogHeader() & "eLoginType=" & eLoginType.ToString & Environment.NewLine & "plugin Loaded:" & bPluginIsLoaded & Environment.NewLine & Environment.NewLine & "Query Executed by background worker:" & Environment.NewLine & _logNote & Environment.NewLine

                Set_LogWrite(StTitrePgrm, stTexteToSave, False)
                End If
        End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StMsgBoxErrorTitle, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub


    ''' <summary>
    ''' Searches child controls depth-first. foundSplit is left unchanged when no SplitContainer
    ''' exists.
    ''' </summary>
    Private Sub FindSplitContainer(ByVal controls As Windows.Forms.Control.ControlCollection, ByRef foundSplit As SplitContainer)
        For Each ctrl As Control In controls
            If TypeOf ctrl Is SplitContainer Then
                foundSplit = DirectCast(ctrl, SplitContainer)
                Exit For
            End If
            FindSplitContainer(ctrl.Controls, foundSplit)
        Next
    End Sub

#End Region

End Class
