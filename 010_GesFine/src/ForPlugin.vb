Imports GesFineBdd

''' <summary>
''' Liste des fonctions disponibles aux plug-in
''' </summary>
Public Class ForPlugin

    ''' <summary>
    ''' Retourne le handle du main principal
    ''' </summary>
    Public Shared Function F_Main_Return() As F_Main

        ' Every panel, menu and status bar accessor below reads through this, so it hits a null
        ' reference until SharedContext.MainForm is set.
        Return SharedContext.MainForm

    End Function

    ''' <summary>
    ''' Retourner le panel qui accueil le plugin
    ''' </summary>
    Public Shared Function F_Main_Panel_MainPlugin_Return() As Panel

        Return F_Main_Return.ContentPanel

    End Function

    ''' <summary>
    ''' Retourner le tablelayout du tableau de bord des plugin
    ''' </summary>
    Public Shared Function F_Main_TLP_DashBoard_Return() As TableLayoutPanel

        Return F_Main_Return.DashboardLayoutPanel

    End Function

    Public Shared Function F_Main_TLP_Select_Return() As TableLayoutPanel

        ' The selector table is SelectLayoutPanel and the dashboard table above is DashboardLayoutPanel.
        ' Keep this mapping if the panels are renamed.
        Return F_Main_Return.SelectLayoutPanel

    End Function


    ''' <summary>
    ''' Fonction retournant le splitcontainer utilisé pour les plugins
    ''' </summary>
    Public Shared Function F_Main_Split_SelectMain_Return() As SplitContainer

        Return F_Main_Return.MainSplitContainer

    End Function

    ''' <summary>
    ''' Retourne le Handle de F_Main.DisplayBookmarkMenuItem
    ''' </summary>
    Public Shared Function F_Main_MI_DisplayBookmark_Return() As ToolStripMenuItem

        Return F_Main_Return.DisplayBookmarkMenuItem

    End Function

    Public Shared Function F_Main_FLP_Menu_Return() As FlowLayoutPanel

        ' Unlike the other accessors, this reads from SharedContext.SelectorForm, not from the
        ' main form.
        Return SharedContext.SelectorForm.MenuPanel


    End Function

    Public Shared Function F_Main_TS_StatusMain_Return() As StatusStrip

        Return F_Main_Return.StatusBar

    End Function

    Public Shared Function F_Main_TS_3_Return() As ToolStripStatusLabel

        Return F_Main_Return.StatusLabelThree

    End Function

    ''' <summary>
    ''' Affichage modal du formulaire Login
    ''' </summary>
    Public Shared Sub F_Login_ShowDialog(ByVal eLoginType As GesFineBdd.BddMod.LoginType, ByVal oHandleParent As IntPtr)

        ' Processes pending window messages so earlier UI changes are drawn before the modal
        ' dialog blocks this thread. Queued handlers may run here, before the dialog exists.
        Application.DoEvents()

        Dim F_OALogin As New F_Login
        F_OALogin.eLoginType = eLoginType
        F_OALogin.StartPosition = FormStartPosition.CenterParent
        F_OALogin.oHandleParent = oHandleParent
        ' TopMost keeps the login above every other window, not only above its parent.
        F_OALogin.TopMost = True
        ' Blocks until the dialog closes. No login result is returned to the caller.
        F_OALogin.ShowDialog()

    End Sub

    ''' <summary>
    ''' Affichage modal du formulaire Cur
    ''' </summary>
    Public Shared Sub F_Cur_ShowDialog(ByVal oHandleParent As IntPtr)

        Application.DoEvents()

        Dim F_OACur As New F_Cur
        F_OACur.oHandleParent = oHandleParent
        F_OACur.Open()

    End Sub

    ''' <summary>
    ''' Affichage modal du formulaire Col
    ''' </summary>
    Public Shared Sub F_Col_ShowDialog(ByVal oHandleParent As IntPtr, ByVal slBoardInput As SortedList, ByVal iIndexSelected As Integer)

        Application.DoEvents()

        Dim F_OACol As New F_Col
        F_OACol.oHandleParent = oHandleParent
        F_OACol.Open(slBoardInput, iIndexSelected)

    End Sub

    ''' <summary>
    ''' Affichage modal du formulaire Prt
    ''' </summary>
    Public Shared Sub F_Prt_ShowDialog(ByVal oHandleParent As IntPtr, _
                                        ByVal stNameMain As String, ByVal stNameDisplay As String, ByVal oColumns As DataGridViewColumnCollection, _
                                        ByVal oPrintingProfile As GesFineBdd.BddMod.PrintingProfile)

        Application.DoEvents()

        Dim F_OAPrt As New F_Prt
        F_OAPrt.oHandleParent = oHandleParent
        F_OAPrt.Open(stNameMain, stNameDisplay, oColumns, oPrintingProfile)

    End Sub

    ''' <summary>
    ''' Affichage modal du formulaire FIS
    ''' </summary>
    Public Shared Function F_FIS_ShowDialog(ByVal eFormatType As GesFineBdd.BddMod.FormatType, ByVal oFISInput As Object, ByVal oHandleParent As IntPtr) As Object

        Application.DoEvents()

        ' The result is whatever Open leaves in this variable. It stays Nothing unless Open
        ' assigns it through its second parameter.
        Dim oSortieFIS As Object = Nothing

        Dim F_OAFis As New FormatSelectForm
        F_OAFis.eFormatType = eFormatType

        F_OAFis.StartPosition = FormStartPosition.CenterParent
        F_OAFis.oHandleParent = oHandleParent

        F_OAFis.Open(oFISInput, oSortieFIS)

        Return oSortieFIS

    End Function

    ''' <summary>
    ''' Affichage modal du formulaire DS
    ''' </summary>
    Public Shared Sub F_DS_ShowDialog(ByVal oHandleParent As IntPtr, ByVal iYearDefault As Integer)

        Application.DoEvents()

        Dim F_OADs As New MonthScheduleForm
        F_OADs.oHandleParent = oHandleParent
        F_OADs.Open(iYearDefault)


    End Sub

    ''' <summary>
    ''' Enter dans la zone centrale
    ''' </summary>
    Public Shared Sub F_Main_TSEnter(ByVal stTS1Text As String, ByVal bDisplayCursor As Boolean)

        ' Invoke runs the delegate on the UI thread, so plugins and import threads can call this.
        ' Invoke fails on a disposed form or one whose handle is not created yet, hence the
        ' checks.
        If SharedContext.MainForm IsNot Nothing Then
            If SharedContext.MainForm.Disposing = False AndAlso SharedContext.MainForm.IsDisposed = False AndAlso SharedContext.MainForm.Created Then
                ' Invoke is synchronous, so the caller waits until the UI thread has updated the
                ' status bar. The arguments must keep the order of the delegate's parameters.
                SharedContext.MainForm.Invoke(TSEnterDelegate, SharedContext.MainForm, SharedContext.MainForm.StatusBar, stTS1Text, bDisplayCursor)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Fonction de manipulation de la progressbar
    ''' </summary>
    Public Shared Sub F_Main_TSBarProgress(ByVal iStep As Integer, ByVal iValue As Integer, ByVal iValueMax As Integer, _
                    ByVal stTS1Text As String, ByVal bChangetext As Boolean, ByVal stTS1TextPrevious As String, ByVal bDisplayPourcent As Boolean)

        If SharedContext.MainForm IsNot Nothing Then
            If SharedContext.MainForm.Disposing = False AndAlso SharedContext.MainForm.IsDisposed = False AndAlso SharedContext.MainForm.Created Then
                ' Same order rule: step, value, maximum, text, change flag, previous text, percent
                ' flag, after the form and status bar.
                SharedContext.MainForm.Invoke(TSBarProgressDelegate, SharedContext.MainForm, SharedContext.MainForm.StatusBar, iStep, iValue, iValueMax, stTS1Text, bChangetext, stTS1TextPrevious, bDisplayPourcent)
            End If
        End If


    End Sub

    Public Shared Sub F_Main_TSReset(ByVal bDisplayCursor As Boolean)

        If SharedContext.MainForm IsNot Nothing Then
            If SharedContext.MainForm.Disposing = False AndAlso SharedContext.MainForm.IsDisposed = False AndAlso SharedContext.MainForm.Created Then
                ' Waits on the UI thread like the other status bar calls.
                SharedContext.MainForm.Invoke(TSResetDelegate, SharedContext.MainForm, SharedContext.MainForm.StatusBar, bDisplayCursor)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Modification du plugin historique
    ''' </summary>
    Public Shared Sub F_Main_TSStatusUpdate(ByVal stNamePlugin As String, ByVal stTS2Text As String, ByVal stTS3Text As String)

        If Not SharedContext.MainForm Is Nothing Then
            If Not SharedContext.MainForm.Disposing AndAlso Not SharedContext.MainForm.IsDisposed Then
                ' This delegate belongs to the main form instance, so only the plugin name and the
                ' two texts are passed.
                SharedContext.MainForm.Invoke(SharedContext.MainForm.TSStatusUpdateDelegate, stNamePlugin, stTS2Text, stTS3Text)
            End If
        End If
    End Sub


    ''' <summary>
    ''' Modification du plugin historique
    ''' </summary>
    Public Shared Sub F_Main_TSStatusLoad(ByVal stNamePlugin As String)

        If Not SharedContext.MainForm Is Nothing Then
            If Not SharedContext.MainForm.Disposing AndAlso Not SharedContext.MainForm.IsDisposed AndAlso SharedContext.MainForm.Created Then
                ' Waits until the UI thread has loaded the status for this plugin.
                SharedContext.MainForm.Invoke(SharedContext.MainForm.TSStatusLoadDelegate, stNamePlugin)
            End If
        End If

    End Sub


    ''' <summary>
    ''' Mise à jour de l'historique
    ''' </summary>
    Public Shared Sub F_Main_HistoryUpdate(ByVal stNamePlugin As String, ByVal bSaveParametersByLeaving As Boolean)

        If Not SharedContext.MainForm Is Nothing Then
            If Not SharedContext.MainForm.Disposing AndAlso Not SharedContext.MainForm.IsDisposed AndAlso SharedContext.MainForm.Created Then
                ' Waits until the history update has run on the UI thread.
                SharedContext.MainForm.Invoke(SharedContext.MainForm.HistoryUpdateDelegate, stNamePlugin, bSaveParametersByLeaving)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Remise à 0 de l'historique
    ''' </summary>
    Public Shared Sub F_Main_HistoryReset(ByVal iIdHolderDefault As Integer, ByRef strBookmark As GesFineBdd.BddMod.Bookmark)

        If Not SharedContext.MainForm Is Nothing Then
            If Not SharedContext.MainForm.Disposing AndAlso Not SharedContext.MainForm.IsDisposed AndAlso SharedContext.MainForm.Created Then
                SharedContext.MainForm.Invoke(SharedContext.MainForm.HistoryResetDelegate, iIdHolderDefault, strBookmark)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Affichage des logs de connexion
    ''' </summary>
    Public Shared Sub F_Main_LogNetONOFF(ByVal bOn As Boolean, ByVal oImportType As GesFineBdd.BddMod.ImportType)

        If Not SharedContext.MainForm Is Nothing Then
            If Not SharedContext.MainForm.Disposing AndAlso Not SharedContext.MainForm.IsDisposed AndAlso SharedContext.MainForm.Created Then
                ' The connection image list is passed so the delegate can switch the status bar
                ' icon for the given import type.
                SharedContext.MainForm.Invoke(LogNetONOFFDelegate, SharedContext.MainForm.StatusBar, oIcon.ImageList_connection, bOn, oImportType)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Resize l'espace tableau de bord du layoutpanel spécifique
    ''' </summary>
    Public Shared Sub F_Main_FLP_Dashboard_AjustSize(ByVal oFLP As FlowLayoutPanel)

        If SharedContext.MainForm.Disposing = False AndAlso SharedContext.MainForm.IsDisposed = False AndAlso SharedContext.MainForm.Created Then
            ' Resizing runs on the UI thread because the panel belongs to the main form.
            SharedContext.MainForm.Invoke(SharedContext.MainForm.FLP_Dashboard_AjustSizeDelegate, oFLP)
        End If

    End Sub

    ''' <summary>
    ''' Appelle la fonction pour construire le tablelayout du sélecteur après récupération du plugin sélectionné par défaut
    ''' </summary>
    Public Shared Sub F_Main_Build_Selector(ByVal stNamePlugin As String)

        If SharedContext.MainForm.Disposing = False AndAlso SharedContext.MainForm.IsDisposed = False Then
            ' The selector is rebuilt on the UI thread, from the plugin name given.
            SharedContext.MainForm.Invoke(SharedContext.MainForm.Build_SelectorDelegate, stNamePlugin)
        End If

    End Sub

#Region "Appel fonction d'import"

    ''' <summary>
    ''' appel de la procédure d'import Currency
    ''' </summary>
    Public Shared Sub F_Main_ImportCurrencyByUser()

        ' Runs directly on the caller's thread, with no Invoke. The callback must handle any UI
        ' access itself.
        FormCallbacks.ImportCurrencyByUser()

    End Sub

    ''' <summary>
    ''' appel procedure import prix historique
    ''' </summary>
    Public Shared Sub F_Main_ImportPriceByUser()

        FormCallbacks.ImportPriceByUser()

    End Sub

    ''' <summary>
    ''' appel procedure d'import des prix live
    ''' </summary>
    Public Shared Sub F_Main_ImportPriceLiveByUser()

        FormCallbacks.ImportPriceLiveByUser()

    End Sub

    ''' <summary>
    ''' Import prix live via procedure externe
    ''' </summary>
    Public Shared Sub F_Main_ImportPriceLiveThread(ByVal oStatutImport As GesFineBdd.BddMod.StatutImport _
                                                   , ByVal iTempo As Integer, ByVal bCheckedInternet As Boolean, ByVal bInternetOpen As Boolean _
                                                    , ByVal stSetupFileBdd As String)

        FormCallbacks.ScheduleImport(oStatutImport, iTempo, bCheckedInternet, bInternetOpen, stPathFileDB)

    End Sub


    ''' <summary>
    ''' Fonction d'import des indices boursiers valeurs cotisées
    ''' </summary>
    Public Shared Sub F_Main_ImportSecurityIndiceByUser(ByVal stListIndice As String)

        FormCallbacks.ImportSecurityIndiceByUser(stListIndice)

    End Sub

    ''' <summary>
    ''' Thread d'import des indices boursiers
    ''' </summary>
    Public Shared Sub F_Main_ImportSecurityIndiceThread(ByVal oStatutImport As GesFineBdd.BddMod.StatutImport _
                                                  , ByVal iTempo As Integer, ByVal bCheckInternet As Boolean _
                                                  , ByVal bInternetOpen As Boolean, ByVal stSetupFileBdd As String, ByVal stListIndice As String)


        ' Arguments are forwarded in the same order the callback expects.
        FormCallbacks.ImportSecurityIndiceThread(oStatutImport, iTempo, bCheckInternet, bInternetOpen, stSetupFileBdd, stListIndice)

    End Sub

#End Region

    ''' <summary>
    ''' Fonction de fermeture des formulaires holder
    ''' </summary>
    Public Shared Sub F_Main_Close_HolderForms()

        ' Closing forms must happen on the UI thread. Invoke waits until the callback has
        ' finished.
        SharedContext.MainForm.Invoke(CallbackHub.StepCallback)

    End Sub

    ''' <summary>
    ''' Vérifier si une formulaire est ouvert
    ''' </summary>
    Public Shared Function F_Main_Ctrl_IfFormOpen(ByVal stFormName As String) As IntPtr

        Return CallbackHub.Ctrl_IfFormOpen(stFormName)

    End Function

    ''' <summary>
    ''' Retourne l'objet form ouvert
    ''' </summary>
    Public Shared Function F_Main_Get_FormOpen(ByVal oHandle As IntPtr) As Form

        ' Same name as the check above, but this overload takes a handle and returns the form
        ' itself.
        Dim oF_Return As Form = CallbackHub.Ctrl_IfFormOpen(oHandle)

        Return oF_Return

    End Function

    Public Shared Function F_Main_Get_AllFormOpen() As Form()

        Dim oLstF_return() As Form

        oLstF_return = CallbackHub.GetAllFormOpen()

        Return oLstF_return

    End Function

    Public Shared Function F_Main_Get_OASetting() As String()

        Dim stLanguage As String = String.Empty
        Dim stCurrencyDefault As String = String.Empty

        ' Both strings are filled only if the callback assigns them by reference. Otherwise they
        ' stay empty.
        CallbackHub.TextPairCallback.Invoke(stLanguage, stCurrencyDefault, False)

        ' Fixed order for callers: index 0 is the language, index 1 the default currency.
        Dim stReturn() As String = {stLanguage, stCurrencyDefault}

        Return stReturn

    End Function

    ''' <summary>The key of the main plug-in shown (029: whose printing profiles and title a print takes).</summary>
    Public Shared Function Get_SelectedBookmark() As String
        Return GesFineBdd.BddMod.stPluginMainSelected
    End Function

    ''' <summary>The reference currency (029: the currency the portfolio is valued in).</summary>
    Public Shared Function Get_ReferentialCurrencyAccount() As String
        Return GesFineBdd.BddMod.Get_CurrencyRefIso()
    End Function

End Class
