Imports System.IO
Imports GesFineBdd.BddMod
Imports SelectClassification.ClassificationModule
''' <summary>
''' Modal dialog that lists sub-classifications. Open writes the chosen id back through its ByRef
''' argument, and Cancel returns zero.
''' </summary>
Public Class F_ClassS

    ''' <summary>
    ''' Filled by Set_ScaleVariableForm with 320 by 155 as the base. Stays zero until then, so
    ''' SetDefaultFormInitialization must run before Open sets Size and before Form_Load sets
    ''' MinimumSize.
    ''' </summary>
    Private iWindow As Integer                          ' Valeur de la largeur de fenetre
    Private iHeight As Integer                          ' Valeur de la hauteur de fenetre
    Private oClassification As Classification           ' Pointeur vers la class Classification de la classification du module
    ''' <summary>
    ''' Starts from the caller's value, not zero. Closing with the title bar skips Cmd_Cancel, so
    ''' that value is returned unchanged; only Cancel forces zero.
    ''' </summary>
    Private iCurrentSelectedSubId As Integer            ' Subclassification principale selectionnnée
    ''' <summary>
    ''' Read only by the closing handlers, which pass it to CloseFormTopMost. Assign it before
    ''' calling Open.
    ''' </summary>
    Public oHandleParent As IntPtr                      ' Variable identifiant le formulaire appelant.

    ''' <summary>
    ''' Fonction pour appeler la sélection d'un classement
    ''' </summary>
    ''' <param name="strClassificationSelected">Classement à sélectionner</param>
    ''' <param name="iIdSubClassReturn">Identifiant retournée par le formulaire</param>
    ''' <remarks></remarks>
    Public Sub Open(ByVal strClassificationSelected As Classification, ByRef iIdSubClassReturn As Integer)
        ' Order matters: handlers are attached before ShowDialog, and the size is computed before
        ' it is applied. The result is copied back only after the modal loop ends.
        Try
            '
            ' Selectionne la page de base
            '
            Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, SC_SELECTCLASSLABRARY), SC_CLASSNAME, "bn_change", New Object() {oRM.GetString(""), True})

            ' Recupere la classification recherchée
            oClassification = strClassificationSelected

            ' Initialise les propriétés à partir de Open
            iCurrentSelectedSubId = iIdSubClassReturn

            ' Evènements des controles
            SetCtrlEvent()

            ' Traduction des controles
            SetCtrlTranslation(Me)

            ' Initialisation du formulaire
            SetDefaultFormInitialization(Me)

            ' Chargement de la procedure principale
            Get_SubClassificationCombo(CB_Combo, SC_WORKCODETABLESELECTED, oClassification, ClassificationVariable.bGlobalInProgress)

            ' Positionne la sélection
            Cancel.Select()

            ' Set min size form
            Me.Size = New Size(iWindow, iHeight)

            ' On met l'application en "TOP MOST" 
            Me.TopMost = True

            ' Affiche le formulaire
            Me.ShowDialog()

            ' Retour caractéristique
            iIdSubClassReturn = iCurrentSelectedSubId


        Catch ex As Exception
            ' An error here skips the copy back, so iIdSubClassReturn keeps the value the caller
            ' passed in.
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, SC_MESSAGEBOXTITLE, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Procédure de gestion des évènements des controles
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetCtrlEvent()
        Try

            ' Traitement si le contrôle n'est pas créer
            If Not Me.Created Then

                ' Traitement pour les évènements des controles

                ' Evènements associés au formulaire
                AddHandler Me.Load, AddressOf Form_Load
                ' Form_Shown clears the TopMost flag set in Open, so the dialog is forced to the
                ' front only when it first appears.
                AddHandler Me.Shown, AddressOf Form_Shown
                ' FormClosing always runs before FormClosed, so CloseFormTopMost gets True and
                ' then False on every close.
                AddHandler Me.FormClosing, AddressOf Form_FormClosing
                AddHandler Me.FormClosed, AddressOf Form_FormClosed

                ' Evènements bouton
                AddHandler OK.Click, AddressOf Cmd_Ok
                ' The Created guard stops a second Open on an already created form from attaching
                ' these handlers again, which would make each one fire twice.
                AddHandler Cancel.Click, AddressOf Cmd_Cancel

                ' Evènement clavier  ( ON entre sur le combo )
                AddHandler CB_Combo.KeyDown, AddressOf Form_KeyDown

            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, SC_MESSAGEBOXTITLE, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Procédure permettant de traduire les noms des controles
    ''' </summary>
    ''' <param name="frm">Instance du formulaire pour la traduction" </param>
    ''' <remarks></remarks>
    Private Function SetCtrlTranslation(ByVal frm As F_ClassS) As Boolean
        Try

            '
            ' Traduction des objets graphiques
            '

            'Titre du Formulaire
            frm.Text = oRM.GetString("SC_Titre_Form_Classification_Selection")

            frm.OK.Text = HML_CancelPicture & oRM.GetString("SC_Select_Classification")
            frm.Cancel.Text = HML_CancelPicture & oRM.GetString("BT_Cancel")

            '
            ' Fin de  la traduction
            '
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Procedure permettant d'initialiser les variables et objets lors du Constructeur
    ''' </summary>
    ''' <param name="frm">Instance du formulaire pour la traduction" </param>
    ''' <remarks></remarks>
    Private Function SetDefaultFormInitialization(ByVal frm As F_ClassS) As Boolean
        Try

            'Icone du formulaire (.ico)
            frm.Icon = oIconLogoGesFine

            '
            'Font général 
            '
            frm.Font = oFontMain

            '
            ' Positionnement des controles
            '
            Set_ScalePanel(frm, frm.Controls, Nothing)

            '
            ' Définition de la taille  minimum de la fenetre
            '
            Set_ScaleVariableForm(frm, 320, 155, iWindow, iHeight)

            ' Fin de l'initialisation des variables
            Return True
        Catch ex As Exception
            ' If an error occurs before Set_ScaleVariableForm, iWindow and iHeight stay zero. Open
            ' does not check the returned value.
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Procedure de chargement du formulaire
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try

            ' Set min size form
            Me.MinimumSize = New Size(iWindow, iHeight)

            ' HelpFile
            HelpProvider.HelpNamespace = GetXml_KeyString(XmlDocReference, "HelpPluginDoc", String.Empty)

            '
            ' Selectionne la page de base
            '
            Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, SC_SELECTCLASSLABRARY), SC_CLASSNAME, "bn_show", New Object() {True})

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, SC_MESSAGEBOXTITLE, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Procedure pour mettre la fenetre en "topmost"
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Form_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' On remet le statut de la propriété à  "False"
        Me.TopMost = False
    End Sub

    ''' <summary>
    ''' Procedure de fermeture de la fenetre
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Form_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        ' On remet le statut de la propriété  à  "True"
        CloseFormTopMost(sender, oHandleParent, True)

    End Sub

    ''' <summary>
    ''' Procedure de fermeture de la fenetre
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Form_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)
        Try

            ' On remet le statut de la propriété  "false"
            CloseFormTopMost(sender, oHandleParent, False)

            ' Suppression du datatable afin de le recréer
            If (Not oDataSetMain Is Nothing) AndAlso (Not oDataSetMain.Tables(SC_WORKCODETABLESELECTED) Is Nothing) Then
                ' Tables returns Nothing for a missing name, hence the guard. The table is removed
                ' so Get_SubClassificationCombo can build it again on the next Open.
                oDataSetMain.Tables.Remove(SC_WORKCODETABLESELECTED)
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, SC_MESSAGEBOXTITLE, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Evènement sur le bouton OK
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Cmd_Ok(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' Recuperation du choix de la classification.
            iCurrentSelectedSubId = CInt(CB_Combo.SelectedValue)
            ' Close ends ShowDialog in Open, which then copies iCurrentSelectedSubId back to the
            ' caller.
            Me.Close()
        Catch ex As Exception
            ' If the conversion fails, Close is never reached. The dialog stays open with zero as
            ' the pending result until the user retries or cancels.
            iCurrentSelectedSubId = 0
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, SC_MESSAGEBOXTITLE, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Evènement sur le bouton cancel
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Cmd_Cancel(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' Aucune classification retournée
            iCurrentSelectedSubId = 0
            Me.Close()
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, SC_MESSAGEBOXTITLE, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Procedure de gestion des évènements du clavier
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Form_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        CB_KeyEnterToTab(e)
    End Sub
End Class
