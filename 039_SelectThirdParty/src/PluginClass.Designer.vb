Imports System.Windows.Forms
Imports GesFineBdd.BddMod

Partial Class PluginClass
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code"

    Private components As System.ComponentModel.Container = Nothing
    Private oSelectThirdpartyPlugin As SelectThirdPartyForm

    'Release the form
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If components IsNot Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private Sub InitializeComponent()
        oSelectThirdpartyPlugin = New SelectThirdPartyForm

        Me.SuspendLayout()
        'Param to show as the desired form
        oSelectThirdpartyPlugin.TopLevel = False
        oSelectThirdpartyPlugin.FormBorderStyle = FormBorderStyle.None
        Me.Controls.Add(oSelectThirdpartyPlugin)
        oSelectThirdpartyPlugin.Dock = DockStyle.Fill

        Me.ResumeLayout(False)
        oSelectThirdpartyPlugin.Handler_F_TPM()
        oSelectThirdpartyPlugin.Translate_F_TPM(oSelectThirdpartyPlugin)
        oSelectThirdpartyPlugin.Presentation_F_TPM(oSelectThirdpartyPlugin)
        oSelectThirdpartyPlugin.ContextHelp.HelpNamespace = GetXml_KeyString(XmlDocReference, "Plugin/SelectThirdPartyForm/ctm_file.HelpNamespace", String.Empty)
        oSelectThirdpartyPlugin.Show()

        'Param to show as the desired form
        Me.FormBorderStyle = FormBorderStyle.None
        Me.ControlBox = False
        Me.ShowInTaskbar = False
        Me.TopLevel = False
        Me.Visible = True
    End Sub

#End Region

End Class
