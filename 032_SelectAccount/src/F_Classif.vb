Imports GesFineBdd.BddMod

''' <summary>
''' The name of an account classification, typed to add one (parameters: FormType.CreationForm, "") or to rename
''' one (FormType.ModificationForm, its name) from the account dialog. Open gives back the trimmed name, or ""
''' when the dialog is cancelled.
''' </summary>
Public Class F_Classif
    Inherits Form

    ''' <summary>
    ''' Handle given to CloseFormTopMost on FormClosing (True) and FormClosed (False); the caller
    ''' sets it before calling Open.
    ''' </summary>
    Public oHandleParent As IntPtr
    Private ReadOnly TB_Name As New TextBox
    Private ReadOnly OkButton As New Button
    Private ReadOnly CancelButtonClassif As New Button
    ''' <summary>
    ''' Stays empty unless OK accepts a non-blank name, so Cancel, Escape or the close box all give
    ''' the caller "".
    ''' </summary>
    Private stName As String = String.Empty

    Public Sub New()
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(320, 80)
        TB_Name.SetBounds(12, 12, 296, 20)
        OkButton.SetBounds(152, 44, 75, 25)
        CancelButtonClassif.SetBounds(233, 44, 75, 25)
        Controls.AddRange(New Control() {TB_Name, OkButton, CancelButtonClassif})
        ' Enter runs OkButton_Click and Escape clicks the cancel button, so the keyboard follows
        ' the same rules as the buttons.
        AcceptButton = OkButton
        CancelButton = CancelButtonClassif
        AddHandler OkButton.Click, AddressOf OkButton_Click
        AddHandler CancelButtonClassif.Click, Sub() Close()
        AddHandler FormClosing, Sub(sender, e) CloseFormTopMost(sender, oHandleParent, True)
        AddHandler FormClosed, Sub(sender, e) CloseFormTopMost(sender, oHandleParent, False)
    End Sub

    ''' <summary>
    ''' oParameters(0) is a FormType that picks the title, and oParameters(1) is the starting text;
    ''' stResult is set only after the modal dialog returns.
    ''' </summary>
    Public Sub Open(ByVal oOwner As Form, ByVal oParameters As ArrayList, ByRef stResult As String)
        Icon = oIconLogoGesFine
        Font = oFontMain
        Dim bModify As Boolean = CType(oParameters(0), FormType) = FormType.ModificationForm
        Text = oRM.GetString(If(bModify, "Classif_ModifyTitle", "Classif_AddTitle"))
        OkButton.Text = oRM.GetString("cOk")
        CancelButtonClassif.Text = oRM.GetString("cCancel")
        TB_Name.Text = CStr(oParameters(1))
        ' Reset before each showing, so a reused instance never hands back an earlier name.
        stName = String.Empty
        ShowDialog(oOwner)
        stResult = stName
    End Sub

    Private Sub OkButton_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' A name of only spaces keeps the dialog open and puts the focus back on the box.
        If TB_Name.Text.Trim = String.Empty Then
            oMsg.ShowDialog(oRM.GetString("Classif_EmptyName"), Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            TB_Name.Select()
            Return
        End If
        ' Trimmed, e.g. "  Savings " is stored as "Savings".
        stName = TB_Name.Text.Trim
        Close()
    End Sub

End Class
