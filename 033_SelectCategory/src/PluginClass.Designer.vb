Imports System.Windows.Forms
Imports System.ComponentModel
Partial Public Class PluginClass
    Inherits Form

    ' <summary> 
    '  Required designer variable.
    ' </summary>
    Private components As Container = Nothing

    Private fr As SelectCategoryForm


#Region " Windows Form Designer generated code "


    ' <summary>
    '  Clean up any resources being used.
    ' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso Not components Is Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub


#End Region

    Private Sub InitializeComponent()
        Dim oXmlpath As String = GesFineBdd.BddMod.Get_PathXmlSearch
        If GesFineBdd.BddMod.XmlDocReference.SelectSingleNode _
        (String.Format(oXmlpath, TextResources.ao(1383336479), TextResources.ao(1383336450))) Is Nothing = True Then
            GesFineBdd.BddMod.SetXml_KeyValue(TextResources.ao(1383336450), True, TextResources.ao(1383336479))
        End If
        GesFineBdd.BddMod.SetXml_CategoryDefault()

        Me.fr = New SelectCategoryForm
        Me.SuspendLayout()
        Me.fr.TopLevel = False
        Me.fr.FormBorderStyle = FormBorderStyle.None
        Me.Controls.Add(Me.fr)
        Me.fr.Dock = DockStyle.Fill
        Me.ResumeLayout(False)
        Me.fr.Handler_F_CatM()
        Me.fr.Translate_F_CatM(Me.fr)
        Me.fr.Presentation_F_CatM(Me.fr)
        Me.fr.GetHelpProvider().HelpNamespace = GesFineBdd.BddMod.GetXml_KeyString(GesFineBdd.BddMod.XmlDocReference, TextResources.ao(1383336489), String.Empty)
        fr.Show()

        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        Me.ControlBox = False
        Me.ShowInTaskbar = False
        Me.TopLevel = False
        Me.Visible = True
    End Sub

End Class
