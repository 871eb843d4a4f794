' Shows a modal dialog that asks the user for one value, whose kind is set by eInputType: a
' classification, a whole number with a decimal format, a number of years, or a closing or live
' price source. The caller sets eInputType and oHandleParent, then calls Open with a ByRef slot.
' Open wires the handlers, sets the text and fonts, keeps only the tab page that kind needs, fills
' its combo, sizes the form and shows it modally. OK_Click or CANCEL_Click stores the answer in
' oReturnData, which Open copies back to the caller once ShowDialog returns. On close, the data
' tables filled for the combos are dropped from oDataSetMain.
Imports System.Windows.Forms
Imports GesFineBdd.BddMod
Imports PluginUIInterface.UIChainLink

Public Class F_Input
    ''' <summary>
    ''' Final form size, written by Set_ScaleVariableForm in Open and reused by F_Input_Load as the
    ''' minimum size.
    ''' </summary>
    Private iNewFormHeight As Integer
    Private iNewFormWidth As Integer
    ''' <summary>
    ''' Height requested for the current input kind: 155, or 180 for DecimalNumber, which shows both
    ''' a value and a format row.
    ''' </summary>
    Private iNewFormChangeHeight As Integer
    Private oData As Object
    ''' <summary>
    ''' Seeded with the caller's value, so closing from the title bar returns that value unchanged,
    ''' while Cancel returns Nothing.
    ''' </summary>
    Private oReturnData As Object
    ''' <summary>
    ''' Passed to ColorNbYearPreservationPrice on each year change.
    ''' </summary>
    Private oToolTipFormat As New ToolTip

    ''' <summary>
    ''' Must be set before Open, because Open, F_Input_Lang and OK_Click all branch on it.
    ''' </summary>
    Public eInputType As SecurityVariable.InputType
    ''' <summary>
    ''' Handed to CloseFormTopMost during both closing events.
    ''' </summary>
    Public oHandleParent As IntPtr

    Public Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

    End Sub

    Public Sub Open(ByRef oOutputData As Object)

        Try

            oReturnData = oOutputData
            ' Handlers are added only while the form is not yet created, so a second Open on the
            ' same instance does not add them twice.
            ScriptFormShow()
            F_Input_Lang(Me)
            F_Input_Set(Me)

            ' Each case removes the other tab page, so only the page for this input kind stays
            ' visible.
            Select Case eInputType
                Case SecurityVariable.InputType.Classification

                    iNewFormChangeHeight = 155
                    TC_Input.SelectTab(TP_Combo)
                    TC_Input.TabPages.Remove(TP_NUD)
                    Get_ClassAndSubClassFromTVCombo(CB_Combo, "ClassAndSubClass", True, 0, SecurityVariable.bGlobalInProgress)
                    Cancel.Select()

                Case SecurityVariable.InputType.DecimalNumber

                    iNewFormChangeHeight = 180
                    TC_Input.SelectTab(TP_NUD)
                    TC_Input.TabPages.Remove(TP_Combo)
                    Get_SecurityDecimalCombo(CB_NUD, "SecurityDecimal", False, SDecimal.Double, SecurityVariable.bGlobalInProgress)
                    ' Called directly to apply the range of the initially selected format before
                    ' the default value of 4 is set; 4 fits both the 0..6 and the 2..6 ranges.
                    CB_NUD_SelectedIndexChanged(Nothing, Nothing)
                    NUD_Value.Value = 4
                    Cancel.Select()

                Case SecurityVariable.InputType.NbYear

                    iNewFormChangeHeight = 155
                    TC_Input.SelectTab(TP_NUD)
                    TC_Input.TabPages.Remove(TP_Combo)
                    ' The value 5 lies inside both the control's default range and the new 1..30
                    ' range, so setting it before the bounds raises no range error.
                    NUD_Value.Value = 5
                    NUD_Value.Minimum = 1
                    NUD_Value.Maximum = 30
                    ' A year count needs no decimal format, so the format label and combo are
                    ' hidden.
                    L_NUD.Visible = False
                    CB_NUD.Visible = False
                    Cancel.Select()

                Case SecurityVariable.InputType.ClosingPrice, SecurityVariable.InputType.LivePrice

                    iNewFormChangeHeight = 155
                    TC_Input.SelectTab(TP_Combo)
                    TC_Input.TabPages.Remove(TP_NUD)

                    ' Both price kinds fill the same table name and differ only in the
                    ' SourceImportedData kind and one flag.
                    If eInputType = SecurityVariable.InputType.ClosingPrice Then
                        Get_SourceCombo(CB_Combo, ("ImportedSourceClosingPrice"), SourceImportedData.ClosingPrice, True, True, True, 0, SecurityVariable.bGlobalInProgress)
                    Else
                        Get_SourceCombo(CB_Combo, ("ImportedSourceClosingPrice"), SourceImportedData.LivePrice, True, True, False, 0, SecurityVariable.bGlobalInProgress)
                    End If


                    Cancel.Select()

            End Select

            Set_ScalePanel(Me, Controls, Nothing)
            ' The width is fixed at 360 and the height comes from the case above; the routine
            ' writes the resulting size into the two size fields.
            Set_ScaleVariableForm(Me, 360, iNewFormChangeHeight, iNewFormWidth, iNewFormHeight)
            Size = (New Size(iNewFormWidth, iNewFormHeight))
            ' Topmost only until the form is first shown; F_Input_Shown clears it.
            TopMost = True

            ' Blocks until the form closes; the OK and Cancel handlers have set oReturnData by
            ' then.
            ShowDialog()

            oOutputData = oReturnData

        Catch ex As Exception

            ' If an error occurs before the copy-back, the caller's ByRef value keeps what it held
            ' on entry.
            oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, "Error", MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try

    End Sub

    Private Sub ScriptFormShow()

        Try

            If Me.Created = False Then

                AddHandler MyBase.Load, AddressOf F_Input_Load
                AddHandler Me.Shown, AddressOf F_Input_Shown
                AddHandler MyBase.FormClosing, AddressOf F_Input_FormClosing
                AddHandler MyBase.FormClosed, AddressOf F_Input_FormClosed
                AddHandler OK.Click, AddressOf OK_Click
                AddHandler Cancel.Click, AddressOf CANCEL_Click
                AddHandler NUD_Value.ValueChanged, AddressOf NUD_Value_ValueChanged
                AddHandler NUD_Value.KeyPress, AddressOf NUD_Value_KeyPress
                AddHandler NUD_Value.KeyDown, AddressOf NUD_Value_KeyDown
                AddHandler NUD_Value.Enter, AddressOf NUD_Value_Enter
                AddHandler CB_NUD.KeyDown, AddressOf CB_NUD_KeyDown
                AddHandler CB_Combo.KeyDown, AddressOf CB_Combo_KeyDown

            End If

        Catch ex As Exception

            oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, "Error", MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try

    End Sub

    ''' <summary>
    ''' Returns False on any error without reporting it; ClosingPrice and LivePrice have no case
    ''' here, so their title stays as designed.
    ''' </summary>
    Private Function F_Input_Lang(ByVal oForm As F_Input) As Boolean

        Try

            Select Case oForm.eInputType

                Case SecurityVariable.InputType.Classification

                    oForm.Text = oRM.GetString("ChooseClassificationSubClassification")

                Case SecurityVariable.InputType.DecimalNumber

                    oForm.Text = oRM.GetString("CF_FundInstantaneousIRR")
                    oForm.L_Value.Text = oRM.GetString("Value")
                    oForm.L_NUD.Text = oRM.GetString("FundInstanteneousIRRAverageWeight")

                Case SecurityVariable.InputType.NbYear

                    oForm.Text = oRM.GetString("SpecifyDefaultPreservationHorizonValue")
                    oForm.L_Value.Text = oRM.GetString("NbYear")

            End Select

            oForm.OK.Text = ("→ ") + oRM.GetString("U_Ok")
            oForm.Cancel.Text = ("→ ") + oRM.GetString("U_Cancel")
            Return True

        Catch ex As Exception

            Return False

        End Try

    End Function

    ''' <summary>
    ''' Shows the two combos and the numeric box in bold by adding Bold to the main font's style.
    ''' </summary>
    Private Function F_Input_Set(ByVal oForm As F_Input) As Boolean

        Try

            oForm.Icon = oIconLogoGesFine
            oForm.Font = oFontMain
            oForm.CB_Combo.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            oForm.NUD_Value.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            oForm.CB_NUD.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            Return True

        Catch ex As Exception

            Return False

        End Try

    End Function

    Private Sub F_Input_Load(ByVal sender As Object, ByVal e As System.EventArgs)

        Try

            ' Runs during ShowDialog, after Open has computed the size, so the user cannot shrink
            ' the form below it.
            MinimumSize = (New Size(iNewFormWidth, iNewFormHeight))
            HelpProvider.HelpNamespace = GetXml_KeyString(XmlDocReference, "TCP_Help", String.Empty)

        Catch ex As Exception

            oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, "Error", MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try

    End Sub

    Private Sub F_Input_Shown(ByVal sender As Object, ByVal e As EventArgs)

        TopMost = False

    End Sub

    Private Sub F_Input_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)

        ' Called with True while closing and with False once closed.
        CloseFormTopMost(sender, oHandleParent, True)

    End Sub

    Private Sub F_Input_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)

        Try

            CloseFormTopMost(sender, oHandleParent, False)

            ' Each table is checked before removal because one opening fills only one of them, and
            ' removing a name the collection lacks throws.
            If oDataSetMain IsNot Nothing Then

                If oDataSetMain.Tables("SecurityDecimal") IsNot Nothing Then oDataSetMain.Tables.Remove("SecurityDecimal")
                If oDataSetMain.Tables("ClassAndSubClass") IsNot Nothing Then oDataSetMain.Tables.Remove("ClassAndSubClass")
                If oDataSetMain.Tables("ImportedSourceClosingPrice") IsNot Nothing Then oDataSetMain.Tables.Remove("ImportedSourceClosingPrice")

            End If

        Catch ex As Exception

            oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, "Error", MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try

    End Sub

    Private Sub OK_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        Try

            Select Case eInputType

                ' Every combo-based kind returns the selected value as an Integer; if nothing is
                ' selected, CInt(Nothing) yields 0.
                Case SecurityVariable.InputType.Classification, SecurityVariable.InputType.ClosingPrice, SecurityVariable.InputType.LivePrice

                    oReturnData = CInt(CB_Combo.SelectedValue)
                    Close()

                Case SecurityVariable.InputType.DecimalNumber

                    ' Returns a two-element array of the digit count and the format code;
                    ' Convert.ToInt32 rounds a Decimal to the nearest integer, with ties going to
                    ' the even one.
                    oReturnData = {System.Convert.ToInt32(NUD_Value.Value), CInt(CB_NUD.SelectedValue)}
                    Close()

                Case SecurityVariable.InputType.NbYear

                    oReturnData = System.Convert.ToInt32(NUD_Value.Value)
                    Close()

                Case Else

                    ' An unknown input kind leaves the form open with no result.
                    oReturnData = Nothing

            End Select

        Catch ex As Exception

            ' On error the result is cleared and the form stays open.
            oReturnData = Nothing
            oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, "Error", MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try

    End Sub

    Private Sub CANCEL_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        Try

            oReturnData = Nothing
            Close()

        Catch ex As Exception

            oReturnData = Nothing
            oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, "Error", MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try

    End Sub

    Private Sub NUD_Value_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Formats the box again on every change; only the year kind also recolors it and sets its
        ' tooltip.
        NUD_Format_Transaction(NUD_Value, 0, 0, SecurityVariable.bGlobalInProgress)
        If eInputType = SecurityVariable.InputType.NbYear Then SecurityVariable.ColorNbYearPreservationPrice(CType(sender, NumericUpDown), oToolTipFormat)

    End Sub

    Private Sub NUD_Value_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        ' Key filtering for the decimal separator is delegated to the shared helper.
        NUD_KeyDecimalSeparator(sender, e)

    End Sub

    Private Sub NUD_Value_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

        ' Enter moves focus on like Tab, here and in both combo key handlers.
        NUD_KeyEnterToTab(e)

    End Sub

    Private Sub NUD_Value_Enter(ByVal sender As Object, ByVal e As System.EventArgs)

        NUD_Select(NUD_Value, FormType.GesFine)

    End Sub

    Private Sub CB_NUD_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

        CB_KeyEnterToTab(e)

    End Sub

    Private Sub CB_Combo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

        CB_KeyEnterToTab(e)

    End Sub

    ''' <summary>
    ''' Wired through Handles instead of AddHandler, so it also fires while the combo is being
    ''' filled. It changes nothing while bGlobalInProgress is True.
    ''' </summary>
    Private Sub CB_NUD_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_NUD.SelectedIndexChanged

        Try

            If SecurityVariable.bGlobalInProgress = False Then

                Select Case CInt(CB_NUD.SelectedValue)

                    Case SDecimal.Double

                        NUD_Value.Minimum = 0
                        NUD_Value.Maximum = 6

                    Case SDecimal.Percent, SDecimal.Currency

                        ' Raising the minimum lifts a lower current value, so switching from
                        ' Double at 0 to Percent moves the value to 2.
                        NUD_Value.Minimum = 2
                        NUD_Value.Maximum = 6

                End Select

            End If

        Catch ex As Exception

            oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, "Error", MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try

    End Sub

End Class
