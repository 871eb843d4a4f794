Imports GesFineBdd.BddMod

''' <summary>
''' Dialog that renames a third party of the selector (SelectThirdPartyForm.SelectThirdPartySelected).
''' Open shows it modally; OK writes the new name into the ThirdParty handed in, Cancel leaves it as it was.
''' </summary>
Public Class ThirdPartyEditForm
    Inherits System.Windows.Forms.Form

    ''' <summary>The handle passed to CloseFormTopMost while and after closing.</summary>
    Public oHandleParent As IntPtr

    ''' <summary>
    ''' Holds the ThirdParty handed to Open; only OkButton_Click changes it, and Open assigns it
    ''' back to its ByRef argument once ShowDialog returns.
    ''' </summary>
    Private oThirdPartyEdit As ThirdParty
    Private WithEvents NameBox As New TextBox
    Private WithEvents OkButton As New Button
    Private WithEvents CancelEditButton As New Button
    Private NameLabel As New Label

    ''' <summary>
    ''' Builds the whole layout in code before ShowDialog, which blocks until OK or Cancel closes
    ''' the form, so the copy-back below runs only after the user's choice.
    ''' </summary>
    Public Sub Open(ByVal oF_TPM As SelectThirdPartyForm, ByVal oTreeView As TreeView, ByRef oThirdParty As ThirdParty)
        Try
            oThirdPartyEdit = oThirdParty

            Me.Text = oRM.GetString("Btn_TP_Modify_Txt")
            Me.Icon = oIconLogoGesFine
            Me.Font = oFontMain
            Me.FormBorderStyle = FormBorderStyle.FixedDialog
            Me.MinimizeBox = False
            Me.MaximizeBox = False
            Me.ShowInTaskbar = False
            Me.StartPosition = FormStartPosition.CenterParent
            Me.ClientSize = New Size(340, 100)

            NameLabel.Text = oRM.GetString("L_TP_Text")
            NameLabel.SetBounds(10, 12, 320, 18)
            NameBox.Text = oThirdParty.stNameDecrypted
            NameBox.SetBounds(10, 32, 320, 22)
            NameBox.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            OkButton.Text = oRM.GetString("TP_Edit_OK")
            OkButton.SetBounds(150, 66, 85, 25)
            CancelEditButton.Text = oRM.GetString("TP_Edit_Cancel")
            CancelEditButton.SetBounds(245, 66, 85, 25)
            Me.Controls.AddRange(New Control() {NameLabel, NameBox, OkButton, CancelEditButton})
            ' With these two set, Enter runs OkButton_Click and Escape runs
            ' CancelEditButton_Click.
            Me.AcceptButton = OkButton
            Me.CancelButton = CancelEditButton

            ' Raised only so the dialog appears above other windows; the Shown handler lowers it
            ' again.
            Me.TopMost = True
            Me.ShowDialog()

            ' ShowDialog returns once OK or Cancel closed the form.
            oThirdParty = oThirdPartyEdit
        Catch ex As Exception
            ' Any exception is shown with its stack trace in a message box instead of being passed
            ' on to the caller.
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub ThirdPartyEditForm_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        Me.TopMost = False
    End Sub

    ''' <summary>
    ''' CloseFormTopMost runs twice with oHandleParent, True while closing and False after;
    ''' oHandleParent stays IntPtr.Zero unless the caller sets it.
    ''' </summary>
    Private Sub ThirdPartyEditForm_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        CloseFormTopMost(sender, oHandleParent, True)
    End Sub

    Private Sub ThirdPartyEditForm_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        CloseFormTopMost(sender, oHandleParent, False)
    End Sub

    ''' <summary>
    ''' A name of only spaces also trims to empty and is refused; a name such as " Bank " is stored
    ''' trimmed as "Bank".
    ''' </summary>
    Private Sub OkButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OkButton.Click
        ' An empty name is refused: the form stays open.
        If NameBox.Text.Trim <> String.Empty Then
            oThirdPartyEdit.stNameDecrypted = NameBox.Text.Trim
            Me.DialogResult = DialogResult.OK
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Leaves oThirdPartyEdit untouched, so Open hands back the third party unchanged; closing the
    ''' window by its title bar does the same.
    ''' </summary>
    Private Sub CancelEditButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CancelEditButton.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

End Class
