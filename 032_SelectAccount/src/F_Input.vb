' Shows a modal input dialog that, for the ConvertAmount case, lets the user pick an entry from a
' combo filled by Get_RatioTypeCombo and enter an amount, then returns the choice through the
' caller's ByRef argument. Open wires the handlers, applies translated texts, fonts and scaling,
' and then blocks in ShowDialog. The button handlers write the result into the shared oData field,
' and Open copies that field back once the dialog returns. Closing and Closed pass oHandleParent
' to CloseFormTopMost, and Closed also drops the "Ratio" table from the shared dataset.
Imports GesFineBdd.BddMod

Public Class F_Input
    ''' <summary>
    ''' Minimum size produced by the scaling call in Open; LoadSet applies it as MinimumSize on
    ''' Load, which only fires inside ShowDialog, after Open has computed it.
    ''' </summary>
    Dim iMiniWidth As Integer
    Dim iMiniHeight As Integer
    ''' <summary>
    ''' Target height given to the scaling call; only ConvertAmount sets it (180), so other input
    ''' types keep the Integer default of 0.
    ''' </summary>
    Dim iToHeight As Integer

    Dim From As Object
    ''' <summary>
    ''' Result slot shared by Open and the button handlers; it starts as the caller's value, so
    ''' closing the window without OK or Cancel hands that same value back.
    ''' </summary>
    Dim oData As Object
    ''' <summary>
    ''' Must be set by the caller before Open, because it selects the texts, the tab and what OK
    ''' returns.
    ''' </summary>
    Public eInputType As AccountVariable.InputType
    Public oHandleParent As IntPtr

    ''' <summary>
    ''' affiche la fiche et renvoie le resultat dans oData
    ''' </summary>
    ''' <param name="oOutputData"></param>
    Public Sub Open(ByRef oOutputData As Object)

        Try
            ' Seeding oData with the incoming value makes it the default result when no button
            ' sets one.
            oData = oOutputData
            LoadForm()
            LoadTranslation(Me)
            LoadLayout(Me)

            Select Case eInputType
                Case AccountVariable.InputType.ConvertAmount
                    iToHeight = 180

                    ' For an amount conversion the combo tab is shown and focus is put on Cancel.
                    TC_Input.SelectTab(TP_Combo)
                    'init CB_Combo
                    Get_RatioTypeCombo(CB_Combo, "Ratio", True, AccountVariable.bGlobalInProgress)
                    Cancel.Select()
            End Select

            ' Scaling runs after translation and fonts are applied, so it measures the final texts
            ' and sizes.
            Set_ScalePanel(Me, Me.Controls, Nothing)
            Set_ScaleVariableForm(Me, 360, iToHeight, iMiniWidth, iMiniHeight)
            Me.Size = New Size(iMiniWidth, iMiniHeight)

            ' TopMost brings the dialog to the front as it opens; LoadOkShown clears it once the
            ' form is visible.
            Me.TopMost = True

            'ouverture
            ShowDialog()

            ' Runs only after ShowDialog returns, so it picks up whatever OK, Cancel or nothing
            ' stored in oData.
            oOutputData = oData
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Stock Report", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Chargement des evenements
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub LoadForm()
        Try
            ' Created stays False until the form's window exists, so the handlers are attached
            ' only on a form that has not yet been shown.
            If Not Created Then
                AddHandler Me.Load, AddressOf LoadSet
                AddHandler Me.Shown, AddressOf LoadOkShown
                AddHandler Me.FormClosing, AddressOf Closing
                AddHandler Me.FormClosed, AddressOf Closed

                AddHandler OK.Click, AddressOf ClickOK
                AddHandler Cancel.Click, AddressOf ClickCancel

                AddHandler NUD_Value.ValueChanged, AddressOf eChangeValue
                AddHandler NUD_Value.KeyPress, AddressOf eKeyPressDecimalSeparator
                AddHandler NUD_Value.KeyDown, AddressOf eKeyEnterToTab
                AddHandler NUD_Value.Enter, AddressOf NUD_Enter

                AddHandler CB_Combo.KeyDown, AddressOf eComboKeyEnterToTab
                AddHandler CB_Combo.KeyDown, AddressOf eComboKeyEnterToTab

            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Stock Report", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub


    ''' <summary>
    ''' Chargement des Labels traduits
    ''' </summary>
    ''' <remarks></remarks>
    Private Function LoadTranslation(ByVal rFrom As F_Input) As Boolean
        Try
            With rFrom
                Select Case .eInputType
                    Case AccountVariable.InputType.ConvertAmount
                        .Text = oRM.GetString("T_Tool_DetailCalculatorette")
                        .L_Combo.Text = oRM.GetString("L_Convert")
                        .L_Value.Text = oRM.GetString("L_StartingWithAmount")
                End Select

                ' Button captions are set for every input type, whatever the case above.
                .OK.Text = "+  " & oRM.GetString("B_Ok")
                .Cancel.Text = "+  " & oRM.GetString("B_Cancel")
            End With
            Return True
        Catch ex As Exception
            ' Errors are swallowed and reported only by the return value, which Open ignores, so a
            ' missing resource does not stop the dialog from opening.
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Chargement des ressources
    ''' </summary>
    ''' <remarks></remarks>
    Private Function LoadLayout(ByVal rFrom As F_Input) As Boolean
        Try
            With rFrom
                .Icon = oIconLogoGesFine
                .Font = oFontMain
                ' The combo and value box use the main font's name and size, with Bold passed to
                ' Set_FontStyleAddOnly together with the main style.
                .CB_Combo.Font = New System.Drawing.Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
                .NUD_Value.Font = New System.Drawing.Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            End With
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

#Region "Evenements Form"

    ''' <summary>
    ''' Chargement
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub LoadSet(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Me.MinimumSize = New Size(iMiniWidth, iMiniHeight)

            Me.HelpProvider.HelpNamespace = GetXml_KeyString(XmlDocReference, "DefaultDocNamespace", String.Empty)
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Stock Report", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Afficher la fiche
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub LoadOkShown(ByVal sender As Object, ByVal e As EventArgs)
        Me.TopMost = False
    End Sub

    ''' <summary>
    ''' fermerture la fiche
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Closing(ByVal sender As Object, ByVal e As FormClosingEventArgs)
        CloseFormTopMost(sender, oHandleParent, True)
    End Sub
    Private Sub Closed(ByVal sender As Object, ByVal e As FormClosedEventArgs)
        Try
            CloseFormTopMost(sender, oHandleParent, False)

            ' The dataset and the table are both checked, because Tables("Ratio") yields Nothing
            ' when no such table exists.
            If Not oDataSetMain Is Nothing AndAlso Not oDataSetMain.Tables("Ratio") Is Nothing Then oDataSetMain.Tables.Remove("Ratio")
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Stock Report", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

#End Region
#Region "Evenements Button"

    ''' <summary>
    ''' Bouton valider
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ClickOK(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Select Case eInputType
                Case AccountVariable.InputType.ConvertAmount
                    ' The result is a two-item array: the combo's selected value converted with
                    ' CBool, and the Decimal from the numeric box. For example, a selected value
                    ' of 1 with 250 entered gives {True, 250D}.
                    oData = New Object() {CBool(CB_Combo.SelectedValue), NUD_Value.Value}
                    Me.Close()
                ' For any other input type OK clears the result but does not close the form.
                Case Else
                    oData = Nothing
            End Select
        Catch ex As Exception
            ' On failure the result is cleared and the form stays open.
            oData = Nothing
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Stock Report", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub


    ''' <summary>
    ''' Bouton annuler
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ClickCancel(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' Cancel always returns Nothing, unlike closing the window, which returns the original
            ' value.
            oData = Nothing
            Me.Close()
        Catch ex As Exception
            oData = Nothing
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Stock Report", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

#End Region

#Region "Evenements NumericUpDown"

    ''' <summary>
    ''' Reformater la valeur saisie
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub eChangeValue(ByVal sender As Object, ByVal e As EventArgs)
        ' Reformatting runs on every value change through the shared NUD_Format_Transaction
        ' helper.
        NUD_Format_Transaction(NUD_Value, 15, 0, AccountVariable.bGlobalInProgress)
    End Sub

    ''' <summary>
    ''' Virgule clavier numerique à la place du point decimal si aucun texte sélectionné
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub eKeyPressDecimalSeparator(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        NUD_KeyDecimalSeparator(sender, e)
    End Sub

    ''' <summary>
    ''' Dans les cellulles on peut utilisers les touches suivantes:
    ''' + Enter comme un Tabluations
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub eKeyEnterToTab(ByVal sender As Object, ByVal e As KeyEventArgs)
        NUD_KeyEnterToTab(e)
    End Sub

    ''' <summary>
    ''' Sélectionner tout le texte quand le champs Numeric have Focus
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub NUD_Enter(ByVal sender As Object, ByVal e As EventArgs)
        ' Entering the numeric box hands it to NUD_Select with the Transaction form type.
        NUD_Select(NUD_Value, FormType.Transaction)
    End Sub

#End Region

#Region "Methodes ComboBox"

    Private Sub eComboKeyEnterToTab(ByVal sender As Object, ByVal e As KeyEventArgs)
        ' Enter on the combo is handled the same way as on the numeric box, through the shared
        ' helper.
        CB_KeyEnterToTab(e)
    End Sub

#End Region

End Class
