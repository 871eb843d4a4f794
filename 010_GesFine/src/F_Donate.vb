' Shows a modal donation dialog whose three payment pictures all open the same donation page. Open
' runs the steps in order: it posts a status bar entry, attaches the event handlers once, fills
' the localized texts, then applies icon, font and scaling before showing the form. mFormWidth and
' mFormHeight are handed to the scaling helper in SetForm, and Open and FrmLoad then use them as
' the form's size and minimum size. Both closing events pass oHandleParent to CloseFormTopMost.
Imports GesFineBdd
Public Class F_Donate
    '---------------------------------------------------------------------------------------------------
    'DECLARATION DES VARIABLES ET DES CONSTANTES
    '---------------------------------------------------------------------------------------------------
    Private mFormHeight As Integer
    Private mFormWidth As Integer
    ''' <summary>
    ''' Public handle given to CloseFormTopMost on both closing events; this class never assigns it,
    ''' so it holds whatever a caller stored.
    ''' </summary>
    Public oHandleParent As IntPtr
    '---------------------------------------------------------------------------------------------------
    'DECLARATION DES PROCEDURES ET DES FONCTIONS
    '---------------------------------------------------------------------------------------------------
    Public Sub Open()
        ' Setup errors and errors escaping ShowDialog are shown with their stack trace instead of
        ' being thrown to the caller.
        Try
            '------------------------------------------------------------------------
            'AJOUTER AU WINDOWS D'ALERTE 
            '------------------------------------------------------------------------
            BddMod.TSEnter(SharedContext.MainForm, SharedContext.MainForm.StatusBar, BddMod.oRM.GetString("CstBtnDonate"), True)
            '------------------------------------------------------------------------
            'EVENEMENT
            '------------------------------------------------------------------------
            AddHandlerControl()
            '------------------------------------------------------------------------
            'AFFICHAGE DES VALEURS PREDEFINIES ET TRADUCTION DES LIBELLES 
            '------------------------------------------------------------------------
            SetControl(Me)
            ' SetForm must run before the size is set below, because only that call passes the
            ' size fields to the scaling helper.
            SetForm(Me)
            '------------------------------------------------------------------------
            'SI Form_Service EST EN PREMIER PLAN ALORS FORCER AUSSI L'AFFICHAGE DE CETTE FENETRE
            '------------------------------------------------------------------------
            CancelButton.Select()
            Me.Size = New Size(mFormWidth, mFormHeight)
            ' TopMost is set only for the opening; Me_Shown sets it back to False, so the dialog
            ' comes to the front once without staying above other windows.
            Me.TopMost = True
            ' Blocks until the form closes.
            Me.ShowDialog()
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, "ElementErrortObligatoire", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    Private Sub AddHandlerControl()
        Try
            ' Handlers are attached only while the form is not yet created; attaching them a
            ' second time would run each handler twice per event.
            If Not Me.Created Then
                '---------------------------------------------------------------------------------------------------
                'GESTION DES EVENEMENTS DU FORM
                '---------------------------------------------------------------------------------------------------
                AddHandler Me.Load, AddressOf FrmLoad
                AddHandler Me.Shown, AddressOf Me_Shown
                AddHandler Me.FormClosing, AddressOf Me_Deplacement
                AddHandler Me.FormClosed, AddressOf Me_Fermer
                '---------------------------------------------------------------------------------------------------
                'GESTION DES EVENEMENTS DES CONTROLES
                '---------------------------------------------------------------------------------------------------
                AddHandler CancelButton.Click, AddressOf BTNFermer_Click
                AddHandler PaypalPicture.Click, AddressOf PB_Paypal_Click
                ' MouseMove rather than MouseEnter, so the hand cursor is set again on every move
                ' over the picture; MouseLeave restores the default.
                AddHandler PaypalPicture.MouseMove, AddressOf PB_Paypal_Enter
                AddHandler PaypalPicture.MouseLeave, AddressOf PB_Paypal_Leave
                AddHandler VisaPicture.Click, AddressOf PB_Visa_Click
                AddHandler VisaPicture.MouseMove, AddressOf PB_Visa_Enter
                AddHandler VisaPicture.MouseLeave, AddressOf PB_Visa_Leave
                AddHandler MasterCardPicture.Click, AddressOf PB_MasterCard_Click
                AddHandler MasterCardPicture.MouseMove, AddressOf PB_MasterCard_Enter
                AddHandler MasterCardPicture.MouseLeave, AddressOf PB_MasterCard_Leave
            End If
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, "ElementErrortObligatoire", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    ''' <summary>
    ''' An exception stops at the failing step and returns False, which Open ignores, so any text
    ''' after that step keeps its previous value.
    ''' </summary>
    Private Function SetControl(ByVal F As F_Donate) As Boolean
        Try
            '--------------------
            'TEXTE
            '--------------------
            F.Text = BddMod.oRM.GetString("CstBtnDonate")
            F.DonateText.Text = BddMod.oRM.GetString("STR_Donate")
            ' A new ToolTip is created on each call. Only PaypalPicture gets a tip, and it stays
            ' visible for 10000 ms, that is 10 seconds.
            Dim oToolTip As New ToolTip
            oToolTip.AutoPopDelay = 10000
            oToolTip.SetToolTip(F.PaypalPicture, BddMod.oRM.GetString("STR_PayPal"))
            ' The leading "&" makes the first character of the localized text the button's Alt
            ' access key.
            F.CancelButton.Text = "&" + BddMod.oRM.GetString("CstBtnClose")
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Like SetControl, this returns False on error and Open ignores the result.
    ''' </summary>
    Private Function SetForm(ByVal F As F_Donate) As Boolean
        Try
            F.Icon = BddMod.oIconLogoGesFine
            F.Font = BddMod.oFontMain
            BddMod.Set_ScalePanel(F, F.Controls, Nothing)
            ' 560 and 460 are passed together with the two size fields. Open then uses those
            ' fields as the form size and FrmLoad uses them as the minimum size.
            BddMod.Set_ScaleVariableForm(F, 560, 460, mFormWidth, mFormHeight)
            ' Builds a bold copy of the main font that keeps its name and size.
            F.DonateText.Font = New Font(BddMod.oFontMain.Name, BddMod.oFontMain.Size, BddMod.Set_FontStyleAddOnly(BddMod.oFontMain.Style, FontStyle.Bold))
            F.DonateText.ForeColor = GesFineColor.ColorTextControl
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    '---------------------------------------------------------------------------------------------------
    'EVENEMENT DU FORM
    '---------------------------------------------------------------------------------------------------
    Private Sub FrmLoad(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' Minimum size equals the initial size, so the user can enlarge the dialog but not
            ' shrink it below where it opened.
            Me.MinimumSize = New Size(mFormWidth, mFormHeight)
            ' Uses the main form's help file for this dialog.
            Me.HelpProviderComponent.HelpNamespace = SharedContext.MainForm.HelpSupport.HelpNamespace
            BddMod.TSReset(SharedContext.MainForm, SharedContext.MainForm.StatusBar, True)
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, "ElementErrortObligatoire", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    Private Sub Me_Shown(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.TopMost = False
    End Sub
    ''' <summary>
    ''' Runs on FormClosing despite its name; Me_Fermer calls the same helper on FormClosed, and the
    ''' last argument (True here, False there) tells the two phases apart.
    ''' </summary>
    Private Sub Me_Deplacement(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        '------------------------------------------------------------------------
        'SI LE FORM_SERVICE EST AFFICHEE ALORS FERMER AVEC, SINON COMME UNE FENETRE LAMBDA
        '------------------------------------------------------------------------
        BddMod.CloseFormTopMost(sender, oHandleParent, True)
    End Sub
    Private Sub Me_Fermer(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)
        '------------------------------------------------------------------------
        'SI LE FORM_SERVICE EST AFFICHEE ALORS FERMER AVEC, SINON COMME UNE FENETRE LAMBDA
        '------------------------------------------------------------------------
        BddMod.CloseFormTopMost(sender, oHandleParent, False)
    End Sub
    '---------------------------------------------------------------------------------------------------
    'EVENEMENT DES BOUTONS
    '---------------------------------------------------------------------------------------------------
    Private Sub BTNFermer_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Close raises FormClosing and then FormClosed, so both CloseFormTopMost calls run
            ' from here.
            Me.Close()
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, "ElementErrortObligatoire", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    Private Sub PB_Paypal_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' On error only the message is shown, with an Error icon, unlike the other handlers,
            ' which also show the stack trace.
            Process.Start("https://payment.example/donation")
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message, "ElementErrortObligatoire", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub PB_Paypal_Enter(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Sets the hand cursor while the pointer moves over the picture.
        Cursor.Current = Cursors.Hand
    End Sub
    Private Sub PB_Paypal_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' Opens the same address as the Paypal handler.
    ''' </summary>
    Private Sub PB_Visa_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Process.Start("https://payment.example/donation")
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message, "ElementErrortObligatoire", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub PB_Visa_Enter(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Cursor.Current = Cursors.Hand
    End Sub

    ''' <summary>
    ''' Restores the default cursor when the pointer leaves the picture.
    ''' </summary>
    Private Sub PB_Visa_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' Opens the same address as the other two picture handlers, so every picture leads to one
    ''' page.
    ''' </summary>
    Private Sub PB_MasterCard_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Process.Start("https://payment.example/donation")
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message, "ElementErrortObligatoire", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub PB_MasterCard_Enter(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Cursor.Current = Cursors.Hand
    End Sub
    ''' <summary>
    ''' Restores the default cursor, matching the other two Leave handlers.
    ''' </summary>
    Private Sub PB_MasterCard_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        Cursor.Current = Cursors.Default
    End Sub
End Class
