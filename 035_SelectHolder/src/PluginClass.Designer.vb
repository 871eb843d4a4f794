Imports GesFineBdd.BddMod

Partial Class PluginClass
    Inherits Form

    Private components As System.ComponentModel.Container = Nothing
    Private c_Select_Holder As HolderSelectForm2

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso (components IsNot Nothing) Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private Sub InitializeComponent()
        c_Select_Holder = New HolderSelectForm2

        SuspendLayout()
        ' 
        'c_Select_Holder
        '
        c_Select_Holder.TopLevel = False
        c_Select_Holder.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        Controls.Add(c_Select_Holder)
        c_Select_Holder.Dock = DockStyle.Fill
        ResumeLayout(False)

        c_Select_Holder.Handler_F_HM()
        c_Select_Holder.Translate_F_HM(c_Select_Holder)
        c_Select_Holder.Presentation_F_HM(c_Select_Holder)

        c_Select_Holder.GetHelpProvider().HelpNamespace = GetXml_KeyString(GesFineBdd.BddMod.XmlDocReference, "FHM_Namespace_HolderManagement", String.Empty)
        c_Select_Holder.Show()


        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        Me.ControlBox = False
        Me.ShowInTaskbar = False
        Me.TopLevel = False
        Me.Visible = True
    End Sub

End Class
