Imports GesFineBdd.BddMod

Partial Class PluginClass
    Inherits System.Windows.Forms.Form

    'Initialisation
    Private components As System.ComponentModel.Container = Nothing

    Protected Overrides Overloads Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private Sub InitializeComponent()

        '_____________________________________________________________________________________________Initialization Plugin

        '________________________________________________________________________________________________________________Variables

        Dim stPathXmlSearch As String = Get_PathXmlSearch()

        'MultiOrSingleSelect -------------------------------Default Value---------------------------
        If XmlDocReference.SelectSingleNode(String.Format(stPathXmlSearch, stCatRoot_SecuritySetting, stMultiOrSingleSelect)) Is Nothing Then
            SetXml_KeyValue(stMultiOrSingleSelect, 0, stCatRoot_SecuritySetting)
        End If

        'MultiOrSingleTicking -------------------------------Default Value--------------------------
        If XmlDocReference.SelectSingleNode(String.Format(stPathXmlSearch, stCatRoot_SecuritySetting, stMultiOrSingleTicking)) Is Nothing Then
            SetXml_KeyValue(stMultiOrSingleTicking, 0, stCatRoot_SecuritySetting)
        End If

        'MultiOrSingleTickingList --------------------------Default Value-------------------------
        If XmlDocReference.SelectSingleNode(String.Format(stPathXmlSearch, stCatRoot_SecuritySetting, stMultiOrSingleTickingList)) Is Nothing Then
            SetXml_KeyValue(stMultiOrSingleTickingList, String.Empty, stCatRoot_SecuritySetting)
        End If


        '_______________________________________________________________________________________________________________Setting Display
        xFormContent = New F_SM

        'SuspendLayout allows Windows Forms to perform its layout initialization just once, 
        'instead of each time a property is set.
        Me.SuspendLayout()

        xFormContent.TopLevel = False
        xFormContent.FormBorderStyle = FormBorderStyle.None
        Me.Controls.Add(xFormContent)

        'Accroche Form sur Form_F_SM
        xFormContent.Dock = DockStyle.Fill

        Me.ResumeLayout(False)

        'Traitement des listes statiques
        xFormContent.Handler_F_SM()

        xFormContent.Translate_F_SM(xFormContent)
        xFormContent.Presentation_F_SM(xFormContent)
        xFormContent.HelpProvider1.HelpNamespace = GetXml_KeyString(XmlDocReference, stCatRoot_HelpNamespace, String.Empty)

        xFormContent.Show()

        Me.FormBorderStyle = FormBorderStyle.None
        Me.ControlBox = False
        Me.ShowInTaskbar = False
        Me.TopLevel = False
        Me.Visible = True

    End Sub

End Class
