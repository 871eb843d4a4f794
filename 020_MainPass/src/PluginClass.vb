Imports PluginUIInterface
Imports System.Windows.Forms
''' <summary>
''' Host-facing plugin form. It embeds one F_PassM that fills its client area and forwards host
''' calls to it.
''' </summary>
Public Class PluginClass : Implements IPlugin

    ''' <summary>
    ''' Nothing until ReturnPlugin first runs, so every host entry point checks it before use.
    ''' </summary>
    Private oPass As F_PassM

    ' Description : Procédure permettant de charger la page de son plugin
    Private Sub Get_TabPage()

        'Si pas de colonne pour ce plugin, en créer une par défaut
        Dim stXPathSearch As String = GesFineBdd.BddMod.Get_PathXmlSearch() 'Initialise la chaîne de recherche XPath utilisée dans le document Xml
        ' Creates the column-display key with an empty value when it is missing, so the reads
        ' below find it.
        If GesFineBdd.BddMod.XmlDocReference.SelectSingleNode(String.Format(stXPathSearch, StringTable.ap(789110447), StringTable.ap(789106035))) Is Nothing Then GesFineBdd.BddMod.SetXml_KeyValue(StringTable.ap(789106035), String.Empty, StringTable.ap(789110447)) 'Créer la clef si pas trouver dans le document Xml

        'Créer le Userform Plugin et configurer ses propriétés
        oPass = New F_PassM
        ' Layout is suspended while the child is added and docked. ResumeLayout(False) skips the
        ' immediate layout pass.
        Me.SuspendLayout()

        'Changer les propriétés du UserControl du Plugin
        oPass.TopLevel = False
        oPass.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        Me.Controls.Add(oPass)
        oPass.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ResumeLayout(False)

        'Configurer l'affichage des colonnes de la DataGridView (0=Invisible, 1=Visible)
        ColumnDefault.Pass = GesFineBdd.BddMod.DGV_Reset_DisplayColumn(oPass.Dgv_Main.Columns, oPass.TxtBx_ID.Index) 'Réinitialiser les valeurs d'affichage des colonnes, dans le cas ou aucune n'est actuellement enregistrer
        ' If the stored value does not match the grid's column count, it is overwritten with the
        ' defaults computed above.
        If GesFineBdd.BddMod.DGV_Ctrl_DisplayColumn(oPass.Dgv_Main.Columns.Count, GesFineBdd.BddMod.GetXml_KeyString(GesFineBdd.BddMod.XmlDocReference, StringTable.ap(789106035), StringTable.ap(789110447))) = False Then GesFineBdd.BddMod.SetXml_KeyValue(StringTable.ap(789106035), ColumnDefault.Pass, StringTable.ap(789110447)) 'Créer et appliquer des valeurs par défaut lors d'erreur dans les valeurs du document Xml
        ' Reads the key again so that a default written just above is the one applied.
        GesFineBdd.BddMod.DGV_Apply_DisplayColumn(oPass.Dgv_Main.Columns, GesFineBdd.BddMod.GetXml_KeyString(GesFineBdd.BddMod.XmlDocReference, StringTable.ap(789106035), StringTable.ap(789110447)), PassVariable.bGlobalInProgress) 'Appliquer les choix d'affichage des colonnes sauvegardés dans le document Xml

        'Instantiations et configuration du UserControl
        oPass.Handler_F_PassM()
        oPass.Translate_F_PassM(oPass)
        oPass.Presentation_F_PassM(oPass)
        oPass.HelpProvider.HelpNamespace = GesFineBdd.BddMod.GetXml_KeyString(GesFineBdd.BddMod.XmlDocReference, StringTable.ap(789110462), String.Empty)

        ' A form with TopLevel False stays hidden until it is shown explicitly.
        oPass.Show()

        'Propriétés du plugin utilisé
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.ControlBox = False
        Me.ShowInTaskbar = False
        Me.TopLevel = False
        Me.Visible = True 'Rendre le formulaire visible

    End Sub


    ' Retourner le plugin
    Public Function ReturnPlugin() As System.Windows.Forms.Form Implements PluginUIInterface.IPlugin.ReturnPlugin
        ' The form is built on the first call only. Later calls return the same instance without
        ' rebuilding it.
        If oPass Is Nothing Then Get_TabPage()
        Return Me
    End Function

    ' Permet de charger les données
    Public Sub LoadDataAll(ByVal oRefreshType As Integer) Implements PluginUIInterface.IPlugin.LoadDataAll
        ' Invoke runs the load on the form's UI thread and waits for it to finish. It throws when
        ' there is no window handle, which is why the handle and disposal checks come first. Calls
        ' made before ReturnPlugin or after disposal do nothing.
        If oPass IsNot Nothing AndAlso oPass.IsHandleCreated = True AndAlso oPass.Disposing = False AndAlso oPass.IsDisposed = False Then
            ' Any integer is cast to RefreshType without a range check.
            oPass.Invoke(oPass.LoadMainDelegate, CType(oRefreshType, GesFineBdd.BddMod.RefreshType))
        End If
    End Sub

    ' Permet de charger les données
    Public Sub LoadData1(ByVal oRefreshType As Integer) Implements PluginUIInterface.IPlugin.LoadData1
        If oPass IsNot Nothing AndAlso oPass.IsHandleCreated = True AndAlso oPass.Disposing = False AndAlso oPass.IsDisposed = False Then
            oPass.Invoke(oPass.LoadMainDelegate, CType(oRefreshType, GesFineBdd.BddMod.RefreshType))
        End If
    End Sub

    ' Permet de charger les données
    Public Sub LoadData2(ByVal oRefreshType As Integer) Implements PluginUIInterface.IPlugin.LoadData2
        If oPass IsNot Nothing AndAlso oPass.IsHandleCreated = True AndAlso oPass.Disposing = False AndAlso oPass.IsDisposed = False Then
            oPass.Invoke(oPass.LoadMainDelegate, CType(oRefreshType, GesFineBdd.BddMod.RefreshType))
        End If
    End Sub

    ' Permet de charger les données
    Public Sub LoadDataNo(ByVal oRefreshType As Integer) Implements PluginUIInterface.IPlugin.LoadDataNo
    End Sub

    ' Permet d'appliquer la traduction au changement de langue
    Public Sub ReloadUserInterface() Implements PluginUIInterface.IPlugin.ReloadUserInterface
        If oPass IsNot Nothing AndAlso oPass.IsHandleCreated = True AndAlso oPass.Disposing = False AndAlso oPass.IsDisposed = False Then
            ' Translation runs before presentation, in the same order as in Get_TabPage.
            oPass.Invoke(oPass.Translate_F_PassMDelegate, oPass)
            oPass.Invoke(oPass.Presentation_F_PassMDelegate, oPass)
        End If
    End Sub

    ' Permet d'appliquer la date du jour
    Public Sub ReloadDateToday() Implements PluginUIInterface.IPlugin.ReloadDateToday
        'Rien à faire ici
    End Sub

    ' Effectuer un nettoyage de la sélection de données en cours
    Public Sub ResetData() Implements PluginUIInterface.IPlugin.ResetData
        If oPass IsNot Nothing AndAlso oPass.IsHandleCreated = True AndAlso oPass.Disposing = False AndAlso oPass.IsDisposed = False Then
            ' Sender and event arguments are passed as Nothing, so the click handler must not rely
            ' on them.
            oPass.Invoke(oPass.Btn_Pass_Erase_ClickDelegate, Nothing, Nothing)
        End If
    End Sub

    ' Défini les paramètres à utiliser
    Public Sub ApplyParameters(ByVal stParameters As String) Implements PluginUIInterface.IPlugin.ApplyParameters
        Try
            'Appliquer un traitement que si un 'oPass' est affecter
            If oPass IsNot Nothing AndAlso oPass.IsHandleCreated = True AndAlso oPass.Disposing = False AndAlso oPass.IsDisposed = False AndAlso stParameters <> Nothing AndAlso stParameters <> String.Empty AndAlso stParameters <> String.Empty Then

                'Parcourir les paramètres récupérés pour en extraire le Plugin et ses paramètres
                Dim stParameter() As String = stParameters.Split(CChar(";")) 'Extraire les différentes paramètres
                For Each stKey As String In stParameter
                    ' Each entry has the form "name|index/key=value,key=value", and entries are
                    ' separated by ";". For example, "a|0/k=5,q=x;b|1/k=2" gives two entries.
                    Dim stParamPlugin() As String = stKey.Split(CChar("/")) 'Extraire le plugin concerné

                    'Si le paramètre est bien pour ce plugin, alors l'utiliser
                    Dim stSection() As String = stParamPlugin(0).Trim.Split(CChar("|")) 'Récupérer le nom du plugin et l'index de "SubMainPlugin" le concernant
                    ' Entries for another plugin, and entries with no part after "/", are ignored
                    ' without error.
                    If stSection(0).Trim = StringTable.ap(789110447) AndAlso stParamPlugin.Length > 1 Then
                        Dim stArgPlugin() As String = stParamPlugin(1).Trim.Split(CChar(",")) 'Séparer les différentes arguments dans le cas où il y en aurait plusieurs

                        'Utiliser les différents paramètres
                        For Each stArg As String In stArgPlugin
                            ' A value containing "=" is cut at its second "=", and a value
                            ' containing "," was already split apart above. Arguments without "="
                            ' are ignored.
                            Dim stParam() As String = stArg.Split(CChar("="))
                            If stParam.Length > 1 Then
                                'Appliquer des paramètres en fonction de chaque "Key"
                                Select Case stParam(0).Trim

                                    Case StringTable.ap(789106145)
                                        ' CInt throws on a non-numeric value and the Catch shows
                                        ' it. Arguments already applied stay applied, and later
                                        ' ones are dropped.
                                        PassSetting.iKind = CInt(stParam(1).Trim)

                                    'Si un ID est envoyé, alors on l'applique à la zone de texte de la fenêtre
                                    Case StringTable.ap(789106165)
                                        ' The flag is True only during the text assignment. If the
                                        ' assignment throws, the Catch clears it.
                                        PassVariable.bGlobalInProgress = True
                                        oPass.TxtBx_GlobalSearch.Text = CStr(stParam(1).Trim)
                                        PassVariable.bGlobalInProgress = False

                                End Select
                            End If
                        Next
                    End If
                Next
            End If

        Catch ex As Exception
            ' Clears the flag so an exception raised while the search text was being set cannot
            ' leave it True.
            PassVariable.bGlobalInProgress = False
            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StringTable.ap(789110447), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ' Retourner les paramètres de la colonne recherchée
    Public Function ReturnParametersSelected() As String Implements PluginUIInterface.IPlugin.ReturnParametersSelected
        If oPass IsNot Nothing AndAlso oPass.IsHandleCreated = True AndAlso oPass.Disposing = False AndAlso oPass.IsDisposed = False Then
            'Définir ici les différents paramètres permettant de retrouver l'élément parent
            Return StringTable.ap(789105158) & CStr(CInt(oPass.Cb_Pass_Kind.ComboBox.SelectedValue)) & _
                         StringTable.ap(789105179) & oPass.TxtBx_GlobalSearch.Text
        Else
            Return String.Empty
        End If
    End Function

    ' Retourner les paramètres à sauvegarder de la colonne au cours d'un changement de colonne
    Public Function ReturnParametersSaved(ByVal iIndexOfSubPlugin As Integer) As String Implements PluginUIInterface.IPlugin.ReturnParametersSaved
        'Si on doit sauvegarder une valeur, la retourner ici
        Return String.Empty
    End Function

    ' Appliquer les paramètres sauvegardés pour la colonne
    Public Sub DefineParametersSaved(ByVal iIndexOfSubPlugin As Integer, ByVal stParameters As String) Implements PluginUIInterface.IPlugin.DefineParametersSaved
        'Appliquer un paramètre ici si necessaire à la colonne
    End Sub

    ' Retourner la donnée sélectionnée
    Public Function ReturnSelectedItem() As Object Implements PluginUIInterface.IPlugin.ReturnSelectedItem
        If oPass IsNot Nothing AndAlso oPass.IsHandleCreated = True AndAlso oPass.Disposing = False AndAlso oPass.IsDisposed = False Then
            Return GesFineBdd.BddMod.DGV_Get_DataRowSelected(oPass.Dgv_Main, StringTable.ap(789106445), 0)
        End If
        Return Nothing
    End Function

    ' Retourner l'ID Coché
    Public Function ReturnCheckedItem(ByRef stReturnDataInLevelChecked As String) As Object Implements PluginUIInterface.IPlugin.ReturnCheckedItem
        Return Nothing
    End Function

    ' Retourner toutes les données retournées
    Public Function ReturnAllItems() As Object Implements PluginUIInterface.IPlugin.ReturnAllItems
        If oPass IsNot Nothing AndAlso oPass.IsHandleCreated = True AndAlso oPass.Disposing = False AndAlso oPass.IsDisposed = False Then
            ' Returns every row of the dataset table, regardless of which row is selected in the
            ' grid.
            Return GesFineBdd.BddMod.oDataSetMain.Tables(StringTable.ap(789106321)).Rows
        End If
        Return Nothing
    End Function

    ' Retourner le controlleur de la donnée retournée
    Public Function ReturnControlOfItems() As Object Implements PluginUIInterface.IPlugin.ReturnControlOfItems
        If oPass IsNot Nothing AndAlso oPass.IsHandleCreated = True AndAlso oPass.Disposing = False AndAlso oPass.IsDisposed = False Then
            Return oPass.Dgv_Main
        End If
        Return Nothing
    End Function

    ' Retourner les noms des colonnes dépendante du plugin
    Public Function ReturnNamesOfFormsDependingHolder() As String Implements PluginUIInterface.IPlugin.ReturnNamesOfFormsDependingHolder
        Return StringTable.ap(789105194)
    End Function

    ' Retourner l'index et le nom du sous-plugin
    Public Function ReturnIndexAndDisplayNamesOfSubPlugin() As String Implements PluginUIInterface.IPlugin.ReturnIndexAndDisplayNamesOfSubPlugin
        Return String.Empty
    End Function

    ' Sélectionner le sous-plugin
    Public Sub SelectSubMainPlugin(ByVal iIndexOfSubPlugin As Integer) Implements PluginUIInterface.IPlugin.SelectSubMainPlugin
        Return
    End Sub

    ' Retourner le rangement
    Public Function ReturnRanking() As String Implements PluginUIInterface.IPlugin.ReturnRanking
        Return StringTable.ap(789105206)
    End Function

    'Retourne le plugin à sélectionner au chargement
    Public Function ReturnPluginSelectToShow() As String Implements PluginUIInterface.IPlugin.ReturnPluginSelectToShow
        Return StringTable.ap(789106836)
    End Function

    ' Retourner si le mode de sélection multiple doit être activé ou non
    Public Function ReturnMultiModeTicking() As Boolean Implements PluginUIInterface.IPlugin.ReturnMultiModeTicking
        Return False
    End Function

    ' Appliquer les modes de sélection multiple et simple
    Public Sub ApplyMultiModeTicking(ByVal oMultiOrSingleMode As Integer, ByVal oParameter As Object) Implements PluginUIInterface.IPlugin.ApplyMultiModeTicking
        'Rien à faire ici
    End Sub

    ' Retourner la liste des tables associées
    Public Function ReturnTablesBddAssociated() As String Implements PluginUIInterface.IPlugin.ReturnTablesBddAssociated
        Return StringTable.ap(789105261)
    End Function

    ' Ouverture de formulaire n°1
    Public Function OpenForm1(ByVal oOpeningType As Object, ByVal oHandleParent As System.IntPtr, ByVal Arg() As Object) As Object Implements PluginUIInterface.IPlugin.OpenForm1
        Dim oAssocie As GesFineBdd.BddMod.LoginPass
        Try
            'Permet d'ouvrir la fenêtre d'ajout, de modification ou d'affichage d'un enregistrement
            If Arg.Length = 1 Then
                Dim oFormPass As New F_Pass

                'Affecter les paramètres de la classe pour la fenetre associee
                oFormPass.eFormType = CType(oOpeningType, GesFineBdd.BddMod.FormType)
                oFormPass.oHandleParent = oHandleParent
                ' An argument that is not a LoginPass throws InvalidCastException, which the Catch
                ' shows.
                oAssocie = CType(Arg(0), GesFineBdd.BddMod.LoginPass)

                'Ajouter un enregistrement spécifié de la colonne associé
                Select Case oFormPass.eFormType
                    Case GesFineBdd.BddMod.FormType.Add 'Ajout
                        ' oPass is Nothing here until ReturnPlugin has run.
                        oFormPass.Add(oPass, oAssocie)

                    Case GesFineBdd.BddMod.FormType.Modify 'Modification
                        oFormPass.Modify(oPass, oAssocie)
                End Select
                ' Returns the same LoginPass object that was passed in.
                Return oAssocie
            End If
            Return Nothing

        Catch ex As Exception
            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StringTable.ap(789110447), MessageBoxButtons.OK, MessageBoxIcon.None)
            Return Nothing
        End Try
    End Function

    ' Ouverture de formulaire n°2
    Public Function OpenForm2(ByVal oOpeningType As Object, ByVal oHandleParent As System.IntPtr, ByVal Arg() As Object) As Object Implements PluginUIInterface.IPlugin.OpenForm2
        Return Nothing
    End Function

    ' Ouverture de formulaire n°3
    Public Function OpenForm3(ByVal oOpeningType As Object, ByVal oHandleParent As System.IntPtr, ByVal Arg() As Object) As Object Implements PluginUIInterface.IPlugin.OpenForm3
        Return Nothing
    End Function

    ' Changer le curseur
    Public Sub ChangeCursor(ByVal bExistCursor As Boolean) Implements PluginUIInterface.IPlugin.ChangeCursor
        'Rien à faire ici
    End Sub

    ' Description : Retourner une valeur
    ' Param : iCase, param1,...
    Public Function ReturnValue(Optional ByVal iCase As Integer = 0, Optional ByVal Arg() As Object = Nothing) As Object Implements PluginUIInterface.IPlugin.ReturnValue
        'Rien à faire ici
        Return Nothing
    End Function

    ' Description : Retourner un controlleur
    ' Param : iCase, param1,...
    Public Function ReturnControl(Optional ByVal iCase As Integer = 0) As Object Implements PluginUIInterface.IPlugin.ReturnControl
        'Rien à faire ici
        Return Nothing
    End Function

    ' Retourner les index pour lesquelles la recherche s'applique (Définir 1 au moins pour activer la recherche)
    Public Function ReturnIndexOfColumnsCollectionToApply() As Integer() Implements PluginUIInterface.IPlugin.ReturnIndexOfColumnsCollectionToApply
        ' Column collection index 1 is the only one searched.
        Return New Integer() {1}
    End Function

End Class
