Imports System.IO
Imports GesFineBdd
Imports GesFineBdd.BddMod

''' <summary>
''' What the holder panel asks of its plug-in by name (Run_SubStaticFromPlugin on "SelectHolder.dll"): the status
''' text while a holder changes, the password prompt of a protected holder, and the main window brought up to
''' date after the change.
''' </summary>
Public Class SelectHolderPlugin

    ''' <summary>The main program's status bar shows stText (and the wait cursor when bWait) while the holder changes.</summary>
    Public Shared Sub ModifySaveAllowed(ByVal stText As String, ByVal bWait As Boolean)
        Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, GFExeName), GFForPluginClass, "F_Main_TSEnter", stText, bWait)
    End Sub

    ''' <summary>The main plug-in shown keeps its parameters (history), so that its view comes back after the change of holder.</summary>
    Public Shared Sub SaveTreeview()
        If stPluginMainSelected <> String.Empty Then
            Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, GFExeName), GFForPluginClass, "F_Main_HistoryUpdate", stPluginMainSelected, True)
        End If
    End Sub

    ''' <summary>
    ''' Asks the password of the holder being chosen (SelectedPassword: HolderSetting.PasswordDefaultCrypted) or
    ''' being changed or deleted (ModifDeletePassword: HolderSetting.PasswordSelectedCrypted). Without the right
    ''' password the holder is refused: the holder being chosen is cleared from HolderSetting, or
    ''' PasswordSelectedCrypted is emptied.
    ''' </summary>
    Public Shared Sub GetLoginFromUser(ByVal eLoginType As LoginType, ByVal oHandleParent As IntPtr)
        Dim stPasswordCrypted As String = If(eLoginType = LoginType.SelectedPassword, HolderSetting.PasswordDefaultCrypted, HolderSetting.PasswordSelectedCrypted)
        Dim bGranted As Boolean = False
        If stPasswordCrypted <> String.Empty Then
            Using oLogin As New HolderLoginForm
                oLogin.stPasswordCrypted = stPasswordCrypted
                oLogin.oHandleParent = oHandleParent
                bGranted = oLogin.ShowDialog() = DialogResult.OK
            End Using
        End If
        If Not bGranted Then
            If eLoginType = LoginType.SelectedPassword Then
                HolderSetting.IdHolderDefault = 0
                HolderSetting.HolderDefaultCrypted = String.Empty
                HolderSetting.PasswordDefaultCrypted = String.Empty
            Else
                HolderSetting.PasswordSelectedCrypted = String.Empty
            End If
        End If
    End Sub

    ''' <summary>After a change of holder (iIdHolder, 0 for none): the status text of ModifySaveAllowed is cleared.</summary>
    Public Shared Sub CheckChange(ByVal iIdHolder As Integer, ByVal oParameter As Object)
        Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, GFExeName), GFForPluginClass, "F_Main_TSReset", True)
    End Sub

    ''' <summary>Shows again the main plug-in stKeyPlugin (PluginMain.GetTagCheck), now for the new holder.</summary>
    Public Shared Sub SelectPlugin(ByVal stKeyPlugin As String, ByVal bSaveParametersByLeaving As Boolean)
        If stKeyPlugin <> String.Empty Then Select_PluginMain(stKeyPlugin, bSaveParametersByLeaving)
    End Sub

End Class

''' <summary>The holder plug-in's questions to the main window.</summary>
Public Class PluginMain

    ''' <summary>The key of the main plug-in shown in the main window (empty when none).</summary>
    Public Shared Function GetTagCheck() As String
        Return stPluginMainSelected
    End Function

End Class

''' <summary>The password prompt of a protected holder: OK only with the right password.</summary>
Public Class HolderLoginForm
    Inherits Form

    ''' <summary>The password expected, in its secure form (Get_EncryptPassword).</summary>
    Public stPasswordCrypted As String = String.Empty
    Public oHandleParent As IntPtr

    Public WithEvents PasswordLabel As New Label
    Public WithEvents PasswordTextBox As New TextBox
    Public WithEvents OkButton As New Button
    Public WithEvents CancelButton_ As New Button

    Public Sub New()
        Text = oRM.GetString("Holder")
        Icon = oIconLogoGesFine
        Font = oFontMain
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MinimizeBox = False
        MaximizeBox = False
        ShowInTaskbar = False
        AutoSize = True
        AutoSizeMode = AutoSizeMode.GrowAndShrink
        Padding = New Padding(10)

        PasswordLabel.Text = oRM.GetString("HolderPassword")
        PasswordLabel.AutoSize = True
        PasswordTextBox.UseSystemPasswordChar = True
        PasswordTextBox.Width = 220
        OkButton.Text = oRM.GetString("MsgYes")
        OkButton.AutoSize = True
        CancelButton_.Text = oRM.GetString("MsgNo")
        CancelButton_.AutoSize = True
        CancelButton_.DialogResult = DialogResult.Cancel

        Dim oLayout As New TableLayoutPanel With {.AutoSize = True, .ColumnCount = 1, .Dock = DockStyle.Fill}
        Dim oButtons As New FlowLayoutPanel With {.AutoSize = True, .FlowDirection = FlowDirection.RightToLeft, .Dock = DockStyle.Fill}
        oButtons.Controls.Add(CancelButton_)
        oButtons.Controls.Add(OkButton)
        oLayout.Controls.Add(PasswordLabel)
        oLayout.Controls.Add(PasswordTextBox)
        oLayout.Controls.Add(oButtons)
        Controls.Add(oLayout)
        AcceptButton = OkButton
        CancelButton = CancelButton_
    End Sub

    Private Sub OkButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OkButton.Click
        If Get_EncryptPassword(PasswordTextBox.Text) = stPasswordCrypted Then
            DialogResult = DialogResult.OK
        Else
            oMsg.ShowDialog(oRM.GetString("WrongPassword"), oRM.GetString("Holder"), MessageBoxButtons.OK, MessageBoxIcon.Error)
            PasswordTextBox.SelectAll()
            PasswordTextBox.Select()
        End If
    End Sub

    Private Sub HolderLoginForm_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        CloseFormTopMost(sender, oHandleParent, True)
    End Sub

End Class
