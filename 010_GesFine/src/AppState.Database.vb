Imports GesFineBdd

' The state of the running program: its database (default place, size), whether it may refresh and
' import, the date of the last daily check, and the files kept beside the database.
Partial Public NotInheritable Class AppState

    Private Shared _readOnly As Boolean = False

    ''' <summary>The database file kept in the registry (the last one opened), offered by the login when it is no longer found.</summary>
    Public Shared ReadOnly Property stPathFolder As String
        Get
            Return BddMod.GetReg_KeyString(BddMod.KeyNameDb, String.Empty)
        End Get
    End Property

    ''' <summary>Where a new database goes: the program's folder in the user's documents.</summary>
    Public Shared Function GetDefaultDatabasePath() As String
        Return IO.Path.Combine(IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), BddMod.stDatabaseDir), BddMod.NomFicDb)
    End Function

    ''' <summary>True when no database could be opened in this run.</summary>
    Public Shared Function NoDatabaseUpdate() As Boolean
        Return Not BddMod.oFileFolder.FileExists(BddMod.stPathFileDB)
    End Function

    ''' <summary>The database is only read (its disks failed): nothing is imported into it.</summary>
    Public Shared Sub SetReadOnlyMode(ByVal bReadOnly As Boolean)
        _readOnly = bReadOnly
    End Sub

    ''' <summary>The timers may refresh and import: the program has started, a database is open, it may be written and no update runs.</summary>
    Public Shared Function CanRefresh() As Boolean
        Return Not BddMod.bLoadingGesFine AndAlso Not _readOnly AndAlso Not _Updating AndAlso Not NoDatabaseUpdate()
    End Function

    ''' <summary>The main window's menus and tool bar can be used (bEnable) or not, while the database changes.</summary>
    Public Shared Sub EnableIhmControls(ByVal bEnable As Boolean)
        _Updating = Not bEnable
        If SharedContext.MainForm Is Nothing Then Return
        SharedContext.MainForm.MainMenu.Enabled = bEnable
        SharedContext.MainForm.ToolBar.Enabled = bEnable
    End Sub

    ''' <summary>A database grown beyond 50 MB is compacted (VACUUM).</summary>
    Public Shared Sub CheckFileSize(ByVal stPathFile As String)
        If BddMod.oFileFolder.FileExists(stPathFile) AndAlso New IO.FileInfo(stPathFile).Length > 50L * 1024 * 1024 Then
            BddMod.ExecuteSQLNonQuery("VACUUM", BddMod.oConnection, False, True, False)
        End If
    End Sub

    ''' <summary>The day the database was last checked (the daily updates of F_Main's timer); the day the program started at first.</summary>
    Public Shared Function GetLastCheckDate() As Date
        Return _LimitDate
    End Function

    Public Shared Sub SetLastCheckDate(ByVal dDate As Date)
        _LimitDate = dDate
    End Sub

    ''' <summary>The colour file of the program, beside the database.</summary>
    Public Shared Function PathFileColor() As String
        If BddMod.stPathFileDB = String.Empty Then Return String.Empty
        Return IO.Path.Combine(IO.Path.GetDirectoryName(BddMod.stPathFileDB), "color.xml")
    End Function

    ''' <summary>The last file from which sources were imported (settings).</summary>
    Public Shared Function GetLastDirOpenForImportXml() As String
        Return BddMod.GetXml_KeyString(BddMod.XmlDocReference, "LastDirOpenForImportXml", String.Empty)
    End Function

End Class
