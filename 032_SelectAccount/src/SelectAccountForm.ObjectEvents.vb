Imports GesFineBdd

Partial Public Class SelectAccountForm
    Inherits System.Windows.Forms.Form

#Region "ObjectEvent"

#Region "TV"

    ''' <summary>
    ''' The clicked node becomes the selected node for any mouse button, so later handlers act on
    ''' the node under the pointer rather than the previous selection.
    ''' </summary>
    Private Sub OnTreeNodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs)

        Try
            'On positionne la sélection sur le nœud cliqué
            TV_Holder.SelectedNode = e.Node

        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StringLookup.ao(1398029793), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

#End Region

#Region "CB"

    Private Sub OnCheckBalanceCheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        UpdateDependentControls()

    End Sub

    ''' <summary>
    ''' CB_CheckBalance controls the format settings for the balance reset entry. Its four dependent
    ''' controls are enabled or disabled together, so a control added to one branch must also be
    ''' added to the other.
    ''' </summary>
    Private Sub UpdateDependentControls()

        'Activation/Desactivation des informations de format de l'écriture comptable de réinitialisation de la balance
        Try

            If Not (CB_CheckBalance.Checked = True) Then

                L_CheckDate.Enabled = False
                CB_CheckDate.Enabled = False
                CB_CheckPointed.Enabled = False
                CB_AddLine.Enabled = False

            Else

                L_CheckDate.Enabled = True
                CB_CheckDate.Enabled = True
                CB_CheckPointed.Enabled = True
                CB_AddLine.Enabled = True

            End If

        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StringLookup.ao(1398029793), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    Private Sub OnCheckBalanceKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

        BddMod.CB_KeyEnterToTab(e)

    End Sub

    Private Sub OnCheckPointedKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

        BddMod.CB_KeyEnterToTab(e)

    End Sub

    Private Sub OnAddLineKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

        BddMod.CB_KeyEnterToTab(e)

    End Sub

    Private Sub OnCheckDateKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

        BddMod.CB_KeyEnterToTab(e)

    End Sub

#End Region

#Region "Button"

    ''' <summary>
    ''' If TB_DocCurrentDirectory holds an existing folder, the browser opens there; otherwise it opens in My
    ''' Documents. TB_DocCurrentDirectory changes only when the user confirms with OK, so Cancel keeps the
    ''' previous path.
    ''' </summary>
    Private Sub OnBrowseFolderClick(ByVal sender As Object, ByVal e As System.EventArgs)

        Try

            With BddMod.oFolderBrowserDialog
                .Description = BddMod.oRM.GetString(StringLookup.ao(1398017941))
                .RootFolder = Environment.SpecialFolder.Desktop
                .ShowNewFolderButton = True
                If BddMod.oFileFolder.DirectoryExists(TB_DocCurrentDirectory.Text) Then
                    .SelectedPath = TB_DocCurrentDirectory.Text
                Else
                    .SelectedPath = My.Computer.FileSystem.SpecialDirectories.MyDocuments
                End If
            End With

            If BddMod.oFolderBrowserDialog.ShowDialog() = DialogResult.OK Then
                ' Pending window messages from the closing dialog are processed before the text
                ' box is updated.
                Application.DoEvents()
                TB_DocCurrentDirectory.Text = BddMod.oFolderBrowserDialog.SelectedPath
            End If

        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StringLookup.ao(1398029793), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

#End Region

#Region "NUD"

    Private Sub OnNbMonthToDisplayDateEnter(ByVal sender As Object, ByVal e As System.EventArgs)

        BddMod.NUD_Select(NUD_NbMonthToDisplayDate, BddMod.FormType.FormUpdate)

    End Sub

    Private Sub OnNbDecimalMaxEnter(ByVal sender As Object, ByVal e As System.EventArgs)

        BddMod.NUD_Select(NUD_NbDecimalMax, BddMod.FormType.FormUpdate)

    End Sub

    Private Sub OnNbDecimalDisplayEnter(ByVal sender As Object, ByVal e As System.EventArgs)

        BddMod.NUD_Select(NUD_NbDecimalDisplay, BddMod.FormType.FormUpdate)

    End Sub

    Private Sub OnNbMonthToDisplayDateKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

        BddMod.NUD_KeyEnterToTab(e)

    End Sub

    Private Sub OnNbDecimalMaxKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

        BddMod.NUD_KeyEnterToTab(e)

    End Sub

    Private Sub OnNbDecimalDisplayKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

        BddMod.NUD_KeyEnterToTab(e)

    End Sub

    ''' <summary>
    ''' NUD_NbDecimalMax and NUD_NbDecimalDisplay supply the two format parameters for all three
    ''' transaction number controls. Convert.ToInt32 rounds a decimal Value half to even, so 2.5
    ''' becomes 2 and 3.5 becomes 4. A value outside the Int32 range throws here, and nothing in
    ''' this handler catches it.
    ''' </summary>
    Private Sub OnFormatAllTransactions(ByVal sender As Object, ByVal e As System.EventArgs)
        BddMod.NUD_Format_Transaction(NUD_InitialBalanceCurrent, Convert.ToInt32(NUD_NbDecimalMax.Value), Convert.ToInt32(NUD_NbDecimalDisplay.Value), AccountVariable.bGlobalInProgress)
        BddMod.NUD_Format_Transaction(NUD_InitialBalancePaidByPeriod, Convert.ToInt32(NUD_NbDecimalMax.Value), Convert.ToInt32(NUD_NbDecimalDisplay.Value), AccountVariable.bGlobalInProgress)
        BddMod.NUD_Format_Transaction(NUD_InitialBalancePaidToTerm, Convert.ToInt32(NUD_NbDecimalMax.Value), Convert.ToInt32(NUD_NbDecimalDisplay.Value), AccountVariable.bGlobalInProgress)
    End Sub

    ''' <summary>
    ''' This handler does the same work as OnFormatAllTransactions, so a change to one must be made
    ''' in both.
    ''' </summary>
    Private Sub OnRefreshTransactionFormats(ByVal sender As Object, ByVal e As System.EventArgs)
        BddMod.NUD_Format_Transaction(NUD_InitialBalanceCurrent, Convert.ToInt32(NUD_NbDecimalMax.Value), Convert.ToInt32(NUD_NbDecimalDisplay.Value), AccountVariable.bGlobalInProgress)
        BddMod.NUD_Format_Transaction(NUD_InitialBalancePaidByPeriod, Convert.ToInt32(NUD_NbDecimalMax.Value), Convert.ToInt32(NUD_NbDecimalDisplay.Value), AccountVariable.bGlobalInProgress)
        BddMod.NUD_Format_Transaction(NUD_InitialBalancePaidToTerm, Convert.ToInt32(NUD_NbDecimalMax.Value), Convert.ToInt32(NUD_NbDecimalDisplay.Value), AccountVariable.bGlobalInProgress)
    End Sub

#End Region

#Region "TB"

    Private Sub OnDocCurrentDirectoryKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        BddMod.TB_KeyEnterToTab(e)
    End Sub

    Private Sub OnRefMaskKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        BddMod.TB_KeyEnterToTab(e)
    End Sub

#End Region

#End Region

End Class
