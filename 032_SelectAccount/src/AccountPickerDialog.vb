Imports System.IO
Imports System.Collections.Generic
Imports GesFineBdd

''' <summary>
''' Modal dialog that lists the non-archived account holders except the current target. It returns
''' the chosen Holder to the caller of Open through its ByRef argument.
''' </summary>
Public Class AccountPickerDialog

#Region "declaration"

    '------------------------------------ Préférence utilisateur ------------------------------------

    Private Mini_Width As Integer
    ''' <summary>
    ''' Used both as the starting size in Open and as the minimum size in Form_Load.
    ''' </summary>
    Private Mini_Height As Integer

    '------------------------------------ Information uniquement utile à l'interface utilisateur ------------------------------------

    'Données échangées avec l'appelant de Open()
    Private objDLLCall As Object

    'Holders in the same order as AccountComboBox.Items
    Private lstHolders As New List(Of BddMod.Holder)

    '------------------------------------ Sauvegarde des données de sortie ------------------------------------

    Public oHandleParent As IntPtr

#End Region

#Region "constructor"

    Public Sub New()
        InitializeComponent()
    End Sub

#End Region

#Region "DLLInterface"

    ''' <summary>
    ''' Order matters: the handlers must be wired before ShowDialog, and Form_Localize must run
    ''' before Me.Size reads Mini_Width and Mini_Height. If an exception occurs before the final
    ''' assignment, oOutputData keeps the caller's value.
    ''' </summary>
    Public Sub Open(ByRef oOutputData As Object)

        Try

            'General Information sharing
            BddMod.Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, StringLookup.ao(1398026204)), StringLookup.ao(1398026190), StringLookup.ao(1398026238), New Object() {BddMod.oRM.GetString(StringLookup.ao(1398026133)), True})

            'Get the variable
            Me.objDLLCall = oOutputData

            'Load Event
            FormEvent_Load()

            'Fill Resource
            Form_ResourceFill(Me)

            'Localize
            Form_Localize(Me)

            'Display Information  
            AccountComboBox.Items.Clear()
            lstHolders.Clear()

            Dim oNodeT As TreeNode
            Dim oHolder As BddMod.Holder
            Dim iIdTarget As Integer
            Dim oNodes As TreeNodeCollection

            'Get Holder
            oNodes = CType(BddMod.Get_Plugin(StringLookup.ao(1398017871), True).ReturnAllItems(), TreeNodeCollection)
            ' Holder id excluded from the list.
            iIdTarget = CInt(BddMod.Run_FunctionStaticFromPlugin(Path.Combine(Path.Combine(My.Application.Info.DirectoryPath, StringLookup.ao(1398026050)), StringLookup.ao(1398026104)), StringLookup.ao(1398026001), StringLookup.ao(1398025989), Nothing))
            For Each oNodeT In oNodes
                ' Every node's Tag must hold a Holder. Any other tag fails here, and the list
                ' stops filling at that node.
                oHolder = oNodeT.Tag
                If oHolder.bArchived = False AndAlso oHolder.iIdHolder <> iIdTarget Then
                    ' The display text is shown, and the holder is kept at the same index for
                    ' Button_Validation.
                    AccountComboBox.Items.Add(oNodeT.Text)
                    lstHolders.Add(oHolder)
                End If
            Next

            Cancel.Select()

            'Redimensionnement de l'interface
            Me.Size = New System.Drawing.Size(Mini_Width, Mini_Height)

            ' TopMost brings the dialog to the front; Form_Shown clears it once the dialog is
            ' visible.
            Me.TopMost = True

            ' Blocks until the dialog closes. If it is closed from the title bar, objDLLCall still
            ' holds the caller's input, and that value is returned unchanged.
            Me.ShowDialog()

            'Return Value
            oOutputData = Me.objDLLCall

        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StringLookup.ao(1398029793), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

#End Region

#Region "FormEvent"

    Private Sub FormEvent_Load()

        Try

            ' Handlers are wired only before the window exists; wiring them again would run each
            ' handler twice per event.
            If Not Me.Created Then

                'Add
                AddHandler Me.Load, AddressOf Form_Load
                AddHandler Me.Shown, AddressOf Form_Shown
                AddHandler Me.FormClosing, AddressOf Form_FormClosing
                AddHandler Me.FormClosed, AddressOf Form_FormClosed
                'ObjectEvent
                AddHandler OkButton.Click, AddressOf Button_Validation
                AddHandler Cancel.Click, AddressOf Button_Cancel
                'KeyDown
                AddHandler OptionCheckBox.KeyDown, AddressOf KD
                AddHandler AccountComboBox.KeyDown, AddressOf KD_Combo_Target

            End If

        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StringLookup.ao(1398029793), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

#End Region

#Region "Form"


    ''' <summary>
    ''' Any failure is swallowed and reported only through the return value, which Open ignores.
    ''' </summary>
    Private Function Form_ResourceFill(ByVal sForm As AccountPickerDialog) As Boolean

        'Responsabilité :   -Remplir la resource du formulaire
        'Retour         :   -True -> Fonction terminée avec succès
        'Processus      :   -Définir le titre et les libellés des boutons du formulaire
        '                   -Les autres éléments sont gérés par la fonction Form_Localize()

        Try

            sForm.Text = BddMod.oRM.GetString(StringLookup.ao(1398017613))

            ' OptionCheckBox is hidden here, so its KeyDown handler never fires.
            sForm.OptionCheckBox.Visible = False

            sForm.OkButton.Text = StringLookup.ao(1398024396) + BddMod.oRM.GetString(StringLookup.ao(1398021664))
            sForm.Cancel.Text = StringLookup.ao(1398024396) + BddMod.oRM.GetString(StringLookup.ao(1398024436))

            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

    Private Function Form_Localize(ByVal sForm As AccountPickerDialog) As Boolean

        Try

            sForm.Icon = BddMod.oIconLogoGesFine
            sForm.Font = BddMod.oFontMain

            'Fonction appliquée à tout formulaire pour l'ajuster en position et taille par rapport à sa font
            BddMod.Set_ScalePanel(sForm, sForm.Controls, Nothing)
            BddMod.Set_ScaleVariableForm(sForm, 360, 180, Mini_Width, Mini_Height)

            sForm.AccountComboBox.Font = New Font(BddMod.oFontMain.Name, BddMod.oFontMain.Size, BddMod.Set_FontStyleAddOnly(BddMod.oFontMain.Style, FontStyle.Bold))

            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

    Private Sub Form_Load(ByVal sender As Object, ByVal e As System.EventArgs)

        Try

            'General Information sharing
            Me.MinimumSize = New System.Drawing.Size(Mini_Width, Mini_Height)
            Me.HelpProvider.HelpNamespace = BddMod.GetXml_KeyString(BddMod.XmlDocReference, StringLookup.ao(1398029653), String.Empty)

            BddMod.Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, StringLookup.ao(1398026204)), StringLookup.ao(1398026190), StringLookup.ao(1398022899), New Object() {True})

        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StringLookup.ao(1398029793), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    Private Sub Form_Shown(ByVal sender As Object, ByVal e As System.EventArgs)

        Me.TopMost = False

    End Sub

    Private Sub Form_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)

        'Configuration unique de tous les formulaires pour un comportement TopMost sans perturbation du focus système
        BddMod.CloseFormTopMost(sender, Me.oHandleParent, True)

    End Sub

    Private Sub Form_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)

        'Configuration unique de tous les formulaires pour un comportement TopMost sans perturbation du focus système
        BddMod.CloseFormTopMost(sender, Me.oHandleParent, False)

    End Sub

#End Region

#Region "ObjectEvent"

#Region "Button"

    Private Sub Button_Validation(ByVal sender As Object, ByVal e As System.EventArgs)

        Try

            ' With no selection, the text picks the first listed item with that text; with no
            ' match the caller receives Nothing.
            Dim iIndex As Integer = AccountComboBox.SelectedIndex

            'Get Holder
            If iIndex < 0 Then iIndex = AccountComboBox.Items.IndexOf(AccountComboBox.Text)

            If iIndex >= 0 Then
                Me.objDLLCall = lstHolders(iIndex)
            Else
                Me.objDLLCall = Nothing
            End If

            Me.Close()

        Catch ex As Exception
            ' On failure the caller receives Nothing.
            Me.objDLLCall = Nothing
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StringLookup.ao(1398029793), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    Private Sub Button_Cancel(ByVal sender As Object, ByVal e As System.EventArgs)

        Try
            ' Cancel returns Nothing to the caller.
            Me.objDLLCall = Nothing
            Me.Close()
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StringLookup.ao(1398029793), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

#End Region

    Private Sub KD(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        BddMod.CB_KeyEnterToTab(e)
    End Sub
    Private Sub KD_Combo_Target(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        BddMod.CB_KeyEnterToTab(e)
    End Sub


#End Region

End Class
