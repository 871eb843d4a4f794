' Shows a modal dialog where the user picks one marker from a combo box, and returns the chosen id
' through the caller's ByRef argument. Open runs in a fixed order: a plugin call, storing the
' incoming id, wiring handlers, setting the title and button texts, scaling, and filling the combo
' from the tree view. It then blocks in ShowDialog. OK and Cancel overwrite iIdMarkerOpen, and
' Open copies that field back once the dialog closes. Set eInputType and oHandleParent before
' calling Open, because they choose the title, the combo filter flag and the handle passed to
' CloseFormTopMost when the form closes.
Imports GesFineBdd

Public Class MarkerSelectForm2

    '---------------------------------------------------------------------------------------------------
    'Variabili con scope globale a livello di modulo
    '---------------------------------------------------------------------------------------------------
    'define variabili dimensione form
    Dim iFormWidthOrg, iFormHeightOrg As Integer

    'variabili generiche utilizzate direttamente in programma
    Private iIdMarkerOpen As Integer

    ''' <summary>
    ''' Only Pannel and Interpannel are handled in Open and SetLocalization; any other value leaves
    ''' the title unchanged and the combo flag False.
    ''' </summary>
    Public eInputType As BddMod.MarkerType

    ''' <summary>
    ''' Passed to BddMod.CloseFormTopMost by both closing handlers, with True from FormClosing and
    ''' False from FormClosed.
    ''' </summary>
    Public oHandleParent As IntPtr

    '---------------------------------------------------------------------------------------------------
    'Sub Metodo Open con argomento TreeView
    '---------------------------------------------------------------------------------------------------
    Public Sub Open(ByVal oTVMarkerSelected As TreeView, ByRef iIdMarkerReturn As Integer)
        Try
            ' Calls the plugin routine Load_Plug from the dll in the application folder, passing
            ' the localized search message and True, before any of the form is set up.
            BddMod.Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, ParagraphText.dll), ClassName.mdlFonc, ProcName.Load_Plug, New Object() {BddMod.oRM.GetString(MsgText.SearchMod), True})
            'assegno l'id iniziale
            iIdMarkerOpen = iIdMarkerReturn
            'carico gli eventi
            Load_Events()
            'locatizzazione
            SetLocalization(Me)
            'setto lo scale del form
            Load_FormEnv(Me)
            'var in Input
            Dim bMarkInput As Boolean
            ' bMarkInput stays False unless the type is Interpannel; Get_MarkerCombo uses it to
            ' decide which markers it loads.
            Select Case eInputType
                Case BddMod.MarkerType.Pannel
                    bMarkInput = False
                Case BddMod.MarkerType.Interpannel
                    bMarkInput = True
            End Select

            'carico la combo SplitterList
            BddMod.Get_MarkerCombo(oTVMarkerSelected, CB_Combo, TableText.Print_MarkComboName, bMarkInput, MarkerVariable.bGlobalInProgress)

            ' Gives Cancel the initial focus instead of the combo.
            Cancel.Select()
            ' The width and height are the values Load_FormEnv got from Set_ScaleVariableForm; if
            ' that function failed they are still 0.
            Me.Size = New Size(iFormWidthOrg, iFormHeightOrg)
            ' TopMost is set only until the first display; Form_Shown clears it again, so the
            ' dialog comes to the front once without staying above other windows.
            Me.TopMost = True
            ' Blocks until the form closes. Suppose the caller passes 5: OK with a selected value
            ' of 12 returns 12, Cancel returns 0, and closing with the window's close box returns
            ' 5 unchanged, because no handler touches the field in that case.
            Me.ShowDialog()
            'resituisco l'id del marker
            iIdMarkerReturn = iIdMarkerOpen
        Catch ex As Exception
            'do message
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, MsgText.ErrGen, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    '---------------------------------------------------------------------------------------------------
    'Funzioni Private
    '---------------------------------------------------------------------------------------------------

    '---------------------------------------------------------------------------------------------------
    'Sub Load_Events
    '---------------------------------------------------------------------------------------------------
    Private Sub Load_Events()
        ' Handlers are attached only while the form is not yet created; once the handle exists,
        ' this method adds nothing.
        Try
            'Se il Form non e' ancora stato creato
            If Me.Created = False Then
                'carica gli eventi della form
                AddHandler Me.Load, AddressOf Form_Load
                AddHandler Me.Shown, AddressOf Form_Shown
                AddHandler Me.FormClosing, AddressOf Form_FormClosing
                AddHandler Me.FormClosed, AddressOf Form_FormClosed
                'carica gli eventi sui bottoni
                AddHandler OK.Click, AddressOf OK_Click
                AddHandler Cancel.Click, AddressOf Cancel_Click
                'Carica gli eventi sui combobox
                AddHandler CB_Combo.KeyDown, AddressOf CB_Combo_KeyDown
            End If
        Catch ex As Exception
            'do message
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, MsgText.ErrGen, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    '---------------------------------------------------------------------------------------------------
    'Funzione Localization
    '---------------------------------------------------------------------------------------------------
    Private Function SetLocalization(ByVal oForm As MarkerSelectForm2) As Boolean
        ' Open ignores the Boolean result, so a failure here only leaves the title or button texts
        ' unset.
        Try
            'localizzo il titolo della form
            Select Case oForm.eInputType
                Case BddMod.MarkerType.Pannel
                    oForm.Text = BddMod.oRM.GetString(MsgText.AddMarPan)
                Case BddMod.MarkerType.Interpannel
                    oForm.Text = BddMod.oRM.GetString(MsgText.AddMarInt)
            End Select

            'localizzo i testi dei contenuti
            oForm.OK.Text = ParagraphText.Zero1 & BddMod.oRM.GetString(TextText.OK)
            oForm.Cancel.Text = ParagraphText.Zero1 & BddMod.oRM.GetString(TextText.Cancel)
            'ritorno True
            SetLocalization = True
        Catch ex As Exception
            'Ritorno false
            SetLocalization = False
        End Try
    End Function

    '---------------------------------------------------------------------------------------------------
    'Funzione Costruisci la form
    '---------------------------------------------------------------------------------------------------
    Private Function Load_FormEnv(ByVal oForm As MarkerSelectForm2) As Boolean
        ' Open also ignores this result; if scaling throws, the stored original size stays 0 and
        ' the later Size and MinimumSize assignments use that.
        Try
            'icona
            oForm.Icon = BddMod.oIconLogoGesFine
            'Assegno il Tipo di Font al Form
            oForm.Font = BddMod.oFontMain
            'setta lo scale del form
            BddMod.Set_ScalePanel(oForm, oForm.Controls, Nothing)
            'setto lo scale del form
            BddMod.Set_ScaleVariableForm(oForm, 360, 155, iFormWidthOrg, iFormHeightOrg)
            'setto bold i font combox
            oForm.CB_Combo.Font = New Font(BddMod.oFontMain.Name, BddMod.oFontMain.Size, BddMod.Set_FontStyleAddOnly(BddMod.oFontMain.Style, FontStyle.Bold))
            'ritorno true
            Load_FormEnv = True
        Catch ex As Exception
            'ritorno false
            Load_FormEnv = False
        End Try
    End Function

    '---------------------------------------------------------------------------------------------------
    'Routines Eventi
    '---------------------------------------------------------------------------------------------------

    '---------------------------------------------------------------------------------------------------
    'Sub Current.Form.Load
    '---------------------------------------------------------------------------------------------------
    Private Sub Form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Runs inside ShowDialog, after Open has finished scaling, so the stored original size is
        ' already known here.
        Try
            'assegno in dimensione minima form
            MinimumSize = New Size(iFormWidthOrg, iFormHeightOrg)
            'carico la lingua
            HelpProvider.HelpNamespace = BddMod.GetXml_KeyString(BddMod.XmlDocReference, RootsElement.Lang, String.Empty)
            'Carica la connessione al db
            BddMod.Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, ParagraphText.dll), ClassName.mdlFonc, ProcName.Load_Conn, New Object() {True})
        Catch ex As Exception
            'do message
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, MsgText.ErrGen, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    '---------------------------------------------------------------------------------------------------
    'Sub Current.Form.Shown
    '---------------------------------------------------------------------------------------------------
    Private Sub Form_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Clears the TopMost flag that Open set just before ShowDialog.
        Me.TopMost = False
    End Sub

    '---------------------------------------------------------------------------------------------------
    'Sub Current.Form.FormClosing
    '---------------------------------------------------------------------------------------------------
    Private Sub Form_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        ' The same helper runs twice per close: with True while closing and with False after the
        ' form has closed.
        BddMod.CloseFormTopMost(sender, oHandleParent, True)
    End Sub

    '---------------------------------------------------------------------------------------------------
    'Sub Current.Form.FormClosed
    '---------------------------------------------------------------------------------------------------
    Private Sub Form_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)
        Try
            BddMod.CloseFormTopMost(sender, oHandleParent, False)
            'elimino il dataset nel caso sia valorizzato
            If BddMod.oDataSetMain IsNot Nothing AndAlso BddMod.oDataSetMain.Tables(TableText.Print_MarkComboName) IsNot Nothing Then
                BddMod.oDataSetMain.Tables.Remove(TableText.Print_MarkComboName)
            End If

        Catch ex As Exception
            'do message
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, MsgText.ErrGen, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    '---------------------------------------------------------------------------------------------------
    'Sub OK_Click
    '---------------------------------------------------------------------------------------------------
    Private Sub OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' When nothing is selected, SelectedValue is Nothing and CInt gives 0, the same result
            ' as Cancel. A value that is not numeric throws instead: the id becomes 0, Close is
            ' never reached, and the dialog stays open after the message.
            iIdMarkerOpen = CInt(CB_Combo.SelectedValue)
            'chiudo la scheda
            Me.Close()
        Catch ex As Exception
            'do message
            iIdMarkerOpen = 0
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, MsgText.ErrGen, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    '---------------------------------------------------------------------------------------------------
    'Sub Cancel_Click
    '---------------------------------------------------------------------------------------------------
    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' 0 is the id Open hands back when the user cancels.
            iIdMarkerOpen = 0
            'chiudo la scheda
            Me.Close()
        Catch ex As Exception
            'do message
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, MsgText.ErrGen, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    '---------------------------------------------------------------------------------------------------
    'Sub CB_Combo_KeyDown
    '---------------------------------------------------------------------------------------------------
    Private Sub CB_Combo_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        ' Every key press in the combo goes to the shared helper, which receives the event
        ' arguments and can change how the key is handled.
        BddMod.CB_KeyEnterToTab(e)
    End Sub
End Class
