Imports System.Globalization
Imports GesFineBdd
Imports GesFineMsg
Imports GesFineClass
Imports GesFineIcon

Public Class F_CurM

    Public Sub Handler_F_CurM()

        Try

            ' Handlers are attached only while the form is not yet created, so calling this after
            ' creation adds no second handler.
            If Not Me.Created Then

                'Pour toutes les zones date de type ComboBox
                AddHandler Me.TSC_Ref.SelectedIndexChanged, AddressOf TSC_Ref_SelectedIndexChanged

                AddHandler L_Currency.Click, AddressOf L_Click
                AddHandler L_Currency.MouseHover, AddressOf L_MouseHover

                'Pour le gestionnaire contextuel de la ListView
                AddHandler LV_Currency.RetrieveVirtualItem, AddressOf LV_Currency_RetrieveVirtualItem
                AddHandler LV_Currency.ItemActivate, AddressOf LV_Currency_ItemActivate

                'Redimensionnement du tableau dans le cas ou la taille de la fenetre parente change
                AddHandler LV_Currency.SizeChanged, AddressOf LV_Currency_SizeChanged

            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, sGesFine, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try


    End Sub

    Public Function Translate_F_CurM(ByVal oF_CurM As F_CurM) As Boolean

        Dim bReturn As Boolean

        Try

            oF_CurM.L_Currency.Text = oRM.GetString("Currency")

            'Pour toutes les zones date de type ComboBox
            Get_DateLastReferenceUseCombo(oF_CurM.TSC_Ref.ComboBox, ImportType.Currency, GetXml_KeyInteger(XmlDocReference, _cKeyDate, sGesFine), bGlobalInProgress)

            With Me.LV_Currency

                .Columns(0).Text = oRM.GetString("Currency")
                .Columns(1).Text = oRM.GetString(cKeyDate)
                .Columns(2).Text = oRM.GetString(cKeyValue)
                .Columns(3).Text = oRM.GetString(cKeyPercent)

                ' The last column is a filler that takes the spare width, so it has no header.
                .Columns(4).Text = String.Empty

            End With
            bReturn = True

        Catch ex As Exception
            ' Errors are not shown here; the caller only sees False.
            bReturn = False
        End Try

        Return bReturn

    End Function

    Public Function Presentation_F_CurM(ByVal oF_CurM As F_CurM) As Boolean

        Dim bReturn As Boolean

        Try

            oF_CurM.Font = oFontMain
            Set_ScalePanel(oF_CurM, oF_CurM.Controls, Nothing)

            oF_CurM.L_Currency.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))

            oF_CurM.Panel_Currency.BackColor = ColorBackCurrency
            oF_CurM.Split_Currency.Panel2.BackColor = ColorBack
            oF_CurM.LV_Currency.BackColor = ColorBack

            oF_CurM.L_Currency.ForeColor = ColorTextTitle
            oF_CurM.LV_Currency.ForeColor = ColorText
            oF_CurM.LV_Currency.SmallImageList = oIcon.ImageList_growth

            oF_CurM.TSC_Ref.BackColor = SystemColors.Control
            oF_CurM.TSC_Ref.ForeColor = ColorTextControl

            'Redimensionnement du tableau qui s'ajuste à la taille de la sous fenetre Dashboard
            If oF_CurM.IsHandleCreated Then LV_Currency_SizeChanged(Nothing, Nothing)

            bReturn = True

        Catch ex As Exception
            bReturn = False
        End Try

        Return bReturn

    End Function

    Private Sub L_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        Try

            If Me.Parent.Parent IsNot Nothing Then

                'Charge l'écran principal des devises
                Select_PluginMain(sIdentifiantCurrency, True, Nothing)

            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, sGesFine, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    Private Sub L_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs)
        'Mouse pointeur sur le libellé
        If Split_Currency.Panel1.Cursor <> Cursors.NoMove2D Then L_Currency.Cursor = Cursors.Hand
    End Sub

    Private Sub LV_Currency_RetrieveVirtualItem(ByVal sender As Object, ByVal e As System.Windows.Forms.RetrieveVirtualItemEventArgs)

        Dim oColor As Color

        Try

            'Chargement de la ligne par la DataSource
            If oDataSetMain.Tables(_cTableCurrencyVirtual) IsNot Nothing AndAlso oDataSetMain.Tables(_cTableCurrencyVirtual).Rows.Count > e.ItemIndex Then

                'Bind sur le Devise
                Dim oRowCurrency As DataRow = oDataSetMain.Tables(_cTableCurrencyVirtual).Rows(e.ItemIndex)

                'Icône
                Dim sInic As String = String.Empty
                ' The percent is stored as text, so CDec parses it back under the current culture.
                ' Its sign picks the icon and the colour.
                Select Case CDec(oRowCurrency.Item(_cFieldPercent))

                    Case Is > 0
                        sInic = _cIconCreditSmall
                        oColor = ColorTextCredit

                    Case Is = 0
                        sInic = _cIconEqualSmall
                        oColor = ColorTextZero

                    Case Is < 0
                        sInic = _cIconDebitSmall
                        oColor = ColorTextDebit

                End Select

                'Recherche de l'icône dans la collection
                If LV_Currency.SmallImageList.Images IsNot Nothing Then

                    ' IndexOfKey returns −1 for an unknown key, which shows the row without an
                    ' icon.
                    Dim iIndex As Integer = LV_Currency.SmallImageList.Images.IndexOfKey(sInic)

                    'Ajout
                    Dim oLVItem As New ListViewItem(oRowCurrency.Item("Currency").ToString, iIndex)
                    oLVItem.SubItems.Add(oRowCurrency.Item(_cFieldDateLast).ToString)
                    oLVItem.SubItems.Add(oRowCurrency.Item(_cFieldReferenceSymbol).ToString)
                    oLVItem.SubItems.Add(oRowCurrency.Item(_cFieldPercent).ToString)
                    oLVItem.SubItems.Add(String.Empty)

                    'Définit quelle partie colorier en fonction de la sélection
                    oLVItem.UseItemStyleForSubItems = False
                    ' These sub-item colours apply only because UseItemStyleForSubItems was
                    ' cleared just above.
                    oLVItem.SubItems(2).ForeColor = ColorTextValue

                    oLVItem.SubItems(3).ForeColor = oColor

                    e.Item = oLVItem

                Else
                    ' An empty item also stands in when the image list has no images.
                    e.Item = New ListViewItem()
                End If

            Else
                ' VirtualMode needs an item for every requested index, so an empty one stands in
                ' when the table is missing or the index is past its last row.
                e.Item = New ListViewItem()
            End If

        Catch ex As Exception
            'Sans affichage du message d'erreur car il est appelé plusieurs fois par seconde
        End Try

    End Sub

    ''' <summary>
    ''' The focused item's text is split on "/". Element 1 follows cKeyIdentifiantSearch and element
    ''' 0 follows cKeyNameSearch in the search string.
    ''' </summary>
    Private Sub LV_Currency_ItemActivate(ByVal sender As Object, ByVal e As System.EventArgs)

        'Récupére la Devise à charger
        Dim sIdentCurrency As String() = CType(sender, ListView).FocusedItem.Text.Split("/"c)

        'Charge l'écran principal des devises
        Select_PluginMain(sIdentifiantCurrency, True, cKeyIdentifiantSearch & sIdentCurrency(1) & cKeyNameSearch & sIdentCurrency(0))

    End Sub

    Private Sub TSC_Ref_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        'Sauvegarde index dans le XML selon le numéro de paramétrage D1, D2 ... N
        'Seulement si ce n'est pas une maj non utilisateur
        If Not bGlobalInProgress Then

            ' The index is saved under _cKeyDate before reloading. Selection changes made while
            ' bGlobalInProgress is set neither save nor reload.
            SetXml_KeyValue(_cKeyDate, Me.TSC_Ref.SelectedIndex, sGesFine)

            Load_ListViewItem()

        End If

    End Sub

    Private Sub LV_Currency_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        Try

            If Not bLoadingGesFine Then

                ' A Nothing sender marks a direct call, which resizes even while bGlobalInProgress
                ' is set. The flag then blocks the SizeChanged events raised by the column changes
                ' below.
                If Not bGlobalInProgress OrElse sender Is Nothing Then

                    'Pour éviter les retaillages en boucle
                    bGlobalInProgress = True

                    Me.LV_Currency.SuspendLayout()
                    Me.LV_Currency.BeginUpdate()

                    'Remet tous les en-tetes à leur dimension par défaut
                    Set_ColumnWidthFromHeader(Me.LVCol_Currency)
                    Set_ColumnWidthFromHeader(Me.LVCol_Date)
                    Set_ColumnWidthFromHeader(Me.LVCol_Value)
                    Set_ColumnWidthFromHeader(Me.LVCol_Percent)

                    'Met toute la place à l'intitulé de la devise
                    Dim iSizeNotAutoscale As Integer = CInt(Me.LV_Currency.Width) - Me.LVCol_Currency.Width - Me.LVCol_Date.Width - Me.LVCol_Value.Width - Me.LVCol_Percent.Width - 1

                    'Si scroll bar dans 'Listview'
                    'Cas ou le 'virtual size' en dimension, ainsi que le haut de la ToolStrip dépasse la hauteur de l'écran
                    Dim bScroll As Boolean
                    ' The estimated list height decides the scrollbar. With 20 rows, a line height
                    ' of 18 and GetSize_Height of 72, (20 + 2) × 18 + 72 = 468 is compared with
                    ' the screen height.
                    If ((Me.LV_Currency.VirtualListSize + 2) * PluginDashboardHeightLineScale + GetSize_Height) > oSystem.TailleEcran.Height Then bScroll = True

                    'Si le 'scroll vertical' est actif
                    If iSizeNotAutoscale < -1 Then

                        ' The filler column normally takes the remainder: with a list 276 wide and
                        ' header-sized columns of 60, 40, 40 and 45, it gets 276 − 185 − 1 = 90. A
                        ' remainder below −1 means the columns are wider than the list, so the
                        ' filler gets nothing and the currency column takes what is left.
                        iSizeNotAutoscale = 0

                        'Calcul de la dimension réélle
                        Dim iSizeColumn As Integer = CInt(Me.LV_Currency.Width) - Me.LVCol_Date.Width - Me.LVCol_Value.Width - Me.LVCol_Percent.Width - 1

                        Me.LVCol_Currency.AutoResize(ColumnHeaderAutoResizeStyle.None)

                        'On applique le 'scroll vertical'
                        If bScroll Then iSizeColumn = iSizeColumn - 20

                        'Cas d'une fenetre avec 'scroll vertical' avec une trop petite dimension de largeur
                        If iSizeColumn < PluginDashboardWidthMinScale Then
                            ' Below the minimum width, the currency column is held at the minimum
                            ' and scrolling is enabled so the rest can be reached.
                            Me.LVCol_Currency.Width = PluginDashboardWidthMinScale
                            bScroll = True
                        Else
                            Me.LVCol_Currency.Width = iSizeColumn
                        End If

                    End If

                    'Sauf intitulé on redimensionne avec dimension de base		
                    Me.LVCol_Last.Width = iSizeNotAutoscale

                    'Le 'scroll' est actif sur le LV, mise à jour en redemandant le 'VirtualListSize'
                    Me.LV_Currency.Scrollable = bScroll

                    Me.LV_Currency.EndUpdate()
                    Me.LV_Currency.ResumeLayout()

                    'Mise à jour de l'affichage de manière unitaire, sans passer par cette procedure
                    Dim iWidthComboBox As Integer = Me.TSC_Ref.ComboBox.DropDownWidth
                    'Width de TSC_Ref.ComboBox
                    Me.TSC_Ref.ComboBox.Width = Me.Tool_Cur.Width - 4

                    'Provoque le 'SizeChanged' de TSC_Ref.ComboBox si besoin avec 'DropDownWidth'
                    Me.Tool_Cur.PerformLayout()

                    ' DropDownWidth is captured before the width change and written back after
                    ' layout, so resizing the combo leaves the drop-down list width as it was.
                    Me.TSC_Ref.ComboBox.DropDownWidth = iWidthComboBox

                    'Retourne au programme appelant que le traitement est terminé
                    bGlobalInProgress = False

                End If

            End If

        Catch ex As Exception

            ' This is cleared here too, so a failed resize does not block later ones.
            bGlobalInProgress = False
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, sGesFine, MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try

    End Sub

    Private Sub Load_ListViewItem()

        Try

            ' Loading is skipped while the form is being disposed or before it is created.
            If Not Me.Disposing AndAlso Not Me.IsDisposed AndAlso Me.Created Then

                'Pour éviter les rechargements durant le changement d'index
                bGlobalInProgress = True

                'Charge la Devise de référence d'affichage
                Dim sDateFilter As String = String.Concat(_cSqlVariableRefDay, FormatDate_DateToBdd(Date.Today), _cSqlOrderByDescSymbol)
                LoadTableBddInTableDts(sTableCurrencyRef, sDateFilter, oConnection, oDataSetMain, Nothing)

                ' Rows.Find on the reference table below needs this key, and setting it throws if
                ' two rows share a symbol.
                oDataSetMain.Tables(sTableCurrencyRef).PrimaryKey = New DataColumn() {oDataSetMain.Tables(sTableCurrencyRef).Columns(cKeySymbol)}

                'Devise principale de référence chargée
                Dim sSymbolRef As String = Run_FunctionStaticFromPlugin(System.IO.Path.Combine(oPlugin.Info.DirectoryPath, sAssembly_Currency), cModule_Currency, cFunction_Symbol, Nothing).ToString

                'Chargement de la table principale
                If sSymbolRef <> String.Empty Then

                    Dim oRowCurrencyRef As DataRow = oDataSetMain.Tables(sTableCurrencyRef).Rows.Find(sSymbolRef)

                    If oRowCurrencyRef IsNot Nothing Then

                        Dim dDateFilterMaxRef As Date = FormatDate_BddToDate(oRowCurrencyRef.Item(_cFieldDateMax).ToString)

                        'Table virtuelle et suppression complete si existant
                        If oDataSetMain.Tables(_cTableCurrencyVirtual) IsNot Nothing Then
                            ' DataTableCollection.Add throws on a name already present, so the
                            ' previous virtual table is dropped before it is recreated.
                            oDataSetMain.Tables.Remove(_cTableCurrencyVirtual)
                        End If

                        're-création à chaque lancement

                        oDataSetMain.Tables.Add(_cTableCurrencyVirtual)

                        ' The column order here must match the object array added for each
                        ' currency and the columns read in LV_Currency_RetrieveVirtualItem.
                        oDataSetMain.Tables(_cTableCurrencyVirtual).Columns.Add("Currency", GetType(String))
                        oDataSetMain.Tables(_cTableCurrencyVirtual).Columns.Add(_cFieldDateLast, GetType(String))
                        oDataSetMain.Tables(_cTableCurrencyVirtual).Columns.Add(_cFieldReferenceSymbol, GetType(String))
                        oDataSetMain.Tables(_cTableCurrencyVirtual).Columns.Add(_cFieldPercent, GetType(String))

                        'Ajout dans le 'ListView' de la devise étrangère suivante
                        Dim iItemIndex As Integer = 0
                        For Each oRowCurrencyMain As DataRow In oDataSetMain.Tables(sTableCurrencyRef).Rows

                            'Charge le symbole d'une autre devise
                            Dim sSymbolOther As String = oRowCurrencyMain.Item(cKeySymbol).ToString

                            ' The comparison ignores case, so the reference currency never appears
                            ' in its own list.
                            If String.Compare(sSymbolOther, sSymbolRef, True) <> 0 Then

                                'Calcule dans les valeurs de la devise de reference
                                Dim dDateFilterMaxOther As Date = FormatDate_BddToDate(oRowCurrencyMain.Item(_cFieldDateMax).ToString)

                                Dim dDateFilterMaxPeriod As Date
                                ' The period date is the earlier of the two latest dates, so both
                                ' currencies can have a value on it.
                                If Date.Compare(dDateFilterMaxOther, dDateFilterMaxRef) < 0 Then dDateFilterMaxPeriod = dDateFilterMaxOther Else dDateFilterMaxPeriod = dDateFilterMaxRef

                                'Calcul jusqu'à, la veille si le 'dDateFilterMax' n'est un jour ouvrable
                                dDateFilterMaxPeriod = Get_DateLastWorkingDay(dDateFilterMaxPeriod, CultureInfo.CurrentCulture, WorkingDayType.BankOpen)

                                'Mesure de l'écart en jour et non en % de différence
                                Dim dDateFilterMaxGap As Date
                                ' Index 1 measures the change from the working day before the last
                                ' reference use. Every other index measures it from the working
                                ' day before the period date.
                                Select Case TSC_Ref.SelectedIndex
                                    Case 1

                                        'Cas 'D0 jour non ouvrable'
                                        '----> Date la plus proche avec la 'devise' recherchée par rapport à la 'devise' de référence
                                        '----> Date la plus proche avec la '<> du jour' par rapport à la 'devise' recherchée

                                        'Calcul à partir de la date de maj
                                        Dim dDateReferenceUse As Date = Get_DateLastReferenceUse()

                                        'La date la plus récente 
                                        dDateFilterMaxGap = Get_DateLastWorkingDay(dDateReferenceUse.AddDays(-1), CultureInfo.CurrentCulture, WorkingDayType.BankOpen)

                                    Case Else

                                        'Cas 'D0 standard' et 'D0 non ouvrable'
                                        '----> Date la plus proche avec la '<> du jour' par rapport à la 'devise' recherchée

                                        'Calcul à partir de la veille du passé la plus proche par rapport à la date de calcul( ou 'current')
                                        dDateFilterMaxGap = Get_DateLastWorkingDay(dDateFilterMaxPeriod.AddDays(-1), CultureInfo.CurrentCulture, WorkingDayType.BankOpen)

                                End Select

                                'Calcul des valeurs
                                Dim sSqlCurrencyValue As String = _cSqlSymbol & sSymbolRef & _cSqlAndDifferentSymbol & sSymbolOther & _cSqlGroupAndDate & FormatDate_DateToBdd(dDateFilterMaxPeriod) & _cSqlOrDate & FormatDate_DateToBdd(dDateFilterMaxGap) & _cSqlClassicEnd

                                ' The value table is removed once its four values are read, so
                                ' each currency loads into a fresh table.
                                LoadTableBddInTableDts(sTableCurrencyValue, sSqlCurrencyValue, oConnection, oDataSetMain, Nothing)

                                ' Rows.Find below needs the composite key of symbol and date. The
                                ' key is set after each load because the table is removed and
                                ' recreated for every currency.
                                oDataSetMain.Tables(sTableCurrencyValue).PrimaryKey = New DataColumn() {oDataSetMain.Tables(sTableCurrencyValue).Columns(cKeySymbol), oDataSetMain.Tables(sTableCurrencyValue).Columns(_cFieldDate)}

                                'Dans le cas d'une plage de calcul
                                Dim oRowCurrencyValueOther As DataRow = oDataSetMain.Tables(sTableCurrencyValue).Rows.Find(New Object() {sSymbolRef, dDateFilterMaxPeriod})
                                Dim dValueOther As Decimal
                                If oRowCurrencyValueOther IsNot Nothing Then dValueOther = CDec(oRowCurrencyValueOther.Item(_cFieldValue)) Else dValueOther = 0

                                Dim oRowCurrencyValueRef As DataRow = oDataSetMain.Tables(sTableCurrencyValue).Rows.Find(New Object() {sSymbolOther, dDateFilterMaxPeriod})
                                Dim dValueRef As Decimal
                                If oRowCurrencyValueRef IsNot Nothing Then dValueRef = CDec(oRowCurrencyValueRef.Item(_cFieldValue)) Else dValueRef = 0

                                'Dans le cas d'une plage de calcul
                                Dim oRowCurrencyValueOtherGap As DataRow = oDataSetMain.Tables(sTableCurrencyValue).Rows.Find(New Object() {sSymbolRef, dDateFilterMaxGap})
                                Dim dValueOtherGap As Decimal
                                If oRowCurrencyValueOtherGap IsNot Nothing Then dValueOtherGap = CDec(oRowCurrencyValueOtherGap.Item(_cFieldValue)) Else dValueOtherGap = 0

                                Dim oRowCurrencyValueRefGap As DataRow = oDataSetMain.Tables(sTableCurrencyValue).Rows.Find(New Object() {sSymbolOther, dDateFilterMaxGap})
                                Dim dValueRefGap As Decimal
                                If oRowCurrencyValueRefGap IsNot Nothing Then dValueRefGap = CDec(oRowCurrencyValueRefGap.Item(_cFieldValue)) Else dValueRefGap = 0

                                'Suppression de la table invalidant les données (sera de toute façon rechargée)
                                oDataSetMain.Tables.Remove(sTableCurrencyValue)

                                ' Any of the four lookups that found no row leaves a 0. A currency
                                ' without data on both dates is therefore skipped rather than
                                ' divided by zero, and iItemIndex counts only the rows actually
                                ' added.
                                If dValueRef <> 0 AndAlso dValueOther <> 0 AndAlso dValueRefGap <> 0 AndAlso dValueOtherGap <> 0 Then

                                    ' The rate shown is the other currency's value divided by the
                                    ' reference currency's value, because dValueRef was read from
                                    ' the sSymbolOther row. The change is (rate − gap rate) × 100
                                    ' / gap rate, rounded to two places. For example, 1.10 against
                                    ' 1.08 gives 1.85, which the "+#;-#;#" format shows as "+2".
                                    Dim dPercent As Decimal = (dValueRef / dValueOther) - (dValueRefGap / dValueOtherGap)

                                    'Ajoute la Devise etrangère dans la table virtuelle
                                    oDataSetMain.Tables(_cTableCurrencyVirtual).Rows.Add(New Object() {sSymbolRef & cKeySlash & sSymbolOther, dDateFilterMaxPeriod.ToShortDateString, FormatNumber_DigitDisplay(dValueRef / dValueOther, NbDecimalDigitSignificant(dValueRef / dValueOther, GetXml_KeyInteger(XmlDocReference, _cKeyValue, String.Empty))), Math.Round((dPercent * 100) / (dValueRefGap / dValueOtherGap), 2).ToString("+0;-0;0")})

                                    iItemIndex += 1

                                End If

                            End If

                        Next
                        oDataSetMain.Tables(_cTableCurrencyVirtual).AcceptChanges()

                        'Affiche le nombre de Devise
                        Me.LV_Currency.VirtualListSize = iItemIndex

                        'Hauteur totale avec marge base 
                        If ((iItemIndex + 2) * PluginDashboardHeightLineScale) + GetSize_Height > oSystem.TailleEcran.Height Then

                            'Hauteur totale de l'écran
                            Me.Parent.Height = Me.Parent.Parent.Height - PluginDashboardMarginScale - 16

                        Else

                            'Calcul la dimension à ajouter ou à retirer à la hauteur principale de l'écran
                            'Ajoute deux fois la hauteur pour le padding de haut et padding de bas
                            Me.Parent.Height = ((iItemIndex + 2) * PluginDashboardHeightLineScale) + GetSize_Height
                        End If

                    Else
                        ' When no row matches the reference symbol, the list is emptied and the
                        ' panel falls back to its default height plus the toolbar.
                        Me.LV_Currency.VirtualListSize = 0
                        Me.Parent.Height = PluginDashboardHeightDefaultScale + Me.Tool_Cur.Height
                    End If

                Else
                    ' The same fallback applies when the reference symbol is empty.
                    Me.LV_Currency.VirtualListSize = 0
                    Me.Parent.Height = PluginDashboardHeightDefaultScale + Me.Tool_Cur.Height
                End If

                'Remove intermediare virtual table
                oDataSetMain.Tables.Remove(sTableCurrencyRef)

                'Retour au bon fonctionnement du programme
                bGlobalInProgress = False

                'Force l'affichage des modifications
                LV_Currency_SizeChanged(Nothing, Nothing)
                ' A virtual list repaints through RetrieveVirtualItem, so invalidating makes it
                ' read the rebuilt table.
                Me.LV_Currency.Invalidate()

                'Le Listview doit être rafraichi s'il se trouve dans FlowLayoutPanel
                If TypeOf (Me.Parent.Parent) Is FlowLayoutPanel Then
                    Run_SubStaticFromPlugin(System.IO.Path.Combine(oPlugin.Info.DirectoryPath, GFExeName), GFForPluginClass, FC_DASHBOARD_AJUSTSIZE, New Object() {CType(Me.Parent.Parent, FlowLayoutPanel)})
                End If

            End If

        Catch ex As Exception

            ' The flag must be cleared on failure, or selection changes and resizes would stay
            ' blocked.
            bGlobalInProgress = False
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, sGesFine, MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try

    End Sub

    ''' <summary>
    ''' This height is used both for the scrollbar test and for the panel height, which keeps the
    ''' two consistent. For example, a head height of 30, a splitter of 1, a toolbar of 25 and 16
    ''' give 72.
    ''' </summary>
    Private Function GetSize_Height() As Integer
        'Hauteur totale de la commande
        Return PluginDashboardHeightHeadScale + Me.Split_Currency.SplitterWidth + Me.Tool_Cur.Height + 16
    End Function

    Public Delegate Sub Translate_F_CurMDelegateHandler(ByVal oF_CurM As F_CurM)
    ''' <summary>
    ''' A Boolean function is bound to a Sub delegate, so its result is discarded when it is called
    ''' through the delegate.
    ''' </summary>
    Public Translate_F_CurMDelegate As New Translate_F_CurMDelegateHandler(AddressOf Translate_F_CurM)

    Public Delegate Sub Presentation_F_CurMDelegateHandler(ByVal oF_CurM As F_CurM)
    Public Presentation_F_CurMDelegate As New Presentation_F_CurMDelegateHandler(AddressOf Presentation_F_CurM)

    Public Delegate Sub Get_CurrencyListviewDelegateHandler()
    Public Get_CurrencyListviewDelegate As New Get_CurrencyListviewDelegateHandler(AddressOf Load_ListViewItem)

End Class
