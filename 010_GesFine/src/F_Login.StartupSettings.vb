' Prepares the application's saved settings and the main window during login. It first reports
' progress to the login background worker and, when logging is on, makes sure a text file exists
' beside the database. It then writes a default for each settings key missing from XmlDocReference
' and reads the settings back to configure SharedContext.MainForm: help, menu items, the update
' interval button, the auto-start registry entry, the dashboard split, and the window location and
' size. Defaults are written before any value is read, and location and size are clamped before
' they are applied. Any exception clears SharedContext.IsRunning and, while the worker runs, is
' reported as a load error.
Imports GesFineBdd.GesFineColor
Imports GesFineBdd.BddMod
Imports GesFineMsg

Partial Public Class F_Login
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Progress step 15 marks the start, 16 marks success and 17 marks failure. The method changes
    ''' main form controls directly, and it does some UI work only when _loginWorker is not busy.
    ''' </summary>
    Private Sub ApplyStartupSettings()
        Try
            ' Records this startup step against the shared timer before any settings are touched.
            FormCallbacks.LogStep(SharedContext.Timer, StringDecoder.DecodeString(-1934104065))
            ' Progress is reported only while the background worker runs, so the method can also
            ' be called outside the worker without reporting.
            If Me._loginWorker.IsBusy = True Then
                ' The payload array has four slots. Slot two holds a message and slot three a
                ' LoginStatus; both are left empty here and filled at steps 16 and 17.
                Me._loginWorker.ReportProgress(15, New Object() {String.Empty, StringDecoder.DecodeString(-1934104096), Nothing, Nothing})
            End If
            'Log Ok
            If bLog = True AndAlso oFileFolder.FileExists(stPathFileDB) = True Then
                Dim stPathFileTextUpdate As String = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(stPathFileDB), StringDecoder.DecodeString(-1934101474))
                If oFileFolder.FileExists(stPathFileTextUpdate) = False Then
                    Call oFileFolder.FileTextWriteMeth2(stPathFileTextUpdate, String.Empty, System.Text.Encoding.Default, String.Empty)
                End If
            End If
            ' The returned string is a format pattern. Each probe below fills it through
            ' String.Format with the same first argument plus the key being tested.
            Dim stPathXMLKey As String = Get_PathXmlSearch()
            ' The locale ID is read and applied only when the worker is not busy.
            If Me._loginWorker.IsBusy = False Then
                Dim i As Integer = GetXml_KeyInteger(XmlDocReference, StringDecoder.DecodeString(-1934102347), String.Empty)
                Set_LCID(i)
            End If
            ' One node variable is reused by every probe. Each probe overwrites it, so it only
            ' ever describes the key tested just before.
            Dim oNodeSelect As System.Xml.XmlNode
            'FontMain
            oNodeSelect = XmlDocReference.SelectSingleNode(String.Format(stPathXMLKey, StringDecoder.DecodeString(-1934141200), StringDecoder.DecodeString(-1934102030)))
            If oNodeSelect Is Nothing = True Then
                Call SetXml_KeyValue(StringDecoder.DecodeString(-1934102030), StringDecoder.DecodeString(-1934102044), String.Empty)
            Else
                ' The font is applied only when the key already existed and the worker is idle. If
                ' the key was just created, the font is not applied in this pass. The message box
                ' helper is rebuilt so it uses the new font and icon, then the form is adjusted.
                If Me._loginWorker.IsBusy = False Then
                    Dim stData As String = GetXml_KeyString(XmlDocReference, StringDecoder.DecodeString(-1934102030), String.Empty)
                    Set_FontMain(stData)
                    oMsg = New MessageBoxEx(oFontMain, oIconLogoGesFine)
                    Call CallbackHub.AdjustForm(Me)
                End If
            End If
            'Ok to Fr
            oNodeSelect = XmlDocReference.SelectSingleNode(String.Format(stPathXMLKey, StringDecoder.DecodeString(-1934141200), StringDecoder.DecodeString(-1934156110)))
            ' Empty string default. The next key gets 0 instead.
            If oNodeSelect Is Nothing = True Then
                Call SetXml_KeyValue(StringDecoder.DecodeString(-1934156110), String.Empty, String.Empty)
            End If
            'Ok to En
            oNodeSelect = XmlDocReference.SelectSingleNode(String.Format(stPathXMLKey, StringDecoder.DecodeString(-1934141200), StringDecoder.DecodeString(-1934140047)))
            If oNodeSelect Is Nothing = True Then
                Call SetXml_KeyValue(StringDecoder.DecodeString(-1934140047), 0, String.Empty)
            End If
            'GV
            oNodeSelect = XmlDocReference.SelectSingleNode(String.Format(stPathXMLKey, StringDecoder.DecodeString(-1934141200), StringDecoder.DecodeString(-1934104179)))
            If oNodeSelect Is Nothing = True Then
                Call SetXml_KeyValue(StringDecoder.DecodeString(-1934104179), 0, String.Empty)
            End If
            'Apply Level
            oNodeSelect = XmlDocReference.SelectSingleNode(String.Format(stPathXMLKey, StringDecoder.DecodeString(-1934141200), StringDecoder.DecodeString(-1934104138)))
            If oNodeSelect Is Nothing = True Then
                Call SetXml_KeyValue(StringDecoder.DecodeString(-1934104138), False, String.Empty)
            End If
            'Apply Codif
            oNodeSelect = XmlDocReference.SelectSingleNode(String.Format(stPathXMLKey, StringDecoder.DecodeString(-1934141200), StringDecoder.DecodeString(-1934102054)))
            If oNodeSelect Is Nothing = True Then
                Call SetXml_KeyValue(StringDecoder.DecodeString(-1934102054), False, String.Empty)
            End If
            'Display Level
            oNodeSelect = XmlDocReference.SelectSingleNode(String.Format(stPathXMLKey, StringDecoder.DecodeString(-1934141200), StringDecoder.DecodeString(-1934102466)))
            If oNodeSelect Is Nothing = True Then
                Call SetXml_KeyValue(StringDecoder.DecodeString(-1934102466), False, String.Empty)
            End If
            'Save Level
            oNodeSelect = XmlDocReference.SelectSingleNode(String.Format(stPathXMLKey, StringDecoder.DecodeString(-1934141200), StringDecoder.DecodeString(-1934104497)))
            If oNodeSelect Is Nothing = True Then
                Call SetXml_KeyValue(StringDecoder.DecodeString(-1934104497), False, String.Empty)
            End If
            'Save Codif
            oNodeSelect = XmlDocReference.SelectSingleNode(String.Format(stPathXMLKey, StringDecoder.DecodeString(-1934141200), StringDecoder.DecodeString(-1934104457)))
            If oNodeSelect Is Nothing = True Then
                Call SetXml_KeyValue(StringDecoder.DecodeString(-1934104457), False, String.Empty)
            End If
            'Display Codif
            oNodeSelect = XmlDocReference.SelectSingleNode(String.Format(stPathXMLKey, StringDecoder.DecodeString(-1934141200), StringDecoder.DecodeString(-1934102316)))
            If oNodeSelect Is Nothing = True Then
                Call SetXml_KeyValue(StringDecoder.DecodeString(-1934102316), False, String.Empty)
            End If
            'DashBoard Display
            oNodeSelect = XmlDocReference.SelectSingleNode(String.Format(stPathXMLKey, StringDecoder.DecodeString(-1934141200), StringDecoder.DecodeString(-1934141091)))
            If oNodeSelect Is Nothing = True Then
                Call SetXml_KeyValue(StringDecoder.DecodeString(-1934141091), False, String.Empty)
            End If
            'DateDeb
            oNodeSelect = XmlDocReference.SelectSingleNode(String.Format(stPathXMLKey, StringDecoder.DecodeString(-1934141200), StringDecoder.DecodeString(-1934104563)))
            If oNodeSelect Is Nothing = True Then
                ' Both date keys default to today, converted to the database's date text format by
                ' FormatDate_DateToBdd.
                Call SetXml_KeyValue(StringDecoder.DecodeString(-1934104563), FormatDate_DateToBdd(DateTime.Today), String.Empty)
            End If
            'Date Fin
            oNodeSelect = XmlDocReference.SelectSingleNode(String.Format(stPathXMLKey, StringDecoder.DecodeString(-1934141200), StringDecoder.DecodeString(-1934104517)))
            If oNodeSelect Is Nothing = True Then
                Call SetXml_KeyValue(StringDecoder.DecodeString(-1934104517), FormatDate_DateToBdd(DateTime.Today), String.Empty)
            End If
            'Date Within ?
            oNodeSelect = XmlDocReference.SelectSingleNode(String.Format(stPathXMLKey, StringDecoder.DecodeString(-1934141200), StringDecoder.DecodeString(-1934104531)))
            If oNodeSelect Is Nothing = True Then
                Call SetXml_KeyValue(StringDecoder.DecodeString(-1934104531), True, String.Empty)
            End If
            'NetLive Visible
            oNodeSelect = XmlDocReference.SelectSingleNode(String.Format(stPathXMLKey, StringDecoder.DecodeString(-1934141200), StringDecoder.DecodeString(-1934104376)))
            If oNodeSelect Is Nothing = True Then
                Call SetXml_KeyValue(StringDecoder.DecodeString(-1934104376), False, String.Empty)
            End If
            'NetLive Dock
            oNodeSelect = XmlDocReference.SelectSingleNode(String.Format(stPathXMLKey, StringDecoder.DecodeString(-1934141200), StringDecoder.DecodeString(-1934104326)))
            If oNodeSelect Is Nothing = True Then
                Call SetXml_KeyValue(StringDecoder.DecodeString(-1934104326), False, String.Empty)
            End If
            'NetLive Info
            oNodeSelect = XmlDocReference.SelectSingleNode(String.Format(stPathXMLKey, StringDecoder.DecodeString(-1934141200), StringDecoder.DecodeString(-1934104352)))
            If oNodeSelect Is Nothing = True Then
                Call SetXml_KeyValue(StringDecoder.DecodeString(-1934104352), String.Empty, String.Empty)
            End If
            'NetLive DelayEnable
            oNodeSelect = XmlDocReference.SelectSingleNode(String.Format(stPathXMLKey, StringDecoder.DecodeString(-1934141200), StringDecoder.DecodeString(-1934104432)))
            If oNodeSelect Is Nothing = True Then
                ' Numeric default of 80, stored like the other integers through SetXml_KeyValue.
                Call SetXml_KeyValue(StringDecoder.DecodeString(-1934104432), 80, String.Empty)
            End If
            'NetLive UpDate
            oNodeSelect = XmlDocReference.SelectSingleNode(String.Format(stPathXMLKey, StringDecoder.DecodeString(-1934141200), StringDecoder.DecodeString(-1934104448)))
            If oNodeSelect Is Nothing = True Then
                Call SetXml_KeyValue(StringDecoder.DecodeString(-1934104448), String.Empty, String.Empty)
            End If
            'NetLive Symbol
            oNodeSelect = XmlDocReference.SelectSingleNode(String.Format(stPathXMLKey, StringDecoder.DecodeString(-1934141200), StringDecoder.DecodeString(-1934104397)))
            If oNodeSelect Is Nothing = True Then
                Call SetXml_KeyValue(StringDecoder.DecodeString(-1934104397), String.Empty, String.Empty)
            End If
            'NetLive Delay
            oNodeSelect = XmlDocReference.SelectSingleNode(String.Format(stPathXMLKey, StringDecoder.DecodeString(-1934141200), StringDecoder.DecodeString(-1934104413)))
            If oNodeSelect Is Nothing = True Then
                ' Default 20. This key is validated further down: any value other than 10, 20 or
                ' 30 is reset to 20.
                Call SetXml_KeyValue(StringDecoder.DecodeString(-1934104413), 20, String.Empty)
            End If
            'NetLive date debut
            oNodeSelect = XmlDocReference.SelectSingleNode(String.Format(stPathXMLKey, StringDecoder.DecodeString(-1934141200), StringDecoder.DecodeString(-1934157407)))
            If oNodeSelect Is Nothing = True Then
                Call SetXml_KeyValue(StringDecoder.DecodeString(-1934157407), 0, String.Empty)
            End If
            'NetLive date debut implicite
            oNodeSelect = XmlDocReference.SelectSingleNode(String.Format(stPathXMLKey, StringDecoder.DecodeString(-1934141200), StringDecoder.DecodeString(-1934099495)))
            If oNodeSelect Is Nothing = True Then
                Call SetXml_KeyValue(StringDecoder.DecodeString(-1934099495), 0, String.Empty)
            End If
            'NetLive Default Size X
            oNodeSelect = XmlDocReference.SelectSingleNode(String.Format(stPathXMLKey, StringDecoder.DecodeString(-1934141200), StringDecoder.DecodeString(-1934099603)))
            If oNodeSelect Is Nothing = True Then
                Call SetXml_KeyValue(StringDecoder.DecodeString(-1934099603), 0, String.Empty)
            End If
            'NetLive Default Size Y
            oNodeSelect = XmlDocReference.SelectSingleNode(String.Format(stPathXMLKey, StringDecoder.DecodeString(-1934141200), StringDecoder.DecodeString(-1934099697)))
            If oNodeSelect Is Nothing = True Then
                Call SetXml_KeyValue(StringDecoder.DecodeString(-1934099697), 0, String.Empty)
            End If
            'NetLive Date fin
            oNodeSelect = XmlDocReference.SelectSingleNode(String.Format(stPathXMLKey, StringDecoder.DecodeString(-1934141200), StringDecoder.DecodeString(-1934157661)))
            If oNodeSelect Is Nothing = True Then
                Call SetXml_KeyValue(StringDecoder.DecodeString(-1934157661), 0, String.Empty)
            End If
            'NetLive IdentToken
            oNodeSelect = XmlDocReference.SelectSingleNode(String.Format(stPathXMLKey, StringDecoder.DecodeString(-1934141200), StringDecoder.DecodeString(-1934103734)))
            If oNodeSelect Is Nothing = True Then
                Call SetXml_KeyValue(StringDecoder.DecodeString(-1934103734), String.Empty, String.Empty)
            End If
            'NetLive FeedToken
            oNodeSelect = XmlDocReference.SelectSingleNode(String.Format(stPathXMLKey, StringDecoder.DecodeString(-1934141200), StringDecoder.DecodeString(-1934161013)))
            If oNodeSelect Is Nothing = True Then
                Call SetXml_KeyValue(StringDecoder.DecodeString(-1934161013), String.Empty, String.Empty)
            End If
            'NetLive IsLogin
            oNodeSelect = XmlDocReference.SelectSingleNode(String.Format(stPathXMLKey, StringDecoder.DecodeString(-1934141200), StringDecoder.DecodeString(-1934103701)))
            If oNodeSelect Is Nothing = True Then
                Call SetXml_KeyValue(StringDecoder.DecodeString(-1934103701), False, String.Empty)
            End If
            'NetLive WebSocket UseProxy
            oNodeSelect = XmlDocReference.SelectSingleNode(String.Format(stPathXMLKey, StringDecoder.DecodeString(-1934141200), StringDecoder.DecodeString(-1934103778)))
            If oNodeSelect Is Nothing = True Then
                Call SetXml_KeyValue(StringDecoder.DecodeString(-1934103778), True, String.Empty)
            End If
            'NetLive WebSocket Auto
            oNodeSelect = XmlDocReference.SelectSingleNode(String.Format(stPathXMLKey, StringDecoder.DecodeString(-1934141200), StringDecoder.DecodeString(-1934103805)))
            If oNodeSelect Is Nothing = True Then
                Call SetXml_KeyValue(StringDecoder.DecodeString(-1934103805), True, String.Empty)
            End If
            'NetLive WebSocket Delay
            oNodeSelect = XmlDocReference.SelectSingleNode(String.Format(stPathXMLKey, StringDecoder.DecodeString(-1934141200), StringDecoder.DecodeString(-1934103753)))
            If oNodeSelect Is Nothing = True Then
                Call SetXml_KeyValue(StringDecoder.DecodeString(-1934103753), 30, String.Empty)
            End If
            'NetLive Keep Live
            oNodeSelect = XmlDocReference.SelectSingleNode(String.Format(stPathXMLKey, StringDecoder.DecodeString(-1934141200), StringDecoder.DecodeString(-1934103588)))
            If oNodeSelect Is Nothing = True Then
                Call SetXml_KeyValue(StringDecoder.DecodeString(-1934103588), 7, String.Empty)
            End If
            'ZoomTableLayout
            oNodeSelect = XmlDocReference.SelectSingleNode(String.Format(stPathXMLKey, StringDecoder.DecodeString(-1934141200), StringDecoder.DecodeString(-1934102100)))
            If oNodeSelect Is Nothing = True Then
                ' Default width 1024, the same width the size clamp below treats as the minimum.
                Call SetXml_KeyValue(StringDecoder.DecodeString(-1934102100), 1024, String.Empty)
            End If
            'HeightTableLayout
            oNodeSelect = XmlDocReference.SelectSingleNode(String.Format(stPathXMLKey, StringDecoder.DecodeString(-1934141200), StringDecoder.DecodeString(-1934102140)))
            If oNodeSelect Is Nothing = True Then
                ' Default height 700. The height clamp below raises anything under 728, so on a
                ' first run this 700 becomes 728 in the same pass.
                Call SetXml_KeyValue(StringDecoder.DecodeString(-1934102140), 700, String.Empty)
            End If
            'LocationForm.X
            oNodeSelect = XmlDocReference.SelectSingleNode(String.Format(stPathXMLKey, StringDecoder.DecodeString(-1934141200), StringDecoder.DecodeString(-1934102443)))
            If oNodeSelect Is Nothing = True Then
                ' Centers the window horizontally. Example: a screen 1366 wide gives (1366-1024)/2
                ' = 171. On a screen narrower than 1024 the result is negative, and the clamp
                ' further down raises it to the screen's X.
                Call SetXml_KeyValue(StringDecoder.DecodeString(-1934102443), CInt((oSystem.TailleEcran.Width - 1024) / 2), String.Empty)
            End If
            'LocationForm.Y
            oNodeSelect = XmlDocReference.SelectSingleNode(String.Format(stPathXMLKey, StringDecoder.DecodeString(-1934141200), StringDecoder.DecodeString(-1934102458)))
            If oNodeSelect Is Nothing = True Then
                ' Centers vertically using the 700 default height. Example: a 1080-high screen
                ' gives (1080-700)/2 = 190.
                Call SetXml_KeyValue(StringDecoder.DecodeString(-1934102458), CInt((oSystem.TailleEcran.Height - 700) / 2), String.Empty)
            End If
            'Dock DashBoard
            oNodeSelect = XmlDocReference.SelectSingleNode(String.Format(stPathXMLKey, StringDecoder.DecodeString(-1934141200), StringDecoder.DecodeString(-1934102421)))
            If oNodeSelect Is Nothing = True Then
                Call SetXml_KeyValue(StringDecoder.DecodeString(-1934102421), True, String.Empty)
            End If
            'SplitterDistanceDashBoard
            oNodeSelect = XmlDocReference.SelectSingleNode(String.Format(stPathXMLKey, StringDecoder.DecodeString(-1934141200), StringDecoder.DecodeString(-1934102510)))
            If oNodeSelect Is Nothing = True Then
                Call SetXml_KeyValue(StringDecoder.DecodeString(-1934102510), 200, String.Empty)
            End If
            'DashBoard BackColor
            oNodeSelect = XmlDocReference.SelectSingleNode(String.Format(stPathXMLKey, StringDecoder.DecodeString(-1934141200), StringDecoder.DecodeString(-1934114623)))
            If oNodeSelect Is Nothing = True Then
                ' Integer default of 21 for the dashboard back color key.
                Call SetXml_KeyValue(StringDecoder.DecodeString(-1934114623), 21, String.Empty)
            End If
            'Icon Main
            oNodeSelect = XmlDocReference.SelectSingleNode(String.Format(stPathXMLKey, StringDecoder.DecodeString(-1934141200), StringDecoder.DecodeString(-1934101241)))
            If oNodeSelect Is Nothing = True Then
                Call SetXml_KeyValue(StringDecoder.DecodeString(-1934101241), String.Empty, String.Empty)
            End If
            'Plugin Twitter
            oNodeSelect = XmlDocReference.SelectSingleNode(String.Format(stPathXMLKey, StringDecoder.DecodeString(-1934141200), StringDecoder.DecodeString(-1934103609)))
            If oNodeSelect Is Nothing = True Then
                Call SetXml_KeyValue(StringDecoder.DecodeString(-1934103609), 5, String.Empty)
            End If
            'Plugin FeedRss
            oNodeSelect = XmlDocReference.SelectSingleNode(String.Format(stPathXMLKey, StringDecoder.DecodeString(-1934141200), StringDecoder.DecodeString(-1934103583)))
            If oNodeSelect Is Nothing = True Then
                Call SetXml_KeyValue(StringDecoder.DecodeString(-1934103583), False, String.Empty)
            End If
            'BackupFrequence
            oNodeSelect = XmlDocReference.SelectSingleNode(String.Format(stPathXMLKey, StringDecoder.DecodeString(-1934141200), StringDecoder.DecodeString(-1934147648)))
            If oNodeSelect Is Nothing = True Then
                Call SetXml_KeyValue(StringDecoder.DecodeString(-1934147648), 0, String.Empty)
            End If
            'PrecisionValue (the significant digits of the rates of 004 and 018)
            If GetXml_KeyString(XmlDocReference, _cKeyValue, String.Empty) = String.Empty Then
                Call SetXml_KeyValue(_cKeyValue, 5, String.Empty)
            End If
            'Last Backup
            oNodeSelect = XmlDocReference.SelectSingleNode(String.Format(stPathXMLKey, StringDecoder.DecodeString(-1934141200), StringDecoder.DecodeString(-1934103676)))
            If oNodeSelect Is Nothing = True Then
                ' Seeded empty here, then filled just below whenever its value is still empty.
                Call SetXml_KeyValue(StringDecoder.DecodeString(-1934103676), String.Empty, String.Empty)
            End If

            '*** DEB *** MAJ HelpNamespace
            Me.HelpProvider.HelpNamespace = CallbackHub.GetHelpNamespace()
            SharedContext.MainForm.HelpSupport.HelpNamespace = Me.HelpProvider.HelpNamespace
            '*** FIN *** MAJ HelpNamespace

            If GetXml_KeyString(XmlDocReference, StringDecoder.DecodeString(-1934103676), String.Empty) = String.Empty Then
                If bRunUnderUnix = True Then
                    Call SetXml_KeyValue(StringDecoder.DecodeString(-1934103676), StringDecoder.DecodeString(-1934103627), String.Empty)
                Else
                    Call SetXml_KeyValue(StringDecoder.DecodeString(-1934103676), StringDecoder.DecodeString(-1934103643), String.Empty)
                End If
            End If
            'Icon MainForm
            If GetXml_KeyBoolean(XmlDocReference, StringDecoder.DecodeString(-1934141091), String.Empty) = True Then
                SharedContext.MainForm.FullScreenMenuItem.Image = oIcon.ImageList_generic.Images(StringDecoder.DecodeString(-1934101161))
            Else
                SharedContext.MainForm.FullScreenMenuItem.Image = Nothing
            End If
            'ToolBar (NetLive Request desactivé)
            SharedContext.MainForm.AddColumnMenuItem.Enabled = False
            SharedContext.MainForm.RemoveColumnMenuItem.Enabled = False
            SharedContext.MainForm.ImportCurrencyMenuItem.Enabled = False
            SharedContext.MainForm.ImportPriceLiveMenuItem.Enabled = False
            SharedContext.MainForm.ImportPriceMenuItem.Enabled = False

            'NetLive Political Law
            Dim typData As NetON  'false ou true accepte
            typData.bNetONData = False
            typData.bNetONCurrency = False
            typData.bNetONPrice = False
            typData.bNetONIndice = False
            typData.bNetONLive = False
            SharedContext.MainForm.StatusLabelFour.Tag = typData

            ' The interval is read as an integer to check that it is one of the three supported
            ' values.
            Dim NetAvailAfterDelayStart As Integer
            NetAvailAfterDelayStart = GetXml_KeyInteger(XmlDocReference, StringDecoder.DecodeString(-1934104413), String.Empty)
            ' Example: a stored 15 matches none of 10, 20 or 30, so it is rewritten as 20. The
            ' Select below then reads 20 back.
            If NetAvailAfterDelayStart <> 30 AndAlso NetAvailAfterDelayStart <> 20 AndAlso NetAvailAfterDelayStart <> 10 Then
                Call SetXml_KeyValue(StringDecoder.DecodeString(-1934104413), 20, String.Empty)
            End If
            ' The key is read again after validation so that the Select finds one of its three
            ' cases. Each case copies the matching interval menu item's image onto the button.
            Select Case GetXml_KeyInteger(XmlDocReference, StringDecoder.DecodeString(-1934104413), String.Empty)
                Case 10
                    SharedContext.MainForm.UpdateIntervalButton.Image = SharedContext.MainForm.Interval10MenuItem.Image
                    ' Builds a two-line tooltip: a resource string, a new line, a fixed text, one
                    ' space, then the resource string for the chosen interval.
                    SharedContext.MainForm.UpdateIntervalButton.ToolTipText = oRM.GetString(StringDecoder.DecodeString(-1934103970)) & Environment.NewLine & StringDecoder.DecodeString(-1934103937) & SpaceEx(1) & oRM.GetString(StringDecoder.DecodeString(-1934103945))
                Case 20
                    SharedContext.MainForm.UpdateIntervalButton.Image = SharedContext.MainForm.Interval20MenuItem.Image
                    SharedContext.MainForm.UpdateIntervalButton.ToolTipText = oRM.GetString(StringDecoder.DecodeString(-1934103970)) & Environment.NewLine & StringDecoder.DecodeString(-1934103937) & SpaceEx(1) & oRM.GetString(StringDecoder.DecodeString(-1934104046))
                Case 30
                    SharedContext.MainForm.UpdateIntervalButton.Image = SharedContext.MainForm.Interval30MenuItem.Image
                    SharedContext.MainForm.UpdateIntervalButton.ToolTipText = oRM.GetString(StringDecoder.DecodeString(-1934103970)) & Environment.NewLine & StringDecoder.DecodeString(-1934103937) & SpaceEx(1) & oRM.GetString(StringDecoder.DecodeString(-1934104013))
            End Select
            ' The auto-start check runs only when a database path is known and its folder differs
            ' from the application's startup folder.
            If stPathFileDB IsNot Nothing AndAlso stPathFileDB <> String.Empty Then
                If System.IO.Path.GetDirectoryName(stPathFileDB) <> System.Windows.Forms.Application.StartupPath Then
                    Dim reg As Microsoft.Win32.RegistryKey = Nothing
                    ' Opens a subkey under the current user's registry hive with write access,
                    ' because the value may be deleted below. The value name is the same string
                    ' used as the first argument of every XML probe.
                    reg = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(StringDecoder.DecodeString(-1934103841), Microsoft.Win32.RegistryKeyPermissionCheck.ReadWriteSubTree)
                    Dim obj As Object = reg.GetValue(StringDecoder.DecodeString(-1934141200))
                    ' No auto-start value: the menu item shows no image and the process named by
                    ' the decoded string is stopped.
                    If obj Is Nothing Then
                        SharedContext.MainForm.AutoStartMenuItem.Image = Nothing
                        Call oSystem.KillProcess(StringDecoder.DecodeString(-1934103838))
                    Else
                        ' The comparison is an exact string match against that program's path in
                        ' the current directory. Any other text, including a different letter case
                        ' or path form, falls into the Else branch.
                        If obj.ToString() = System.IO.Path.Combine(Environment.CurrentDirectory, StringDecoder.DecodeString(-1934103838)) Then
                            'Icon Main
                            SharedContext.MainForm.AutoStartMenuItem.Image = oIcon.ImageList_generic.Images(StringDecoder.DecodeString(-1934101161))
                        Else
                            'Icon Main
                            SharedContext.MainForm.AutoStartMenuItem.Image = Nothing
                            ' A stale value is removed from the registry before the process is
                            ' stopped, so the next start sees no value.
                            reg.DeleteValue(StringDecoder.DecodeString(-1934141200))
                            Call oSystem.KillProcess(StringDecoder.DecodeString(-1934103838))
                        End If
                    End If
                    reg = Nothing
                End If
            End If
            'GroupBox DashBoard
            SharedContext.MainForm.MainSplitContainer.Panel1Collapsed = Get_BooleanReverse(GetXml_KeyBoolean(XmlDocReference, StringDecoder.DecodeString(-1934102421), String.Empty))
            ' Takes the saved splitter distance, which defaults to 200 when the key was just
            ' seeded.
            SharedContext.MainForm.MainSplitContainer.SplitterDistance = GetXml_KeyInteger(XmlDocReference, StringDecoder.DecodeString(-1934102510), String.Empty)
            'Icon Main
            If SharedContext.MainForm.MainSplitContainer.Panel1Collapsed = True Then
                SharedContext.MainForm.MenuPanelMenuItem.Text = oRM.GetString(StringDecoder.DecodeString(-1934103926))
                SharedContext.MainForm.MenuPanelMenuItem.ShortcutKeys = System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Right
                SharedContext.MainForm.MenuPanelMenuItem.Image = oIcon.ImageList_generic.Images(StringDecoder.DecodeString(-1934103895))
            Else
                'DashBoard 
                SharedContext.MainForm.MenuPanelMenuItem.Text = oRM.GetString(StringDecoder.DecodeString(-1934100592))
                SharedContext.MainForm.MenuPanelMenuItem.ShortcutKeys = System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Left
                SharedContext.MainForm.MenuPanelMenuItem.Image = oIcon.ImageList_generic.Images(StringDecoder.DecodeString(-1934100545))
            End If
            'Menu EnablePartData ActionsLevel
            Dim typSelect As SelectorItem
            ' The selector starts with level -1, no grouping, an empty item and both back colors
            ' set to the bookmark color. Like the NetON value, Tag holds a boxed copy.
            typSelect.ilevel = -1
            typSelect.bGrouping = False
            typSelect.stItem = String.Empty
            typSelect.oBackColor1 = ColorBackBookmark
            typSelect.oBackColor2 = ColorBackBookmark
            SharedContext.MainForm.ToolBarLabel.Tag = typSelect
            ' Only the right padding is set, to PluginDashboardMarginScale minus one.
            SharedContext.MainForm.DashboardLayoutPanel.Padding = New System.Windows.Forms.Padding(0, 0, PluginDashboardMarginScale - 1, 0)

            'PAS SUR TOUTE L'ECRAN NI HORS ECRAN
            If GetXml_KeyInteger(XmlDocReference, StringDecoder.DecodeString(-1934102443), String.Empty) > oSystem.TailleEcran.X + oSystem.TailleEcran.Width Then
                Call SetXml_KeyValue(StringDecoder.DecodeString(-1934102443), CInt((oSystem.TailleEcran.X + oSystem.TailleEcran.Width - 1024) / 2), String.Empty)
            Else
                If GetXml_KeyInteger(XmlDocReference, StringDecoder.DecodeString(-1934102443), String.Empty) < oSystem.TailleEcran.X Then
                    Call SetXml_KeyValue(StringDecoder.DecodeString(-1934102443), oSystem.TailleEcran.X, String.Empty)
                End If
            End If
            'PAS SUR TOUTE L'ECRAN NI HORS ECRAN
            If GetXml_KeyInteger(XmlDocReference, StringDecoder.DecodeString(-1934102458), String.Empty) > oSystem.TailleEcran.Y + oSystem.TailleEcran.Height Then
                Call SetXml_KeyValue(StringDecoder.DecodeString(-1934102458), CInt((oSystem.TailleEcran.Y + oSystem.TailleEcran.Height - 728) / 2), String.Empty)
            Else
                If GetXml_KeyInteger(XmlDocReference, StringDecoder.DecodeString(-1934102458), String.Empty) < oSystem.TailleEcran.Y Then
                    Call SetXml_KeyValue(StringDecoder.DecodeString(-1934102458), oSystem.TailleEcran.Y, String.Empty)
                End If
            End If
            'TAILLE FORM ECRAN MIN & MAXI
            Dim ZoomTableLayout As Integer = GetXml_KeyInteger(XmlDocReference, StringDecoder.DecodeString(-1934102100), String.Empty)
            If ZoomTableLayout > oSystem.TailleEcran.Width OrElse ZoomTableLayout < 1024 Then
                'On remet les valeurs par défaut avec Zoom 100%
                Call SetXml_KeyValue(StringDecoder.DecodeString(-1934102100), 1024, String.Empty)
                ZoomTableLayout = 1024
            End If
            'TAILLE FORM ECRAN MIN & MAXI
            Dim HeightTableLayout As Integer = GetXml_KeyInteger(XmlDocReference, StringDecoder.DecodeString(-1934102140), String.Empty)
            If HeightTableLayout > oSystem.TailleEcran.Height OrElse HeightTableLayout < 728 Then
                'On remet les valeurs par défaut avec Zoom 100%
                Call SetXml_KeyValue(StringDecoder.DecodeString(-1934102140), 728, String.Empty)
                HeightTableLayout = 728
            End If

            ' The location is read back from the settings after the clamps above, so the corrected
            ' values are the ones applied.
            SharedContext.MainForm.Location = New Point(GetXml_KeyInteger(XmlDocReference, StringDecoder.DecodeString(-1934102443), String.Empty), GetXml_KeyInteger(XmlDocReference, StringDecoder.DecodeString(-1934102458), String.Empty))
            ' The minimum size is set before Size, so the size assigned next cannot fall below
            ' 1024 by 728.
            SharedContext.MainForm.MinimumSize = New Size(1024, 728)
            SharedContext.MainForm.Size = New Size(ZoomTableLayout, HeightTableLayout)

            ' Step 16 with ChargementOk tells the login worker's listener that the settings
            ' loaded.
            If Me._loginWorker.IsBusy = True Then
                Me._loginWorker.ReportProgress(16, New Object() {String.Empty, StringDecoder.DecodeString(-1934103204), LoginStatus.ChargementOk, Nothing})
            End If


        Catch ex As Exception
            ' Any failure clears the running flag. Outside the worker the exception goes no
            ' further, and only this flag records it.
            SharedContext.IsRunning = False 'Logon Return False
            If Me._loginWorker.IsBusy = True Then
                ' Step 17 sends a localized title, the exception message with its stack trace, and
                ' ChargementERROR.
                Me._loginWorker.ReportProgress(17, New Object() {oRM.GetString(StringDecoder.DecodeString(-1934103229)), ex.Message & Environment.NewLine & ex.StackTrace, LoginStatus.ChargementERROR, Nothing})
            End If
        End Try
    End Sub

End Class
