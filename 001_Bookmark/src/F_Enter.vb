' A modal dialog either picks a bookmark from a combo (Add) or edits the text of a given one
' (Modify), along with its notes, and returns the result through the caller's ByRef argument. The
' caller sets eFormType and oHandleParent, then calls Add or Modify. Each of these attaches
' handlers, applies labels and scaling, sizes the form and blocks on ShowDialog. OK copies the
' controls into the working bookmark and encrypts non-empty notes. Cancel, or an error in OK,
' resets it to Nothing, and the caller receives that value once the dialog closes.
Imports GesFineBdd
Imports GesFineBdd.BddMod
Imports System.Windows.Forms
Imports System.Drawing
Imports GesFineClass

Public Class F_Enter

#Region "Déclaration variable"
    Private iWidth As Integer
    Private iHeight As Integer
    ''' <summary>
    ''' Working copy of the bookmark. It is copied back to the caller's ByRef argument after
    ''' ShowDialog returns, so whatever OK, Cancel or the combo leave here becomes the result.
    ''' </summary>
    Private strBookMarkSelected As BddMod.Bookmark
    Private oTVBookmarkSelected As TreeView
    Public oHandleParent As IntPtr
    ''' <summary>
    ''' The caller sets this before Add or Modify, which never set it themselves. It picks the
    ''' window title and which control OK reads the text from.
    ''' </summary>
    Public eFormType As FormType

#End Region

#Region "Procédure publique"
    Public Sub Add(ByVal oTVBookmarkSelected As TreeView, ByRef strBookMarkSelected As BddMod.Bookmark)
        Try
            Me.strBookMarkSelected = strBookMarkSelected
            Me.oTVBookmarkSelected = oTVBookmarkSelected

            ' Handlers must be attached before ShowDialog, or Load and Shown would fire unhandled.
            Call AddHandlerControl() : Call Set_ControlLanguageMain(Me)
            Call Set_ScaleVariableMain(Me) 'Chargement de l'affichage

            ' In Add mode the text comes from the combo, so the plain text box is hidden.
            TB_Enter.Visible = False

            ' Fills the combo from the bookmark table for the selected bookmark's plugin key.
            ' Form_Closed removes that table from the shared dataset again.
            Call BddMod.Get_BookmarkCombo(Me.oTVBookmarkSelected, CB_Combo, TableNameBookmark, Me.strBookMarkSelected.stKeyPlugin, 0, True, BookmarkVariable.bGlobalInProgress) 'Combo
            ' iWidth and iHeight are only meaningful after Set_ScaleVariableMain has run.
            Me.Size = New Size(iWidth, iHeight)
            Me.TopMost = True 'Force la fenêtre au premier plan pour se synchroniser avec les autres fenêtres Gesfine de type TopMost
            Me.ShowDialog() 'Affiche le formulaire
            strBookMarkSelected = Me.strBookMarkSelected 'Renvoie le bookmark

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, MsgError, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Public Sub Modify(ByRef strBookMarkSelected As BddMod.Bookmark)
        Try
            Me.strBookMarkSelected = strBookMarkSelected

            Call AddHandlerControl() : Call Set_ControlLanguageMain(Me)
            Call Set_ScaleVariableMain(Me) 'Chargement de l'affichage

            CB_Combo.Visible = False
            TB_Enter.Text = Me.strBookMarkSelected.stText
            TB_Notes.Text = Me.strBookMarkSelected.stNotesDecrypted

            Me.Size = New Size(iWidth, iHeight)
            Me.TopMost = True
            Me.ShowDialog() 'Affiche le formulaire
            strBookMarkSelected = Me.strBookMarkSelected 'Renvoie le bookmark

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, MsgError, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
#End Region

#Region "Procédure privée"
    Private Sub AddHandlerControl()
        Try
            ' Handlers are attached only while the form is not yet created.
            If Not Me.Created Then
                AddHandler Me.Load, AddressOf Form_Load
                AddHandler Me.Shown, AddressOf Form_Shown
                AddHandler Me.FormClosing, AddressOf Form_Closing
                AddHandler Me.FormClosed, AddressOf Form_Closed
                AddHandler OK.Click, AddressOf ButtonOK_Click
                AddHandler Cancel.Click, AddressOf ButtonCancel_Click
                AddHandler CB_Combo.SelectedIndexChanged, AddressOf Change_Combo
                AddHandler CB_Combo.KeyDown, AddressOf ComboBox_KeyDown
                AddHandler TB_Enter.KeyPress, AddressOf TextBox_KeyPress
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, MsgError, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Only Add and Modify set a title; any other eFormType leaves it unchanged. Exceptions are
    ''' swallowed and reported only as False, which callers ignore.
    ''' </summary>
    Private Function Set_ControlLanguageMain(ByVal sender As F_Enter) As Boolean
        Try
            Select Case Me.eFormType 'Libellés
                Case FormType.Add
                    sender.Text = BddMod.oRM.GetString("Enter_INSERT")
                Case FormType.Modify
                    sender.Text = BddMod.oRM.GetString("Enter_UPDATE")
            End Select

            sender.L_Notes.Text = BddMod.oRM.GetString("Enter_Notes")
            sender.OK.Text = vbCr & BddMod.oRM.GetString("Save") 'Boutons OK / Annuler
            sender.Cancel.Text = vbCr & BddMod.oRM.GetString("Cancel")
            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Function Set_ScaleVariableMain(ByVal Sender As F_Enter) As Boolean
        Try
            Sender.Icon = oIconLogoGesFine
            Sender.Font = oFontMain

            Call BddMod.Set_ScalePanel(Sender, Sender.Controls, Nothing)
            ' Passes the 360 by 220 base size together with iWidth and iHeight, from which Add and
            ' Modify later size the form.
            Call BddMod.Set_ScaleVariableForm(Sender, 360, 220, iWidth, iHeight) 'Variables de basse résolution
            Sender.CB_Combo.Font = New Drawing.Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, Drawing.FontStyle.Bold))
            ' Caps typed bookmark text at 60 characters.
            Sender.CB_Combo.MaxLength = 60
            Sender.TB_Enter.Font = New Drawing.Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, Drawing.FontStyle.Bold))

            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function
#End Region

#Region "Evènement de la fenêtre"

    Private Sub Form_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' The minimum equals the scaled starting size, so the window can only be enlarged.
            Me.MinimumSize = New Size(iWidth, iHeight) 'Taille minimum de la fenêtre
            HelpProvider.HelpNamespace = GetXml_KeyString(XmlDocReference, "Bookmark", String.Empty) 'Chargement du fichier d'aide
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, MsgError, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub Form_Shown(ByVal sender As Object, ByVal e As System.EventArgs)
        ' TopMost is dropped as soon as the form is shown, so it only wins the first display.
        Me.TopMost = False
    End Sub

    Private Sub Form_Closing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        ' Called with True while closing and again with False in Form_Closed, both times with the
        ' parent handle.
        Call BddMod.CloseFormTopMost(sender, oHandleParent, True)
    End Sub

    Private Sub Form_Closed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)
        Call BddMod.CloseFormTopMost(sender, oHandleParent, False)
        ' Both checks are needed because the dataset or the table may be absent. Removal keeps the
        ' combo's table from staying in the shared dataset after the dialog.
        If BddMod.oDataSetMain IsNot Nothing _
        AndAlso BddMod.oDataSetMain.Tables(TableNameBookmark) IsNot Nothing Then
            BddMod.oDataSetMain.Tables.Remove(TableNameBookmark) 'on Supprime le dataset du datagrid
        End If
    End Sub

    ''' <summary>
    ''' In Add mode the trimmed combo text is written back so the combo shows it; for example "
    ''' Work " becomes "Work". The id comes from SelectedValue, which CInt turns into 0 when it is
    ''' Nothing.
    ''' </summary>
    Private Sub ButtonOK_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Select Case Me.eFormType
                Case FormType.Add
                    strBookMarkSelected.stText = CB_Combo.Text.Trim
                    CB_Combo.Text = strBookMarkSelected.stText
                    strBookMarkSelected.iIdBookmark = CInt(CB_Combo.SelectedValue)
                Case FormType.Modify
                    strBookMarkSelected.stText = TB_Enter.Text.Trim
            End Select

            strBookMarkSelected.stNotesDecrypted = TB_Notes.Text.Trim
            If strBookMarkSelected.stNotesDecrypted <> String.Empty Then
                ' The key is built by Get_StringId from 0 and the bookmark's holder id, so the
                ' holder id must already be set. Empty notes store an empty cipher instead of
                ' being encrypted.
                Dim oEncryptData As New EncryptData(Get_StringId(0, Integer.MaxValue), Get_StringId(strBookMarkSelected.iIdHolder, Integer.MaxValue))
                strBookMarkSelected.stNotesCrypted = oEncryptData.EncryptData(strBookMarkSelected.stNotesDecrypted)
            Else
                strBookMarkSelected.stNotesCrypted = String.Empty
            End If
            Me.Close()

        Catch ex As Exception
            ' Close is never reached here, so the form stays open while the caller's result is
            ' already Nothing.
            strBookMarkSelected = Nothing 'Aucun bookmark est renvoyé
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, MsgError, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub ButtonCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Cancel discards all edits; the caller receives Nothing.
            strBookMarkSelected = Nothing 'Aucun bookmark est renvoyé
            Me.Close()
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, MsgError, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub Change_Combo(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Runs only in Add mode when no global operation is in progress and the plugin node
            ' exists. The child node is looked up by the selected id as a string: a SelectedValue
            ' of 12 looks up key "12". Its Tag replaces the whole working bookmark, so id, holder
            ' and notes come from the tree.
            If BookmarkVariable.bGlobalInProgress = False _
            AndAlso Me.eFormType = FormType.Add _
            AndAlso oTVBookmarkSelected.Nodes(strBookMarkSelected.stKeyPlugin) IsNot Nothing Then
                If oTVBookmarkSelected.Nodes(strBookMarkSelected.stKeyPlugin).Nodes(CInt(CB_Combo.SelectedValue).ToString) IsNot Nothing Then
                    Me.strBookMarkSelected = CType(oTVBookmarkSelected.Nodes(strBookMarkSelected.stKeyPlugin).Nodes(CInt(CB_Combo.SelectedValue).ToString).Tag, BddMod.Bookmark)
                    TB_Notes.Text = Me.strBookMarkSelected.stNotesDecrypted
                End If
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, MsgError, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub ComboBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        ' Enter in the combo is handed to BddMod.CB_KeyEnterToTab.
        Call BddMod.CB_KeyEnterToTab(e)
    End Sub

    Private Sub TextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Enter in the text box is handled the same way through BddMod.TB_KeyEnterToTab.
        Call BddMod.TB_KeyEnterToTab(e)
    End Sub

#End Region

End Class
