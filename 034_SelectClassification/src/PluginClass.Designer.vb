Imports GesFineBdd

Partial Public Class PluginClass

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Private components As System.ComponentModel.Container = Nothing

    Private oF_ClassM As F_ClassM
    Private Sub InitializeComponent()
        oF_ClassM = New F_ClassM

        Me.SuspendLayout()

        oF_ClassM.TopLevel = False
        oF_ClassM.FormBorderStyle = FormBorderStyle.None

        'Ajout dans le form courant
        Controls.Add(oF_ClassM)

        oF_ClassM.Dock = DockStyle.Fill

        Me.ResumeLayout(False)

        oF_ClassM.Handler_F_ClassM()
        oF_ClassM.Translate_F_ClassM(oF_ClassM)
        oF_ClassM.Presentation_F_ClassM(oF_ClassM)

        oF_ClassM.GetHelpProvider().HelpNamespace = BddMod.GetXml_KeyString(BddMod.XmlDocReference, StringTable.ao(-493309536), String.Empty)

        oF_ClassM.Show()

        Me.FormBorderStyle = FormBorderStyle.None
        Me.ControlBox = False
        Me.ShowInTaskbar = False
        Me.TopLevel = False
        Me.Visible = True

    End Sub
End Class
