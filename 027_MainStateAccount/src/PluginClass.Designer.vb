Partial Class PluginClass
    Inherits Form

    Dim m_components As ComponentModel.Container = Nothing
    Dim oStateA As F_StateA

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If m_components IsNot Nothing Then
                m_components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private Sub InitializeComponent()
        Dim iOpeningType As Integer
        Dim stColumnDisplayed As String
        Dim stPathXmlReference As String = GesFineBdd.BddMod.Get_PathXmlSearch()
        If GesFineBdd.BddMod.XmlDocReference.SelectSingleNode(String.Format(stPathXmlReference, Strings.ao(-1013558619), Strings.ao(-1013558738))) Is Nothing Then GesFineBdd.BddMod.SetXml_KeyValue(Strings.ao(-1013558738), 0, Strings.ao(-1013558619))
        If GesFineBdd.BddMod.XmlDocReference.SelectSingleNode(String.Format(stPathXmlReference, Strings.ao(-1013558619), Strings.ao(-1013557726))) Is Nothing Then GesFineBdd.BddMod.SetXml_KeyValue(Strings.ao(-1013557726), String.Empty, Strings.ao(-1013558619))
        If GesFineBdd.BddMod.XmlDocReference.SelectSingleNode(String.Format(stPathXmlReference, Strings.ao(-1013558619), Strings.ao(-1013557698))) Is Nothing Then GesFineBdd.BddMod.SetXml_KeyValue(Strings.ao(-1013557698), String.Empty, Strings.ao(-1013558619))
        oStateA = New F_StateA
        Me.SuspendLayout()
        oStateA.TopLevel = False
        oStateA.FormBorderStyle = FormBorderStyle.None
        Me.Controls.Add(oStateA)
        oStateA.Dock = DockStyle.Fill
        Me.ResumeLayout(False)

        iOpeningType = GesFineBdd.BddMod.GetXml_KeyInteger(GesFineBdd.BddMod.XmlDocReference, Strings.ao(-1013558738), Strings.ao(-1013558619))
        If iOpeningType > 1 OrElse iOpeningType < 0 Then
            GesFineBdd.BddMod.SetXml_KeyValue(Strings.ao(-1013558738), 0, Strings.ao(-1013558619))
            iOpeningType = 0
        End If
        stColumnDisplayed = GesFineBdd.BddMod.GetXml_KeyString(GesFineBdd.BddMod.XmlDocReference, Strings.ao(-1013557726), Strings.ao(-1013558619))
        If GesFineBdd.BddMod.DGV_Ctrl_DisplayColumn(ColumnDefault.StateAccountNarrow.Split("|"c).Length, stColumnDisplayed) = False Then
            GesFineBdd.BddMod.SetXml_KeyValue(Strings.ao(-1013557726), ColumnDefault.StateAccountNarrow, Strings.ao(-1013558619))
        End If
        stColumnDisplayed = GesFineBdd.BddMod.GetXml_KeyString(GesFineBdd.BddMod.XmlDocReference, Strings.ao(-1013557698), Strings.ao(-1013558619))
        If GesFineBdd.BddMod.DGV_Ctrl_DisplayColumn(ColumnDefault.StateAccountWide.Split("|"c).Length, stColumnDisplayed) = False Then
            GesFineBdd.BddMod.SetXml_KeyValue(Strings.ao(-1013557698), ColumnDefault.StateAccountWide, Strings.ao(-1013558619))
        End If

        oStateA.Handler_F_StateA()
        oStateA.Translate_F_StateA(oStateA)
        oStateA.Presentation_F_StateA(oStateA)
        oStateA.HelpSupport().HelpNamespace = GesFineBdd.BddMod.GetXml_KeyString(GesFineBdd.BddMod.XmlDocReference, Strings.ao(-1013561436), String.Empty)

        oStateA.Show()

        FormBorderStyle = FormBorderStyle.None
        ControlBox = False
        ShowInTaskbar = False
        TopLevel = False
        Visible = True
    End Sub

End Class
