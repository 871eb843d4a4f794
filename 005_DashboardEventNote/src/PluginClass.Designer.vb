Imports GesFineBdd
Imports GesFineBdd.BddMod

Partial Class PluginClass
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.Container = Nothing
    Private oF_ENM As F_ENM

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private Sub InitializeComponent()
        If BddMod.XmlDocReference.SelectSingleNode(String.Format(BddMod.Get_PathXmlSearch(), f.ao(877435558), f.ao(877435583))) Is Nothing Then
            BddMod.SetXml_KeyValue(f.ao(877435583), False, f.ao(877435558))
        End If
        oF_ENM = New F_ENM
        SuspendLayout()
        oF_ENM.TopLevel = False
        oF_ENM.FormBorderStyle = FormBorderStyle.None
        Controls.Add(oF_ENM)
        oF_ENM.Dock = DockStyle.Fill
        ResumeLayout(False)
        oF_ENM.Handler_F_ENM()
        oF_ENM.Translate_F_ENM(oF_ENM)
        oF_ENM.Presentation_F_ENM(oF_ENM)
        oF_ENM.Show()
        FormBorderStyle = FormBorderStyle.None
        ControlBox = False
        ShowInTaskbar = False
        TopLevel = False
        Visible = True
    End Sub
End Class
