Imports System.Data.SQLite
Imports System.IO
Imports System.Text.RegularExpressions
Imports Xunit

' The data library that every part rests on: the settings file, the database schema, the plug-in registry.
Public Class CoreTests

    <Fact>
    Public Sub Settings_KeyWrittenInASection_IsReadBackFromTheSavedFile()
        ' A unique temp name per run, so no two runs share the file; it is deleted in Finally
        ' whatever the outcome.
        Dim stFile As String = Path.Combine(Path.GetTempPath(), "GesFineCoreTests_" & Guid.NewGuid.ToString("N") & ".xml")
        Try
            ' Both writes go to the same key and section of the shared settings document
            ' XmlDocReference, which stays changed for later tests; reading back 7 shows the
            ' second value replaced the first.
            GesFineBdd.BddMod.SetXml_KeyValue("Account", 42, "SelectAccount")
            GesFineBdd.BddMod.SetXml_KeyValue("Account", 7, "SelectAccount")
            GesFineBdd.BddMod.XmlDocReference.Save(stFile)

            Dim oReloaded As New Xml.XmlDocument
            oReloaded.Load(stFile)
            Assert.Equal(7, GesFineBdd.BddMod.GetXml_KeyInteger(oReloaded, "Account", "SelectAccount"))
            ' A key absent from the section reads back as an empty string rather than an error.
            Assert.Equal(String.Empty, GesFineBdd.BddMod.GetXml_KeyString(oReloaded, "Account", "OtherPlugin"))
            ' Get_PathXmlSearch is a format whose placeholders take the section, then the key; the
            ' saved node must be found through it.
            Assert.NotNull(oReloaded.SelectSingleNode(String.Format(GesFineBdd.BddMod.Get_PathXmlSearch(), "SelectAccount", "Account")))
        Finally
            File.Delete(stFile)
        End Try
    End Sub

    <Fact>
    Public Sub ExecuteBuildDataBase_CreatesEveryTableOfTheSchema()
        Dim stFile As String = Path.Combine(Path.GetTempPath(), "GesFineCoreTests_" & Guid.NewGuid.ToString("N") & ".db")
        Try
            Using oConnection As New SQLiteConnection(GesFineBdd.BddMod.Get_ConnectionString(stFile))
                ' With an empty first argument and a new file, the whole schema is built on the
                ' connection.
                Assert.True(GesFineBdd.BddMod.ExecuteBuildDataBase(String.Empty, oConnection))
                Dim oTables As New List(Of String)
                Using oCommand As New SQLiteCommand("SELECT name FROM sqlite_master WHERE type='table'", oConnection)
                    Using oReader As SQLiteDataReader = oCommand.ExecuteReader()
                        While oReader.Read()
                            oTables.Add(oReader.GetString(0))
                        End While
                    End Using
                End Using
                ' Table names come from the schema script itself, with or without IF NOT EXISTS
                ' and square brackets, so a table added to the script is checked with no change to
                ' the test.
                Dim oSchemaTables As MatchCollection = Regex.Matches(GesFineBdd.BddMod.Get_SchemaScript(), "CREATE TABLE (?:IF NOT EXISTS )?\[?(\w+)\]?", RegexOptions.IgnoreCase)
                ' Guards against a pattern that matches nothing, which would let the loop pass
                ' without checking anything.
                Assert.NotEmpty(oSchemaTables)
                For Each oMatch As Match In oSchemaTables
                    ' Names are compared ignoring case.
                    Assert.Contains(oMatch.Groups(1).Value, oTables, StringComparer.OrdinalIgnoreCase)
                Next
            End Using
        Finally
            ' Pooled connections can keep the file open; clearing the pools lets File.Delete
            ' remove it.
            SQLiteConnection.ClearAllPools()
            File.Delete(stFile)
        End Try
    End Sub

    <Fact>
    Public Sub Get_Plugin_FindsABuiltPluginByItsKey_AndNothingForAnUnknownKey()
        ' The plug-in is found by its key in the plug-in table, and its assembly must carry that
        ' same name.
        Dim oPlugin As PluginUIInterface.IPlugin = GesFineBdd.BddMod.Get_Plugin("SelectCategory", True)
        Assert.NotNull(oPlugin)
        Assert.Equal("SelectCategory", oPlugin.GetType.Assembly.GetName.Name)
        ' The second call, with the flag False, must return the very instance made by the first.
        Assert.Same(oPlugin, GesFineBdd.BddMod.Get_Plugin("SelectCategory", False))
        Assert.Null(GesFineBdd.BddMod.Get_Plugin("NoSuchPlugin", True))
    End Sub

End Class
