Imports GesFineBdd.BddMod
Imports Xunit

''' <summary>
''' Each test builds a fresh database and a MainStateTS plug-in shown in its own window; dialogs
''' opened while it builds are closed by RunClosingDialogs.
''' </summary>
Public Class MainStateTSTests

    <Fact>
    Public Sub ReturnPlugin_RewritesAnOutOfRangeSettingAndOffersEveryGrouping()
        SelectCategoryTests.New_Database()
        ' 9 is outside the range the plug-in accepts: building it must write 1 back to the setting
        ' without showing any message.
        SetXml_KeyValue("PaidGainsFlag", 9, "MainStateTS")
        Using oHost As New Form
            Dim oPlugin As New MainStateTS.PluginClass
            Dim shown = RunClosingDialogs(Sub()
                                              oHost.Controls.Add(oPlugin.ReturnPlugin())
                                              oHost.Show()
                                          End Sub)
            Assert.Empty(shown)
            Assert.Equal(1, GetXml_KeyInteger(XmlDocReference, "PaidGainsFlag", "MainStateTS"))
            Dim oToolStrip As ToolStrip = CType(oPlugin.Controls.Find("Tool_StateTS", True)(0), ToolStrip)
            Dim oGroup As ToolStripComboBox = CType(oToolStrip.Items("TSCB_StateTSGroup"), ToolStripComboBox)
            ' One grouping item for each value of StateTSGroupingBy, so a value added to the enum
            ' needs a matching item.
            Assert.Equal([Enum].GetValues(GetType(StateTSGroupingBy)).Length, oGroup.Items.Count)
        End Using
    End Sub

    <Fact>
    Public Sub ApplyParameters_SetsTheChoicesThatReturnParametersSelectedGivesBack()
        SelectCategoryTests.New_Database()
        Using oHost As New Form
            Dim oPlugin As New MainStateTS.PluginClass
            ' Building the plug-in is only setup here, so the dialogs it may show are not checked.
            RunClosingDialogs(Sub()
                                  oHost.Controls.Add(oPlugin.ReturnPlugin())
                                  oHost.Show()
                              End Sub)
            Dim stParameters As String = Nothing
            Dim shown = RunClosingDialogs(Sub()
                                              ' Applies four choices and reads them back inside
                                              ' the same call, so any dialog either step opens is
                                              ' closed and counted.
                                              oPlugin.ApplyParameters("MainStateTS/IndexOfCashFlow=1,RegimeTva_bic=1,Classification=3,Limit3=1")
                                              stParameters = oPlugin.ReturnParametersSelected()
                                          End Sub)
            Assert.Empty(shown)
            ' Limit3 comes back in the database's boolean form, Get_BoolToSQL(True), while the
            ' other values come back as they were given.
            Assert.Equal("MainStateTS/IndexOfCashFlow=1,RegimeTva_bic=1,Classification=3,Limit3=" & Get_BoolToSQL(True), stParameters)
        End Using
    End Sub

    <Fact>
    Public Sub PageSetup_OpensThePageSetupDialog()
        SelectCategoryTests.New_Database()
        Using oHost As New Form
            Dim oPlugin As New MainStateTS.PluginClass
            RunClosingDialogs(Sub()
                                  oHost.Controls.Add(oPlugin.ReturnPlugin())
                                  oHost.Show()
                              End Sub)
            ' Find searches the host window for the tool strip; its print drop-down holds the page
            ' setup item.
            Dim oPrint As ToolStripDropDownButton = CType(Find(Of ToolStrip)(oHost, "Tool_StateTS").Items("TSMI_Print"), ToolStripDropDownButton)
            Dim oShown As New List(Of Form)

            ' Each form that opens is recorded and closed; no message may be returned.
            Assert.Empty(Run_WithDialogs(Sub() oPrint.DropDownItems("TSMI_PageSetup").PerformClick(), Sub(oForm)
                                                                                                        oShown.Add(oForm)
                                                                                                        oForm.Close()
                                                                                                    End Sub))

            ' Mono's page setup dialog, which on a machine with no printer is Mono's own error box.
            Assert.Single(oShown)
        End Using
    End Sub

End Class
