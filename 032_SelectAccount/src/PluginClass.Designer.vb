Imports GesFineBdd

Partial Class PluginClass
    Inherits System.Windows.Forms.Form

    Private Components As System.ComponentModel.Container = Nothing
    Private Principal_UC_SA As SelectAccountForm2

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (Components Is Nothing) Then
                Components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private Sub InitializeComponent()
        Principal_UC_SA = New SelectAccountForm2
        Me.SuspendLayout()
        Principal_UC_SA.TopLevel = False
        Principal_UC_SA.FormBorderStyle = FormBorderStyle.None
        Me.Controls.Add(Principal_UC_SA)
        Principal_UC_SA.Dock = DockStyle.Fill
        Me.ResumeLayout(False)
        Principal_UC_SA.Handler_F_AM()
        Principal_UC_SA.Translate_F_AM(Principal_UC_SA)
        Principal_UC_SA.Presentation_F_AM(Principal_UC_SA)

        Principal_UC_SA.HelpProvider.HelpNamespace = BddMod.GetXml_KeyString(BddMod.XmlDocReference, "GesFineHelp.chm", String.Empty)
        Principal_UC_SA.Show()

        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        Me.ControlBox = False
        Me.ShowInTaskbar = False
        Me.TopLevel = False
        Me.Visible = True
    End Sub
End Class
