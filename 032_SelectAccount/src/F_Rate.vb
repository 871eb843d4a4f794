#Region " Imports "
Imports System.IO
Imports GesFineBdd.BddMod
#End Region

#Region " F_Rate "
''' <summary>
''' Modal dialog whose only output is the ByRef argument of Open: an adjustment from OK, or Nothing
''' from the other button or an error.
''' </summary>
Public Class F_Rate

#Region " Declaration "
    ''' <summary>
    ''' Used both as the opening size and as the minimum size, so the dialog can grow but never
    ''' shrink below its first size.
    ''' </summary>
    Private iWidth As Integer
    Private iHeight As Integer
    ''' <summary>
    ''' Holds the result while the dialog is open. It starts as the caller's value and is replaced
    ''' by OK or the other button.
    ''' </summary>
    Private oOutputLocal As Object
    ''' <summary>
    ''' oHandleParent is public and never assigned in this class. It holds whatever the caller
    ''' stored before Open, or IntPtr.Zero.
    ''' </summary>
    Public oHandleParent As IntPtr
#End Region

#Region " Public Function "

    ' ================================================================================
    '   Nom :               Open
    '   Description :       Affiche le controle en mode IsDialog
    '   Parametre(s):       Input :, Output: oOutputData
    '   Retour :            [Nothing] '// Si erreur [Object]
    ' ================================================================================
    Public Sub Open(ByRef oOutputData As Object)


        ' If anything fails before ShowDialog, the error is shown and oOutputData is left as the
        ' caller passed it.
        Try
            ' Chargement statique
            Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, "GesFineBdd.dll"), "GesFineBdd.BddMod", "LoadIcon", oRM.GetString("cError"), True)

            ' Definit Variable global de sortie
            oOutputLocal = oOutputData

            ' Association dependance 
            Call Me_CreateEvents()
            ' Set_Language and Set_Font catch their own errors and return False, and Open ignores
            ' that result. A failure inside either leaves the remaining steps of that method
            ' undone while the dialog still opens.
            Call Set_Language(Me)
            Call Set_Font(Me)

            ' Montant minimum et selection de la date
            Me.AmountInput.Minimum = Decimal.Zero
            ' Select is called before the form is shown so the date picker is the active control
            ' on opening.
            Me.DatePicker.Select()

            ' Définit la taille minimum
            Me.Size = New Size(iWidth, iHeight)

            ' Affichage modal
            Me.TopMost = True
            ' ShowDialog blocks until Close runs. If the window is closed any other way,
            ' oOutputLocal still holds the caller's own value, so oOutputData comes back
            ' unchanged.
            Me.ShowDialog()

            'Return de la sortie
            oOutputData = oOutputLocal

        Catch ex As Exception
            Call oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, "cError")
        End Try

    End Sub

#End Region

#Region " Private Function "

    ' ================================================================================
    '   Nom :               Me_CreateEvents
    '   Description :       Creation des evenements associé au form
    '                       !! A ne pas modifier !!
    '   Retour :            Aucun
    ' ================================================================================
    Private Sub Me_CreateEvents()

        Try
            ' Cree une seule instance d'associationn des evenement
            If Me.Created = False Then
                '// Si associé des evenements sur un autre control 
                AddHandler Me.Load, AddressOf Me_Load
                AddHandler Me.Shown, AddressOf Me_Shown
                AddHandler Me.FormClosing, AddressOf Me_FormClosing
                AddHandler Me.FormClosed, AddressOf Me_FormClosed
                '// Des control au Form
                AddHandler OkButton.Click, AddressOf OkButton_Click
                ' None of these handlers uses a Handles clause, so each line here is the only link
                ' between a control and its behaviour. Dropping one silently disables it.
                AddHandler CancelButton.Click, AddressOf CancelButton_Click
                AddHandler RateInput.ValueChanged, AddressOf RateInput_ValueChanged
                AddHandler RateInput.KeyPress, AddressOf RateInput_KeyPress
                AddHandler RateInput.KeyDown, AddressOf RateInput_KeyDown
                AddHandler RateInput.Enter, AddressOf RateInput_Enter
                AddHandler AmountInput.ValueChanged, AddressOf AmountInput_ValueChanged
                AddHandler AmountInput.KeyPress, AddressOf AmountInput_KeyPress
                AddHandler AmountInput.KeyDown, AddressOf AmountInput_KeyDown
                AddHandler AmountInput.Enter, AddressOf AmountInput_Enter
                AddHandler DatePicker.KeyPress, AddressOf DatePicker_KeyPress
            End If

        Catch ex As Exception
            Call oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, "cError")
        End Try


    End Sub

    ' ================================================================================
    '   Nom :               Set_Language
    '   Description :       Applique les language
    '   Parametre(s):       Input : Sender: Object (Form)
    '   Retour :            Boolean
    ' ================================================================================
    Private Function Set_Language(ByVal Sender As F_Rate) As Boolean
        Try
            ' Traduction du Form
            Sender.Text = oRM.GetString("cDialogRate")
            ' Traduction du Control
            Sender.DateLabel.Text = oRM.GetString("cDate")
            Sender.RateLabel.Text = oRM.GetString("cRate")
            Sender.AmountLabel.Text = oRM.GetString("cAmount")
            ' Chr(38) is the ampersand, which makes the first letter of the translated text the
            ' button's Alt shortcut.
            Sender.OkButton.Text = cSep & Chr(38) & oRM.GetString("cOk")
            Sender.CancelButton.Text = cSep & Chr(38) & oRM.GetString("cCancel")

            ' Fin de traduction
            Set_Language = True
        Catch ex As Exception
            ' Errors here are not shown; the only sign is the False result.
            Set_Language = False
        End Try
    End Function

    ' ================================================================================
    '   Nom :               Set_Font
    '   Description :       Applique la police
    '   Parametre(s):       Input : Sender: Object (Form)
    '   Retour :            Boolean
    ' ================================================================================
    Private Function Set_Font(ByVal Sender As F_Rate) As Boolean
        Try
            ' Permet de definir la police générale du control
            Sender.Icon = oIconLogoGesFine
            Sender.Font = oFontMain

            ' Definit la police du form
            Set_ScalePanel(Sender, Sender.Controls, Nothing)
            ' Nothing else in this class assigns iWidth and iHeight. Open sets Size from them and
            ' Me_Load sets MinimumSize from them, both after this call, so it must stay ahead of
            ' both.
            Set_ScaleVariableForm(Sender, 360, 200, iWidth, iHeight)

            ' Defini la bonne taille de police pour tout les control (mise à jour obligatoire)
            Sender.DatePicker.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            Sender.RateInput.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            Sender.AmountInput.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))

            ' Fin de police
            Set_Font = True
        Catch ex As Exception
            ' As in Set_Language, a failure is reported only through the False result.
            Set_Font = False
        End Try
    End Function

#End Region

#Region " Form "

    ' ================================================================================
    '   Nom :               Me_Load
    '   Description :       Evenement sur le form lors du chargement
    '                       Integrer toutes les initialisation de control ici
    '   Retour :            Aucun
    ' ================================================================================
    Private Sub Me_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Taille minimum et aide
            Me.MinimumSize = New Size(iWidth, iHeight)
            Me.Help.HelpNamespace = GetXml_KeyString(XmlDocReference, "Help", String.Empty)

            ' Lancé les messages de bienvenu
            Call Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, "GesFineBdd.dll"), "GesFineBdd.BddMod", "WelcomeMessage", True)

        Catch ex As Exception
            Call oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, "cError")
        End Try
    End Sub

    ' ================================================================================
    '   Nom :               Me_Shown
    '   Description :       Evenement sur le form lors de l'affichage
    '                       Integrer tous les focus sur les form et les controls ici
    '   Retour :            Aucun
    ' ================================================================================
    Private Sub Me_Shown(ByVal sender As Object, ByVal e As System.EventArgs)
        ' TopMost is set just before ShowDialog and cleared here, so the dialog opens above other
        ' windows without staying there.
        Me.TopMost = False
    End Sub

    ' ================================================================================
    '   Nom :               Me_FormClosing
    '   Description :       Evenement sur le form lors de la fermeture
    '   Parametre(s) :      ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs
    '   Retour :            Aucun
    ' ================================================================================
    Private Sub Me_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        ' CloseFormTopMost runs twice per close, with True while closing and with False once
        ' closed, both times with oHandleParent.
        Call CloseFormTopMost(sender, oHandleParent, True)
    End Sub

    ' ================================================================================
    '   Nom :               Me_FormClosed
    '   Description :       Evenement sur le form lors de la fermeture finish
    '   Parametre(s) :      ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs
    '   Retour :            Aucun
    ' ================================================================================
    Private Sub Me_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)
        Call CloseFormTopMost(sender, oHandleParent, False)
    End Sub

#End Region

#Region " Buttons "

    ' ================================================================================
    '   Nom :               OkButton_Click
    '   Description :       Appel sur le bouton ok
    '   Parametre(s) :      ByVal sender As System.Object, ByVal e As System.EventArgs
    '   Retour :            Aucun
    ' ================================================================================
    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim oOutput As RateUpd

        Try
            ' OK is accepted when either the rate or the amount is above zero, so a zero rate with
            ' a positive amount passes. When both are zero, the message is shown, the dialog stays
            ' open and oOutputLocal is not touched.
            If Me.RateInput.Value > Decimal.Zero OrElse Me.AmountInput.Value > Decimal.Zero Then
                ' Valeur pour le montant
                oOutput.dBeginDate = Me.DatePicker.Value.Date
                ' Rate and amount are both handed back even when one of them is zero.
                oOutput.dcAnnualRate = Me.RateInput.Value
                oOutput.dcBeginAmount = Me.AmountInput.Value
                ' This dialog only ever produces the Normal kind.
                oOutput.UpdateKind = UpdateType.Normal

                'Return de la sortie
                oOutputLocal = oOutput

                'Fermeture
                Close()
            Else
                Call oMsg.ShowDialog(oRM.GetString("cBeginAmountERR"), oRM.GetString("cAttention"), MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch ex As Exception
            ' Any failure while building the result hands the caller Nothing, the same as the
            ' other button.
            oOutputLocal = Nothing
            Call oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, "cError")
        End Try
    End Sub

    ' ================================================================================
    '   Nom :               CancelButton_Click
    '   Description :       Appel sur le bouton Cancel
    '   Parametre(s) :      ByVal sender
    '                       ByVal e
    '   Retour :            Aucun
    ' ================================================================================
    Private Sub CancelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Setting Nothing before Close tells the caller that no adjustment was made.
        Try
            'Retour rien
            oOutputLocal = Nothing

            'Fermeture
            Close()
        Catch ex As Exception
            Call oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, "cError")
        End Try
    End Sub

#End Region

#Region " RateInput "

    ' ================================================================================
    '   Nom :               RateInput_ValueChanged
    '   Description :       Evenement sur la valeur num
    '   Parametre(s) :      ByVal sender As Object, ByVal e As System.EventArgs
    '   Retour :            Aucun
    ' ================================================================================
    Private Sub RateInput_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The rate uses fixed values 4 and 2, while the amount at 523 follows the AccountSetting
        ' values.
        Call NUD_Format_Transaction(Me.RateInput, 4, 2, AccountVariable.bGlobalInProgress) 'Utilise que 2 decimale !
    End Sub

    ' ================================================================================
    '   Nom :               RateInput_KeyPress
    '   Description :       Evenement sur la j'enfoncé force un point si le pavé (virgule du pavé)
    '   Parametre(s) :      Sender: As System.Object
    '                       e As System.Windows.Forms.KeyPressEventArgs
    '   Retour :            Aucun
    ' ================================================================================
    Private Sub RateInput_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Call NUD_KeyDecimalSeparator(sender, e)
    End Sub

    ' ================================================================================
    '   Nom :               RateInput_KeyDown
    '   Description :       Evenement sur la j'enfoncé Retour du Chariot (Enter)
    '   Parametre(s) :      Sender: As System.Object
    '                       e As System.Windows.Forms.KeyEventArgs
    '   Retour :            Aucun
    ' ================================================================================
    Private Sub RateInput_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Call NUD_KeyEnterToTab(e)
    End Sub


    ' ================================================================================
    '   Nom :               RateInput_Enter
    '   Description :       Selection le numeric updw
    '   Parametre(s) :      ByVal sender As Object, ByVal e As System.EventArgs
    '   Retour :            Aucun
    ' ================================================================================
    Private Sub RateInput_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Call NUD_Select(Me.RateInput, FormType.Normal)
    End Sub
#End Region

#Region " AmountInput "

    ' ================================================================================
    '   Nom :               AmountInput_ValueChanged
    '   Description :       Meme chose pour le montant
    '   Parametre(s) :      ByVal sender As Object, ByVal e As System.EventArgs
    '   Retour :            Aucun
    ' ================================================================================
    Private Sub AmountInput_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Call NUD_Format_Transaction(Me.AmountInput, AccountSetting.A_NbDecimalMax, AccountSetting.A_NbDecimalDisplay, AccountVariable.bGlobalInProgress)
    End Sub

    ' ================================================================================
    '   Nom :               AmountInput_KeyPress
    '   Description :       Evenement sur la j'enfoncé force un point si le pavé (virgule du pavé)
    '   Parametre(s) :      Sender: As System.Object
    '                       e As System.Windows.Forms.KeyPressEventArgs
    '   Retour :            Aucun
    ' ================================================================================
    Private Sub AmountInput_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Call NUD_KeyDecimalSeparator(sender, e)
    End Sub


    ' ================================================================================
    '   Nom :               AmountInput_KeyDown
    '   Description :       Evenement sur la j'enfoncé Retour du Chariot (Enter)
    '   Parametre(s) :      Sender: As System.Object
    '                       e As System.Windows.Forms.KeyEventArgs
    '   Retour :            Aucun
    ' ================================================================================
    Private Sub AmountInput_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Call NUD_KeyEnterToTab(e)
    End Sub


    ' ================================================================================
    '   Nom :               AmountInput_Enter
    '   Description :       Selection le numeric updw
    '   Parametre(s) :      ByVal sender As Object, ByVal e As System.EventArgs
    '   Retour :            Aucun
    ' ================================================================================
    Private Sub AmountInput_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Call NUD_Select(Me.AmountInput, FormType.Normal)
    End Sub
#End Region

#Region " DatePicker "

    ' ================================================================================
    '   Nom :               DatePicker_KeyPress
    '   Description :       Touche Enter
    '   Parametre(s) :      ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs
    '   Retour :            Aucun
    ' ================================================================================
    Private Sub DatePicker_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' The date picker reacts on KeyPress through TB_KeyEnterToTab, while the numeric fields
        ' use KeyDown through NUD_KeyEnterToTab.
        Call TB_KeyEnterToTab(e)
    End Sub

#End Region

End Class
#End Region
