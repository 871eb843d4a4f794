Imports System.IO

Public Class HolderSelectForm
    'CLASSE DE GESTION DES IDENTIFIANTS - GESFINE AUTHENTIFICATION

#Region " FIELD "
    ''' <summary>
    ''' These are passed to Set_ScaleVariableForm and then used both as the form size and as the
    ''' minimum size at Load.
    ''' </summary>
    Private iWidth As Integer, iHeight As Integer
    ''' <summary>
    ''' stHolderInput holds the name captured at Load and is the baseline for the duplicate check.
    ''' It is refreshed after a save.
    ''' </summary>
    Private OwnerForm As HolderSelectForm2, stHolderInput As String
    ''' <summary>
    ''' oHandleParent is handed to CloseFormTopMost at closing and to the account plugin form.
    ''' eFormType selects the title, the duplicate rollback, and the save branch.
    ''' </summary>
    Public oHandleParent As IntPtr, eFormType As GesFineBdd.BddMod.FormType

#End Region

#Region " METHOD PUBLIC SUB "

    ''' <summary>
    ''' Opens the dialog to create a holder, with the archived checkbox disabled and focus on the
    ''' name.
    ''' </summary>
    Public Sub Add(ByVal oF_HMSelected As HolderSelectForm2)
        'CREER UN IDENTIFIANT
        Try
            GesFineBdd.BddMod.Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, StringTable.ao(414991319)), _
                                StringTable.ao(414991329), StringTable.ao(414991345), _
                                New Object() {GesFineBdd.oRM.GetString(StringTable.ao(414991246)), True})
            'RECUPERER L'OWNER HolderSelectForm2 DE L'IDENTIFIANT
            OwnerForm = oF_HMSelected
            'AJOUTE LES EVENTS HANDLES
            Add_Handles()
            'FORMAT TRANSLATE DATA IN FORM
            Set_TranslateDataInForm(Me)
            'FORMAT FORM DATA ELEMENTS
            Set_FormatDataInForm(Me)
            'FOCUS SUR LA SAISIE DE L'IDENTIFIANT
            HolderTextBox.Select()
            'DEFINIT LA TAILLE DE LA FORM
            Me.Size = New Size(iWidth, iHeight)
            'MODIFICATION DE LA CHECKBOX
            ArchivedCheckBox.Enabled = False
            'FORCE LA FORM AU DESSUS DE LA HolderSelectForm2
            Me.TopMost = True
            'AFFICHER LA FORM
            Me.ShowDialog()

        Catch ex As Exception
            GesFineBdd.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StringTable.ao(414991258), _
                                       MessageBoxButtons.OK, MessageBoxIcon.None)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Opens the dialog to edit the holder selected in the owner's tree, with focus on Cancel.
    ''' </summary>
    Public Sub Modify(ByVal oF_HMSelected As HolderSelectForm2)
        'MODIFIER UN IDENTIFIANT/TITULAIRE
        Dim stPassDecrypt As GesFineClass.EncryptData
        Dim HolderSelected As GesFineBdd.BddMod.Holder

        Try
            'RECUPERER L'OWNER HolderSelectForm2 DE L'IDENTIFIANT
            OwnerForm = oF_HMSelected
            'VERIFIE SI IL Y A UN IDENTIFIANT DANS LA HolderSelectForm2
            If OwnerForm.TV_H.SelectedNode Is Nothing Then
                ' Modify with no selected holder returns without showing anything.
                Exit Sub
            End If
            'FERMER LES PLUGINS APPELE PAR UN MENU "FERMER TOUT" POUR DEBLOCAGE
            GesFineBdd.BddMod.Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, StringTable.ao(414991319)), _
                                StringTable.ao(414991329), StringTable.ao(414991345), _
                                New Object() {GesFineBdd.oRM.GetString(StringTable.ao(414991246)), True})
            'AJOUTE LES EVENTS HANDLES
            Add_Handles()
            'FORMAT TRANSLATE DATA IN FORM
            Set_TranslateDataInForm(Me)
            'FORMAT FORM DATA ELEMENTS
            Set_FormatDataInForm(Me)
            ' The node Tag must be a Holder. Any other value makes the cast throw, and the catch
            ' reports it.
            HolderSelected = CType(OwnerForm.TV_H.SelectedNode.Tag, GesFineBdd.BddMod.Holder)
            ' The name is decrypted with a key built from Get_StringId and the holder's stored
            ' password ciphertext, so the name can only be read together with that exact password
            ' column value.
            stPassDecrypt = New GesFineClass.EncryptData(GesFineBdd.Get_StringId(0, Integer.MaxValue), HolderSelected.stPassCrypted)
            HolderTextBox.Text = stPassDecrypt.DecryptData(HolderSelected.stNameCrypted)
            'MOT DE PASSE
            If HolderSelected.stPassCrypted <> String.Empty Then
                ' A fixed placeholder is shown instead of the real password. OkButton_Click
                ' compares against this same string to keep the stored ciphertext, so both places
                ' must use the same table entry.
                PasswordTextBox.Text = StringTable.ao(414991285)
            Else
                PasswordTextBox.Text = String.Empty
            End If
            'ETAT ARCHIVE
            ArchivedCheckBox.Checked = HolderSelected.bArchived
            'FOCUS SUR LE BOUTON ANNULER
            CancelButton.Select()
            'DEFINIT LA TAILLE DE LA FORM
            Me.Size = New Size(iWidth, iHeight)
            'FORCE LA FORM AU DESSUS DE LA HolderSelectForm2
            Me.TopMost = True
            'AFFICHER LA FORM
            Me.ShowDialog()

        Catch ex As Exception
            GesFineBdd.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StringTable.ao(414991258), _
                                     MessageBoxButtons.OK, MessageBoxIcon.None)
            Exit Sub
        End Try
    End Sub
#End Region

#Region " METHOD PRIVATE SUB "

    Private Sub Add_Handles()
        'AJOUTE LES EVENTS HANDLES
        Try
            ' Handlers are attached only while the form has not been created, so a second Add or
            ' Modify on the same instance does not attach them twice.
            If Me.Created = False Then
                AddHandler Me.Load, AddressOf Me_Load
                AddHandler Me.Shown, AddressOf Me_Shown
                AddHandler Me.FormClosing, AddressOf Me_FormClosing
                AddHandler Me.FormClosed, AddressOf Me_FormClosed
                AddHandler HolderTextBox.Validated, AddressOf HolderTextBox_Validated
                AddHandler DisplayPasswordCheckBox.CheckedChanged, AddressOf DisplayPasswordCheckBox_CheckedChanged
                AddHandler OkButton.Click, AddressOf OkButton_Click
                AddHandler CancelButton.Click, AddressOf CancelButton_Click
                AddHandler HolderTextBox.KeyPress, AddressOf HolderTextBox_KeyPress
                AddHandler PasswordTextBox.KeyPress, AddressOf PasswordTextBox_KeyPress
                AddHandler DisplayPasswordCheckBox.KeyDown, AddressOf DisplayPasswordCheckBox_KeyDown
                AddHandler ArchivedCheckBox.KeyDown, AddressOf ArchivedCheckBox_KeyDown
            End If

        Catch ex As Exception
            GesFineBdd.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StringTable.ao(414991258), _
                                       MessageBoxButtons.OK, MessageBoxIcon.None)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Returns False instead of throwing. Callers ignore the result, so a failed translation leaves
    ''' the designer texts in place.
    ''' </summary>
    Private Function Set_TranslateDataInForm(ByVal oForm As HolderSelectForm) As Boolean
        'TRADUIT LES ELEMENTS DE LA FORM
        Try
            'FORM
            Select Case oForm.eFormType
                Case GesFineBdd.FormType.Add
                    oForm.Text = GesFineBdd.oRM.GetString(StringTable.ao(414991172))
                Case GesFineBdd.FormType.Modify
                    oForm.Text = GesFineBdd.oRM.GetString(StringTable.ao(414991186))
            End Select
            'CONTROLLES
            oForm.HolderLabel.Text = GesFineBdd.oRM.GetString(StringTable.ao(414991221))
            oForm.PasswordLabel.Text = GesFineBdd.oRM.GetString(StringTable.ao(414991111))
            oForm.DisplayPasswordCheckBox.Text = GesFineBdd.oRM.GetString(StringTable.ao(414991123))
            oForm.ArchivedCheckBox.Text = GesFineBdd.oRM.GetString(StringTable.ao(414991158))
            oForm.OkButton.Text = StringTable.ao(414990540) & GesFineBdd.oRM.GetString(StringTable.ao(414990548))
            oForm.CancelButton.Text = StringTable.ao(414990540) & GesFineBdd.oRM.GetString(StringTable.ao(414990565))
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns False instead of throwing, so a failure leaves the remaining formatting steps
    ''' undone.
    ''' </summary>
    Private Function Set_FormatDataInForm(ByVal oForm As HolderSelectForm) As Boolean
        'FORMATE LES ELEMENTS GRAPHIQUE DE LA FORM
        Try
            'FORM
            oForm.Icon = GesFineBdd.BddMod.oIconLogoGesFine
            'FONT
            oForm.Font = GesFineBdd.BddMod.oFontMain
            'REDEFINIT LA DIMENSION DES CONTROLES DU SPLITCONTAINER
            GesFineBdd.BddMod.Set_ScalePanel(oForm, oForm.Controls, Nothing)
            'TAILLE DYNAMIQUE DU FORMULAIRE
            GesFineBdd.BddMod.Set_ScaleVariableForm(oForm, 360, 220, iWidth, iHeight)
            'MET EN GRAS LE NOM DE L'IDENTIFIANT
            oForm.HolderTextBox.Font = New Font(GesFineBdd.BddMod.oFontMain.Name, GesFineBdd.BddMod.oFontMain.Size, GesFineBdd.BddMod.Set_FontStyleAddOnly(GesFineBdd.BddMod.oFontMain.Style, FontStyle.Bold))
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

#End Region

#Region " EVENT "
    Private Sub Me_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        'OnLoad de la HolderSelectForm
        Try
            'VALEUR MINIMALE DU FORMULAIRE COMPTE TENUE DU FONTSIZE DE L'INTERFACE
            Me.MinimumSize = New Size(iWidth, iHeight)
            'DECOCHE LA CAISSE A COCHER 'AFFICHER LE MOT DE PASSE'
            DisplayPasswordCheckBox.Checked = False
            'AFFICHAGE SOUS FORME ETOILE DU MOT DE PASSE
            PasswordTextBox.PasswordChar = "*"c
            ' When UseSystemPasswordChar is True it takes precedence over PasswordChar, so the
            ' system mask is what is shown.
            PasswordTextBox.UseSystemPasswordChar = True
            'RECUPERER LA VALEUR DU NOM DE L'IDENTIFIANT AVANT MODIFICATION
            stHolderInput = HolderTextBox.Text
            'AFFICHE L'AIDE DE LA HolderSelectForm
            Help.HelpNamespace = GesFineBdd.GetXml_KeyString(GesFineBdd.XmlDocReference, StringTable.ao(414990578), String.Empty)
            'APPEL DU PLUGIN A L'OUVERTURE
            GesFineBdd.BddMod.Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, StringTable.ao(414991319)), _
                                StringTable.ao(414991329), StringTable.ao(414990478), _
                                New Object() {True})

        Catch ex As Exception
            GesFineBdd.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StringTable.ao(414991258), _
                                       MessageBoxButtons.OK, MessageBoxIcon.None)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' TopMost is set before ShowDialog and cleared once the form is shown, so the dialog comes to
    ''' the front once without staying above other windows.
    ''' </summary>
    Private Sub Me_Shown(ByVal sender As Object, ByVal e As System.EventArgs)
        'SHOWN FORM
        TopMost = False
    End Sub

    Private Sub Me_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        'FORM ASSEMBLER AVEC UN PARENT CALLER
        GesFineBdd.CloseFormTopMost(sender, oHandleParent, True)
    End Sub

    Private Sub Me_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)
        'FORM ASSEMBLER AVEC UN PARENT CALLER
        GesFineBdd.CloseFormTopMost(sender, oHandleParent, False)
    End Sub

    ''' <summary>
    ''' Rejects a name already used by another holder, comparing decrypted names without case.
    ''' </summary>
    Private Sub HolderTextBox_Validated(ByVal sender As Object, ByVal e As System.EventArgs)
        'CONTROL SI LE NOM DE L'IDENTIFIANT EXISTE DEJA EN MINUSCULE OU MAJUSCULE
        Dim stHolderEncryt As String, BoolSuccess As Boolean, dr As DataRow
        Try
            ' The check runs only when the trimmed name differs, ignoring case, from the name
            ' captured at Load. Re-entering the original name in any case skips it.
            If String.Compare(HolderTextBox.Text.Trim, stHolderInput, True) <> 0 Then
                'CHARGER LES LIGNES DE LA TABLE IDENTIFIANT EN TABLE DATASET
                Dim stSQL As String = StringTable.ao(414990491)
                GesFineBdd.BddMod.LoadTableBddInTableDts(StringTable.ao(414990405), stSQL, GesFineBdd.oConnection, GesFineBdd.oDataSetMain, Nothing)
                'VERIFIE SI L'IDENTIFIANT ENTRE EXISTE
                BoolSuccess = False
                ' Each row is decrypted with its own password column. A row that fails to decrypt
                ' is skipped by the inner catch and never counts as a duplicate.
                For Each dr In GesFineBdd.oDataSetMain.Tables(StringTable.ao(414990405)).Rows
                    'VERIFIE SI L'IDENTIFIANT SAISIE EST DEJA EXISTANT
                    Try
                        'INSTANCE ENCRYPT POUR DECRYPTER LES IDENTIFIANTS
                        Dim EncryptData As New GesFineClass.EncryptData(GesFineBdd.Get_StringId(0, Integer.MaxValue), dr.Item(StringTable.ao(414990420)).ToString)
                        'DECRYPTAGE DE L'IDENTIFIANT
                        stHolderEncryt = EncryptData.DecryptData(dr.Item(StringTable.ao(414990430)).ToString)
                        'VERIFIE SI LE NOM DE L'IDENTIFIANT EST IDENTIQUE EN MINUSCULE OU MAJUSCULE
                        If String.Compare(stHolderEncryt, HolderTextBox.Text.Trim, True) = 0 Then
                            BoolSuccess = True
                            Exit For
                        End If
                    Catch ex As Exception
                    End Try
                Next
                ' The temporary table is removed so the next load under the same name starts
                ' empty.
                GesFineBdd.oDataSetMain.Tables.Remove(StringTable.ao(414990405))
                'MESSAGE D'ERREUR
                If BoolSuccess Then
                    ' On a duplicate, Modify restores the name the dialog opened with and Add
                    ' clears the box.
                    Select Case eFormType
                        Case GesFineBdd.FormType.Modify
                            HolderTextBox.Text = stHolderInput
                        Case GesFineBdd.FormType.Add
                            HolderTextBox.Text = String.Empty
                    End Select
                    'FOCUS DE LA TEXTHOLDER
                    HolderTextBox.Select()
                    ' Focus is set before the message box so that it returns to the name box
                    ' afterwards.
                    GesFineBdd.oMsg.ShowDialog(GesFineBdd.oRM.GetString(StringTable.ao(414990432)), _
                                             GesFineBdd.oRM.GetString(StringTable.ao(414990460)), _
                                             MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End If
        Catch ex As Exception
            GesFineBdd.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StringTable.ao(414991258), _
                                       MessageBoxButtons.OK, MessageBoxIcon.None)
            Exit Sub
        End Try
    End Sub

    Private Sub DisplayPasswordCheckBox_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        'AFFICHE OU CACHE LE MOT DE PASSE
        Try
            If Not DisplayPasswordCheckBox.Checked Then
                PasswordTextBox.PasswordChar = "*"c
                PasswordTextBox.UseSystemPasswordChar = True
            Else
                ' Revealing the password clears the box, so hidden text is never shown in clear.
                ' In Modify mode this drops the placeholder, and OK then saves only what is typed,
                ' or no password if the box is left empty.
                PasswordTextBox.Text = String.Empty
                ' A PasswordChar of Nothing is character 0, which means no masking.
                PasswordTextBox.PasswordChar = Nothing
                PasswordTextBox.UseSystemPasswordChar = False
            End If
        Catch ex As Exception
            GesFineBdd.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StringTable.ao(414991258), _
                                       MessageBoxButtons.OK, MessageBoxIcon.None)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Saves the holder, updates its accounts or creates its lists, refreshes the plugins, and
    ''' closes. An empty trimmed name only shows a warning.
    ''' </summary>
    Private Sub OkButton_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        'BOUTON AJOUTER / MODIFIER ENREGISTREMENT DE L'IDENTIFIANT
        Dim stPassEncrypt As String, stHolderEncryt As String, stSQL As String
        Dim HolderChecked As GesFineBdd.BddMod.Holder, HolderCheckedSelected As GesFineBdd.BddMod.Holder, drHolderChecked As DataRow
        Dim EncryptData As GesFineClass.EncryptData, stParamBy_IdHolder As String, stBoolToSql As String
        Dim NewHolderId As Integer, BoolSuccess As Boolean
        Try
            'VERIFIE SI LA ZONE IDENTIFIANT N'EST PAS VIDE
            If HolderTextBox.Text.Trim <> String.Empty Then
                'FERMER LES PLUGINS APPELE PAR UN MENU "FERMER TOUT" POUR DEBLOCAGE
                GesFineBdd.BddMod.Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, StringTable.ao(414991319)), _
                                    StringTable.ao(414991329), StringTable.ao(414991345), _
                                    New Object() {GesFineBdd.oRM.GetString(StringTable.ao(414991246)), True})
                'CONTROL SI C'EST MODIFICATION DE HOLDER ALORS RECUPERE LE PASSWORD ENCRYPT
                If PasswordTextBox.Text = StringTable.ao(414991285) AndAlso eFormType = GesFineBdd.FormType.Modify Then
                    'RECUPERER LE PASSWORD ENCRYPTE DANS LA FORM TYPE MODIFICATION
                    HolderCheckedSelected = CType(OwnerForm.TV_H.SelectedNode.Tag, GesFineBdd.BddMod.Holder)
                    ' The placeholder is still in place in Modify mode, so the stored password
                    ' ciphertext is reused unchanged and the password is not re-hashed.
                    stPassEncrypt = HolderCheckedSelected.stPassCrypted
                Else
                    ' Typing the placeholder text itself counts as no password, in both modes.
                    If PasswordTextBox.Text <> String.Empty AndAlso PasswordTextBox.Text <> StringTable.ao(414991285) Then
                        'ENCRYPTE PASSWORD
                        stPassEncrypt = GesFineBdd.Get_EncryptPassword(PasswordTextBox.Text)
                    Else
                        stPassEncrypt = String.Empty
                    End If
                End If
                'ENCRYPTE LE NOM DE L'IDENTIFIANT
                EncryptData = New GesFineClass.EncryptData(GesFineBdd.Get_StringId(0, Integer.MaxValue), stPassEncrypt)
                ' The name is encrypted with the password ciphertext chosen above as key material,
                ' so the name and password columns are always written as a pair. A holder without
                ' a password uses String.Empty here.
                stHolderEncryt = EncryptData.EncryptData(HolderTextBox.Text.Trim)
                'STATE ARCHIVE
                stBoolToSql = GesFineBdd.Get_BoolToSQL(ArchivedCheckBox.Checked)
                ' Any other form type skips both branches but still refreshes and closes the
                ' dialog.
                Select Case eFormType
                    Case GesFineBdd.FormType.Modify
                        'MODIFIER L'IDENTIFIANT
                        'RECUPERE L'IDENTIFIANT TYPE DE LA LIGNE SELECTIONNEE
                        HolderChecked = CType(OwnerForm.TV_H.SelectedNode.Tag, GesFineBdd.BddMod.Holder)
                        'UPDATE DES VALEUR DE LA LIGNE IDENTIFIANT
                        If ArchivedCheckBox.Checked = False Then
                            'UPDATE ONLY HOLDER
                            stSQL = StringTable.ao(414990337) & stHolderEncryt & StringTable.ao(414990368) & stPassEncrypt & _
                                    StringTable.ao(414990385) & stBoolToSql & StringTable.ao(414990791) & _
                                    CStr(HolderChecked.iIdHolder) & StringTable.ao(414990812)
                        Else
                            'UPDATE HOLDER WITH HOLDER ARCHIVED
                            HolderSetting.DisplayArchivedHolder = True
                            ' Archiving also turns on the display of archived holders, so the
                            ' edited holder stays visible after the refresh.
                            stSQL = StringTable.ao(414990820) & stHolderEncryt & StringTable.ao(414990368) & stPassEncrypt & _
                                    StringTable.ao(414990385) & stBoolToSql & StringTable.ao(414990791) & _
                                    CStr(HolderChecked.iIdHolder) & StringTable.ao(414990812)
                        End If
                        GesFineBdd.ExecuteSQLNonQuery(stSQL, GesFineBdd.oConnection, True, True, False, Nothing, String.Empty)
                        'CONTROL SI C'EST L'IDENTIFIANT PAR DEFAUT
                        If OwnerForm.TV_H.SelectedNode.Checked Then
                            HolderSetting.HolderDefaultCrypted = stHolderEncryt
                        End If
                        'MODIFIE LES PROPRIETES DES COMPTES
                        stSQL = StringTable.ao(414990722) & CStr(HolderChecked.iIdHolder) & StringTable.ao(414990812)
                        GesFineBdd.LoadTableBddInTableDts(StringTable.ao(414990715), stSQL, GesFineBdd.oConnection, GesFineBdd.oDataSetMain, Nothing)
                        ' For every linked account, the key mixes the holder id, the first 9
                        ' characters of the new name ciphertext, one account column, and the first
                        ' 9 characters of another. For example, id 7 and a ciphertext starting
                        ' with "AbCdEfGhIj" give "7AbCdEfGhI" followed by the account parts. A
                        ' value shorter than 9 characters throws, and the error goes to the outer
                        ' catch after the holder row is already updated.
                        For Each drHolderChecked In GesFineBdd.oDataSetMain.Tables(StringTable.ao(414990715)).Rows
                            'ENCRYPTE NEW COMPTE PROPERTY IF CHANGE HOLDER
                            EncryptData = New GesFineClass.EncryptData(GesFineBdd.Get_StringId(0, Integer.MaxValue), CStr(HolderChecked.iIdHolder) & stHolderEncryt.Substring(0, 9) & _
                                                                       drHolderChecked.Item(StringTable.ao(414990612)).ToString & _
                                                                       drHolderChecked.Item(StringTable.ao(414990623)).ToString.Substring(0, 9))
                            ' The same constant text is encrypted under each account's own key, so
                            ' every account gets a different stored value.
                            stParamBy_IdHolder = EncryptData.EncryptData(StringTable.ao(414990868))
                            'UPDATE COMPTE DATA
                            stSQL = stSQL & Environment.NewLine & StringTable.ao(414990625) & stParamBy_IdHolder & _
                                            StringTable.ao(414992064) & CStr(HolderChecked.iIdHolder) & _
                                            StringTable.ao(414992094) & drHolderChecked.Item(StringTable.ao(414990612)).ToString & _
                                            StringTable.ao(414990812)
                        Next
                        ' The batch still begins with the query that loaded the accounts, followed
                        ' by one update per account. With no linked accounts, only that query
                        ' runs.
                        GesFineBdd.ExecuteSQLNonQuery(stSQL, GesFineBdd.oConnection, True, True, False, Nothing, String.Empty)

                        ' The account table is dropped from the shared DataSet once the batch has
                        ' run.
                        GesFineBdd.oDataSetMain.Tables.Remove(StringTable.ao(414990715))
                    Case GesFineBdd.FormType.Add
                        'CREER UN NOUVEAU IDENTIFIANT
                        'RECUPERER L'ID DE LA NOUVELLE LIGNE AJOUTEE POUR LES PROPERTIES DES COMPTES
                        NewHolderId = GesFineBdd.Get_NbRecordTableNoInDataset(New String() {}, New String() {}, StringTable.ao(414992105), GesFineBdd.oConnection) + 1
                        'REINITIALISE L'IDENTIFIANT PAR DEFAUT DANS LA HolderSelectForm2
                        OwnerForm.Reset_DefaultHolder()
                        'ADD NEW HOLDER
                        stSQL = StringTable.ao(414992125) & CStr(NewHolderId) & StringTable.ao(414992042) & _
                                CStr(GesFineBdd.GetXml_KeyInteger(GesFineBdd.XmlDocReference, StringTable.ao(414992050), String.Empty)) & _
                                StringTable.ao(414992042) & GesFineBdd.Get_BoolToSQL(False) & StringTable.ao(414991951) & _
                                stHolderEncryt & StringTable.ao(414991952) & stPassEncrypt & StringTable.ao(414991962)
                        ' A new holder is always inserted as not archived. This matches the
                        ' archived checkbox being disabled in Add.
                        GesFineBdd.ExecuteSQLNonQuery(stSQL, GesFineBdd.oConnection, True, True, False, Nothing, String.Empty)
                        'DEFINIT LE NOUVEL IDENTIFIANT TEMPORAIRE
                        HolderSetting.HolderDefaultCrypted = stHolderEncryt
                        '***************************
                        'CREER LES LISTES BY HOLDER
                        '***************************
                        'VERIFIE SI MODE ARCHIVED
                        BoolSuccess = CType(GesFineBdd.Run_FunctionStaticFromPlugin(Path.Combine(Path.Combine(My.Application.Info.DirectoryPath, StringTable.ao(414991980)), _
                                        StringTable.ao(414991994)), StringTable.ao(414991890), StringTable.ao(414991918), Nothing), Boolean)
                        'RECUPERE LES LISTES
                        GesFineBdd.Get_ThirdPartyList(BoolSuccess, HolderSetting.IdHolderDefault)
                        ' The per-holder lists use IdHolderDefault, not NewHolderId.
                        GesFineBdd.Get_AddressList(HolderSetting.IdHolderDefault)
                        GesFineBdd.Get_TC_ChequeNoteList(BoolSuccess, HolderSetting.IdHolderDefault)
                        GesFineBdd.Get_TCP_NoteList(BoolSuccess, HolderSetting.IdHolderDefault)
                        GesFineBdd.Get_TSO_NoteList(BoolSuccess, HolderSetting.IdHolderDefault)
                        'RECUPERER L'ID DE LA TABLE UTILISATEUR
                        Dim IdUserAdmin As Integer = GesFineBdd.GetXml_KeyInteger(GesFineBdd.XmlDocReference, StringTable.ao(414992050), String.Empty)
                        ' The end time is today at 00:00 plus one day minus one minute, which
                        ' gives 23:59 today.
                        GesFineBdd.SecurityTSBuild(IdUserAdmin, HolderSetting.IdHolderDefault, StringTable.ao(414992335), StringTable.ao(414992353), _
                                            Date.Today.AddDays(1).AddMinutes(-1), True, False, True, Nothing, True, Nothing, True)
                End Select
                'SELECTIONNE LE NOEUD AVANT LE RESET DE LA HolderSelectForm2
                Dim SelectedNodeTemp As TreeNode
                ' The node is saved because the plugin refresh rebuilds the tree.
                SelectedNodeTemp = OwnerForm.TV_H.SelectedNode
                'MET A JOUR LES TABLES DES PLUGINS
                GesFineBdd.Update_PluginTables(StringTable.ao(414991258), False, GesFineBdd.BddMod.MultiOrSingleMode.Multi)
                'UPDATE DE LA FORM HOLDER MAIN
                GesFineBdd.Update_PluginData(GesFineBdd.BddMod.RefreshType.UpdateMainAllControls, String.Empty)
                'REAFFECTE LE NOEUD SELECTIONNE
                If Not SelectedNodeTemp Is Nothing Then
                    ' The node is looked up again by Name. If no node has that name any more, the
                    ' indexer returns Nothing and the selection is cleared.
                    OwnerForm.TV_H.SelectedNode = OwnerForm.TV_H.Nodes(SelectedNodeTemp.Name)
                End If
                'CACHE LA FORM DURANT LE TRANSFERT DE DONNEES
                stHolderInput = HolderTextBox.Text.Trim
                ' Opacity 0 hides the dialog while the account plugin form opens for a new holder.
                ' The dialog then closes.
                Me.Opacity = 0
                If eFormType = GesFineBdd.FormType.Add Then
                    GesFineBdd.Expand_PluginSelect(StringTable.ao(414992260), True)
                    ' The account form receives this dialog's form type and parent handle.
                    DirectCast(GesFineBdd.Get_Plugin(StringTable.ao(414992260), True), PluginUIInterface.IPlugin).OpenForm1(Me.eFormType, Me.oHandleParent, New Object() {Nothing, False})
                End If
                'FERME LA FORM
                Me.Close()
            Else
                'VERIFIE SI LE NOM DE L'IDENTIFIANT EST RENSEIGNE
                GesFineBdd.oMsg.ShowDialog(GesFineBdd.oRM.GetString(StringTable.ao(414992272)), _
                                             GesFineBdd.oRM.GetString(StringTable.ao(414990460)), _
                                             MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            GesFineBdd.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StringTable.ao(414991258), _
                                       MessageBoxButtons.OK, MessageBoxIcon.None)
            Exit Sub
        End Try
    End Sub

    Private Sub CancelButton_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        'CANCEL
        Try
            Me.Close()
        Catch ex As Exception
            GesFineBdd.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StringTable.ao(414991258), _
                                       MessageBoxButtons.OK, MessageBoxIcon.None)
            Exit Sub
        End Try
    End Sub

    Private Sub HolderTextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        'KEY ENTER TO TAB EN TEXTBOX
        GesFineBdd.TB_KeyEnterToTab(e)
    End Sub

    Private Sub PasswordTextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        'KEY ENTER TO TAB EN TEXTBOX
        GesFineBdd.TB_KeyEnterToTab(e)
    End Sub

    Private Sub DisplayPasswordCheckBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        'KEY ENTER TO TAB EN CHECKBOX
        GesFineBdd.CB_KeyEnterToTab(e)
    End Sub

    Private Sub ArchivedCheckBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        'KEY ENTER TO TAB EN CHECKBOX
        GesFineBdd.CB_KeyEnterToTab(e)
    End Sub

#End Region

End Class
