' Runs the database steps of the login form: loading the interface language, keeping the backup
' folders set, rotating dated copies of the database file, checking and converting the database,
' and then stamping the user's access date. The backup, validation and login steps each read the
' shared status eLoginStatus before doing any work, so a Cancel set by an earlier step carries
' forward and stops the later ones. ValidateDatabase can also set CancelFinalToCheck when it hands
' the converted file to the shared worker, and LoginDataSession then does nothing. Folder and
' backup settings are read from the XML document in XmlDocReference and written back through
' SetXml_KeyValue. The database connection is shared through oConnection, and the database path
' through stPathFileDB.
Imports GesFineBdd.BddMod

Imports GesFineClass.MyFile
Imports GesFineClass.MyString
Imports GesFineClass.MyDirectory

Imports GesFineMsg
Imports GesFineIcon
Imports System.IO
Imports System.Text
Imports System.ComponentModel
Imports System.Reflection
Imports System.Threading
Imports PluginUIInterface
Imports System.Data
Imports System.Data.SqlClient
Imports System.Xml


Partial Public Class F_Login
    Inherits System.Windows.Forms.Form

#Region "Declaration"

#End Region

#Region "Private function"

    ''' <summary>
    ''' Checks that resources exist for the current UI culture, then asks the main form to translate
    ''' itself. The outcome is reported only through the login worker. GetResourceSet is called with
    ''' createIfNotExists True and tryParents False, so it looks only for the exact culture and does
    ''' not fall back to a parent one. When it returns Nothing, no translation is attempted and
    ''' nothing at all is reported. When the worker is not busy, every report here is skipped, so a
    ''' direct call shows nothing apart from the translation itself.
    ''' </summary>
    Private Sub InitializeLocalization()

        Try

            FormCallbacks.LogStep(SharedContext.Timer, "Start")

            ' Each ReportProgress call in this file sends a four-item array. In order it holds a
            ' message for the user (empty when there is none), a text for the log, a LoginStatus
            ' or Nothing, and a last slot that is always Nothing here. When the worker is idle,
            ' the other steps in this file use DisplayLog, WriteLog and LoginStatusChanged
            ' directly with those same pieces.
            If _loginWorker.IsBusy Then
                _loginWorker.ReportProgress(20, _
                                   New Object() {String.Empty, _
                                                 "Initialisation de la variable pour charger la langue", _
                                                 Nothing, _
                                                 Nothing})
            End If

            If Not oRM.GetResourceSet(Thread.CurrentThread.CurrentUICulture, True, False) Is Nothing Then

                ' A True result from the main form's translation reports Success at value 21.
                ' False reports FaultCritical with the localized error caption, so a failed
                ' translation is treated as critical rather than as a cancel.
                If SharedContext.MainForm.Translate_F_Main() Then

                    If _loginWorker.IsBusy Then
                        _loginWorker.ReportProgress(21, _
                                           New Object() {String.Empty, _
                                                         "La langue par défaut est déjà chargé", _
                                                         LoginStatus.Success, _
                                                         Nothing})
                    End If

                Else

                    If _loginWorker.IsBusy Then
                        _loginWorker.ReportProgress(21, _
                                           New Object() {oRM.GetString("STR_MESSAGEBOX_TEXT_ERROR"), _
                                                         "La récupération de la langue à échoué.", _
                                                         LoginStatus.FaultCritical, _
                                                         Nothing})
                    End If

                End If

            End If

        Catch ex As Exception
            ' Any exception, including one thrown during the translation, is reported at value 22
            ' with its message, stack trace and FaultCritical. When the worker is idle, the
            ' exception is dropped without any log entry or status change.
            If _loginWorker.IsBusy Then
                _loginWorker.ReportProgress(22, _
                                   New Object() {oRM.GetString("STR_MESSAGEBOX_TEXT_ERROR"), _
                                                 ex.Message & Environment.NewLine & ex.StackTrace, _
                                                 LoginStatus.FaultCritical, _
                                                 Nothing})
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Makes sure the database and backup folder settings point somewhere usable and removes
    ''' leftover in-progress copies. It then deletes expired dated backups and writes at most one
    ''' new copy of the database file per calendar day. A folder fixed here is written back to the
    ''' settings, so it holds for later runs. Any exception resets the database path and sends
    ''' Cancel.
    ''' </summary>
    Private Sub RunBackupRotation()

        Dim sDirBackup As String
        Dim bFolderOK As Boolean
        Dim i As Integer
        Dim List As ArrayList
        Dim stPathFile As String
        ' dtYi receives the date parsed from the last backup entry, used only by the monthly rule.
        Dim dtYi As Date

        Try

            ' The whole rotation is skipped once an earlier step has set Cancel; any other status,
            ' FaultCritical included, still runs it.
            If eLoginStatus <> LoginStatus.Cancel Then

                FormCallbacks.LogStep(SharedContext.Timer, "La demande d'annulation de la fenêtre est activée")

                If _loginWorker.IsBusy Then
                    _loginWorker.ReportProgress(25, _
                                       New Object() {String.Empty, _
                                                     "Vérification du répertoire de la base de données", _
                                                     Nothing, _
                                                     Nothing})
                Else
                    ' When the worker is idle, the step is logged under the running method's own
                    ' name, taken from MethodBase.GetCurrentMethod.
                    WriteLog(MethodBase.GetCurrentMethod.Name, "Vérification du répertoire de la base de données")
                End If


                ' Lecture du dossier de la base de données dans le fichier xml
                If Not oFileFolder.DirectoryExists(GetXml_KeyString(XmlDocReference, Constants.XML_KEY_DATABASERFC838, String.Empty)) Then
                    ' A stored database folder that does not exist on disk is replaced by the
                    ' folder holding stPathFileDB. This gives the Path.Combine calls below a
                    ' folder taken from the current database file.
                    SetXml_KeyValue(Constants.XML_KEY_DATABASERFC838, Path.GetDirectoryName(stPathFileDB), String.Empty)
                End If


                ' Lecture du dossier de backup dans le fichier xml
                If GetXml_KeyString(XmlDocReference, Constants.XML_KEY_BACKUPDIRECTORY, String.Empty) = String.Empty Then

                    ' Dans le cas où la valeur du dossier de backup est vide
                    ' cela créera un dossier à la racine du dossier la base de données
                    ' sinon affectera la valeur du dossier la base de données dans la clé du dossier de backup
                    If oFileFolder.DirectoryCreate(Path.Combine(GetXml_KeyString(XmlDocReference, _
                                                                                 Constants.XML_KEY_DATABASERFC838, _
                                                                                 String.Empty), _
                                                                       Constants.FOLDER_BACKUP)) Then
                        ' An empty backup setting is filled once. It gets the FOLDER_BACKUP
                        ' subfolder of the database folder when DirectoryCreate reports success,
                        ' and otherwise the database folder itself. Either way, backups have a
                        ' place to go when the subfolder cannot be made.
                        SetXml_KeyValue(Constants.XML_KEY_BACKUPDIRECTORY, Path.Combine(GetXml_KeyString(XmlDocReference, _
                                                                                                         Constants.XML_KEY_DATABASERFC838, _
                                                                                                         String.Empty), _
                                                                                        Constants.FOLDER_BACKUP), String.Empty)
                    Else
                        SetXml_KeyValue(Constants.XML_KEY_BACKUPDIRECTORY, GetXml_KeyString(XmlDocReference, _
                                                                                            Constants.XML_KEY_DATABASERFC838, _
                                                                                            String.Empty), String.Empty)
                    End If

                End If


                ' Si la base de données est stockée dans le répertoire de l'exécutable
                ' le dossier de la base de données est utilisé
                ' sinon indique le dossier temp du système
                ' (Par sécurité au cas où le dossier de démarrage de l'application est accessible en écriture)
                If oFileFolder.FileExists(Path.Combine(Application.StartupPath, _
                              Constants.FILENAME_ACCESS_BDD_COCKPIT)) Then

                    ' sDirBackup only chooses the folder that is cleaned of leftover in-progress
                    ' files; backups themselves are read and written in stPathFile further down.
                    ' When a file named FILENAME_ACCESS_BDD_COCKPIT exists in the startup folder,
                    ' the folder of stPathFileDB is cleaned. Otherwise a folder named after
                    ' MSG_TIT_F_LOGIN under the system temp directory is cleaned.
                    sDirBackup = Path.GetDirectoryName(stPathFileDB)

                Else

                    sDirBackup = Path.Combine(My.Computer.FileSystem.SpecialDirectories.Temp, _
                                              Constants.MSG_TIT_F_LOGIN)

                End If

                ' List starts as an empty list rather than Nothing. FilesListPath then replaces
                ' it, and the Nothing test below guards whatever that call returns.
                List = New ArrayList()

                ' Vérifier qu'il y a un dossier temp
                If oFileFolder.DirectoryExists(sDirBackup) Then

                    List = oFileFolder.FilesListPath(sDirBackup)

                    ' Vérifier qu'il y a des fichiers à traiter dans le dossier temp
                    If Not List Is Nothing Then
                        ' A file is deleted only when its bare name both starts with
                        ' FILEFOLDER_RENAME_PROGRESS and ends with FILENAME_EXTENSION_DB_COCKPIT,
                        ' compared without regard to case. The existence check skips entries that
                        ' are no longer on disk.
                        For i = 0 To List.Count - 1

                            ' verif chaque fichier
                            If Path.GetFileName(List(i).ToString).StartsWith(Constants.FILEFOLDER_RENAME_PROGRESS, StringComparison.OrdinalIgnoreCase) _
                            AndAlso Path.GetFileName(List(i).ToString).EndsWith(Constants.FILENAME_EXTENSION_DB_COCKPIT, StringComparison.OrdinalIgnoreCase) Then
                                If oFileFolder.FileExists(List(i).ToString) Then
                                    oFileFolder.FileDelete(List(i).ToString, String.Empty)
                                End If
                            End If

                        Next
                    End If
                End If

                ' Si le dossier n'existe pas afficher popup en demandant si must créer le dossier ou sélectionner le dossier
                bFolderOK = False
                ' stPathFile is the folder where backups are listed and written. It starts as the
                ' backup setting and changes only when the user answers No in the loop below.
                stPathFile = GetXml_KeyString(XmlDocReference, Constants.XML_KEY_BACKUPDIRECTORY, String.Empty)

                ' Repeats until the configured backup folder exists or the user's answer ends the
                ' prompt. Yes tries to create the folder and loops to check again, so the same
                ' question returns if creation failed. No accepts the database folder as the
                ' backup location. Cancel leaves with bFolderOK still False, which skips all
                ' backup work below without any report.
                Do

                    If oFileFolder.DirectoryExists(GetXml_KeyString(XmlDocReference, Constants.XML_KEY_BACKUPDIRECTORY, String.Empty)) Then

                        bFolderOK = True

                    Else


                        ' The STR_F_LOGIN_4210 text is formatted with the backup folder as its
                        ' first argument and the database folder as its second. Its three buttons
                        ' map to the three cases that follow.
                        Select Case oMsg.ShowDialog(String.Format(oRM.GetString("STR_F_LOGIN_4210"), _
                                                                  GetXml_KeyString(XmlDocReference, _
                                                                                   Constants.XML_KEY_BACKUPDIRECTORY, _
                                                                                   String.Empty), _
                                                                  GetXml_KeyString(XmlDocReference, _
                                                                                   Constants.XML_KEY_DATABASERFC838, _
                                                                                   String.Empty)), _
                                                    Constants.MSG_TIT_F_LOGIN, _
                                                    MessageBoxButtons.YesNoCancel, _
                                                    MessageBoxIcon.Question, _
                                                    MessageBoxDefaultButton.Button1, _
                                                    FormStartPosition.CenterParent)

                            Case DialogResult.Yes ' Nouveau dossier

                                ' The setting is not changed here. The next pass re-reads the same
                                ' key and tests the folder that was just requested.
                                oFileFolder.DirectoryCreate(GetXml_KeyString(XmlDocReference, Constants.XML_KEY_BACKUPDIRECTORY, String.Empty))
                                ' Loop

                            Case DialogResult.No

                                ' Answering No ends the loop as a success, but the backup setting
                                ' stays as it was. Only this run uses the database folder, so the
                                ' prompt can come back on the next run.
                                bFolderOK = True
                                stPathFile = GetXml_KeyString(XmlDocReference, Constants.XML_KEY_DATABASERFC838, String.Empty)

                            Case Else ' Cancel

                                ' Quitter
                                Exit Do

                        End Select

                    End If

                    ' DoEvents lets the form handle pending window messages between passes of the
                    ' prompt loop.
                    Application.DoEvents()

                Loop Until bFolderOK


                If bFolderOK Then

                    ''
                    '' Gestion backup
                    ''

                    ' on stocke dansn Array List la liste de tous les fichiers de backup
                    Dim backupFiles As New ArrayList
                    ' Every entry of backupFiles is read below as text whose first eight
                    ' characters are a yyyyMMdd date. An entry that is shorter, not numeric there,
                    ' or not a valid calendar date makes Substring, CInt or the Date constructor
                    ' throw. That ends the method in the catch with a cancelled login.
                    backupFiles = CallbackHub.GetFileArrayList(stPathFile)

                    ' When the KEEPBACKUPFIRTDAYMONTH setting is True, entries dated strictly
                    ' before today minus MONTHDURATION days are deleted. With MONTHDURATION 30, a
                    ' backup 31 days old is earlier than the cutoff and is deleted. One exactly 30
                    ' days old compares equal and is kept. A duration of 0 deletes every backup
                    ' dated before today.
                    If GetXml_KeyBoolean(XmlDocReference, Constants.XML_KEY_KEEPBACKUPFIRTDAYMONTH, String.Empty) Then
                        If Not backupFiles Is Nothing Then
                            For i = 0 To backupFiles.Count - 1

                                Dim mDate As Date
                                mDate = New Date(CInt(backupFiles(i).ToString.Substring(0, 4)), CInt(backupFiles(i).ToString.Substring(4, 2)), CInt(backupFiles(i).ToString.Substring(6, 2)))

                                ' je compare la date des backup avec la date du jour moins la durée de conservation
                                ' Ceux qui sont plus petit, sont supprimés

                                If Date.Compare(mDate, System.DateTime.Today.AddDays(-1 * GetXml_KeyInteger(XmlDocReference, Constants.XML_KEY_MONTHDURATION, String.Empty))) < 0 Then
                                    Dim xFile As String
                                    ' The file path is rebuilt from the entry. It is the part of
                                    ' FILENAME_ACCESS_BDD_COCKPIT before its first dot, then an
                                    ' underscore, then the entry text, then the rest of the name
                                    ' from that dot on, all inside stPathFile. For a database
                                    ' named base.ext and an entry E, this gives base_E.ext.
                                    xFile = Path.Combine(stPathFile, Constants.FILENAME_ACCESS_BDD_COCKPIT.Substring(0, Constants.FILENAME_ACCESS_BDD_COCKPIT.IndexOf(Constants.SIGN_DOT, StringComparison.OrdinalIgnoreCase)) + Constants.SIGN_UNDERSCORE + backupFiles(i).ToString + Constants.FILENAME_ACCESS_BDD_COCKPIT.Substring(Constants.FILENAME_ACCESS_BDD_COCKPIT.IndexOf(Constants.SIGN_DOT, StringComparison.OrdinalIgnoreCase)))
                                    oFileFolder.FileDelete(xFile, String.Empty)
                                End If

                            Next
                        End If
                    End If

                    ' Permet de s'assurer qu'un seul fichier backup par jour
                    ' Maintenant, on peut le créer

                    ' Fichier avec date du jour uniquement au format yyyyMMdd
                    Dim sDate As String
                    Dim sFileBackup_DateOfDay As String
                    ' Today's backup name follows the same pattern as the pruned files, with
                    ' today's date in FORMAT_DATE_YYYYMMDD. The FileExists tests below therefore
                    ' allow at most one copy per calendar day, whichever rule is active.
                    sDate = DateTime.Now.ToString(Constants.FORMAT_DATE_YYYYMMDD)

                    ' On construit le chemin exact du fichier suivant le $sDate
                    sFileBackup_DateOfDay = Path.Combine(stPathFile, Constants.FILENAME_ACCESS_BDD_COCKPIT.Substring(0, Constants.FILENAME_ACCESS_BDD_COCKPIT.IndexOf(Constants.SIGN_DOT, StringComparison.OrdinalIgnoreCase)) + Constants.SIGN_UNDERSCORE + sDate.ToString() + Constants.FILENAME_ACCESS_BDD_COCKPIT.Substring(Constants.FILENAME_ACCESS_BDD_COCKPIT.IndexOf(Constants.SIGN_DOT, StringComparison.OrdinalIgnoreCase)))

                    ' The daily setting takes precedence. When it is True the monthly setting is
                    ' never read, and a copy is made only if today's file is missing.
                    If GetXml_KeyBoolean(XmlDocReference, Constants.XML_KEY_CREATEBACKUPEVERYDAY, String.Empty) Then
                        ' je créer le backup seulement si il n'existe pas !
                        If Not oFileFolder.FileExists(sFileBackup_DateOfDay) Then
                            ' The STR_F_LOGIN_4211 message is sent before FileCopy starts, so it
                            ' is out while the database file is being copied.
                            If _loginWorker.IsBusy Then
                                _loginWorker.ReportProgress(29, _
                                                   New Object() {oRM.GetString("STR_F_LOGIN_4211"), _
                                                                 String.Empty, _
                                                                 Nothing, _
                                                                 Nothing})
                            Else
                                DisplayLog(oRM.GetString("STR_F_LOGIN_4211"))
                            End If
                            oFileFolder.FileCopy(stPathFileDB, sFileBackup_DateOfDay, String.Empty)
                        End If

                    ElseIf GetXml_KeyBoolean(XmlDocReference, Constants.XML_KEY_CREATEBACKUPMONTHLY, String.Empty) Then

                        ' Si le dernier backup date de plus de X jours, je créer le backup
                        ' sinon je ne fais rien

                        Dim CreateBackup As Boolean
                        ' Under the monthly rule, a copy is due when there is no list, when the
                        ' list is empty, or when the last entry is at least DAYCREATEBACKUP days
                        ' old. The last entry is taken as the newest backup, so this rule relies
                        ' on the list being in ascending date order. With DAYCREATEBACKUP 7, a
                        ' last backup 7 days old compares equal to the cutoff and triggers a copy,
                        ' while one 6 days old does not.
                        CreateBackup = False
                        ' si on ne possède pas une liste de fichiers, je créer
                        If backupFiles Is Nothing Then
                            CreateBackup = True
                        ElseIf backupFiles.Count < 1 Then
                            ' JE créer la création du backup
                            CreateBackup = True
                        Else

                            ' On a des fichiers de backup, il y a un dernier fichier de backup à l'index backupFiles.Count -1 (pas besoin de trier sort=descending)

                            dtYi = New Date(CInt(backupFiles(backupFiles.Count - 1).ToString.Substring(0, 4)), CInt(backupFiles(backupFiles.Count - 1).ToString.Substring(4, 2)), CInt(backupFiles(backupFiles.Count - 1).ToString.Substring(6, 2)))

                            ' je compare la date du dernier fichier avec la date du jour -X jours !

                            ' Comparer à la différence 0
                            ' Si valeur reste -, dernier backup plus petit que la différence demandée
                            ' Si valeur > 0 backup plus récent que la différence demandée

                            If Date.Compare(dtYi, System.DateTime.Today.AddDays(-1 * GetXml_KeyInteger(XmlDocReference, Constants.XML_KEY_DAYCREATEBACKUP, String.Empty))) <= 0 Then

                                CreateBackup = True
                            End If

                        End If


                        ' Fichier créé si le dernier fichier à plus de X jours
                        If CreateBackup AndAlso Not oFileFolder.FileExists(sFileBackup_DateOfDay) Then

                            ' Even when a copy is due, it is skipped if today's file already
                            ' exists. This keeps the one-copy-per-day rule shared with the daily
                            ' branch.
                            If _loginWorker.IsBusy Then
                                _loginWorker.ReportProgress(29, _
                                                   New Object() {oRM.GetString("STR_F_LOGIN_4211"), _
                                                                 String.Empty, _
                                                                 Nothing, _
                                                                 Nothing})
                            Else
                                DisplayLog(oRM.GetString("STR_F_LOGIN_4211"))
                            End If
                            oFileFolder.FileCopy(stPathFileDB, sFileBackup_DateOfDay, String.Empty)

                        End If

                    End If

                    ' This success report is sent whenever a backup folder was settled, including
                    ' runs where neither rule made a copy.
                    If _loginWorker.IsBusy Then
                        _loginWorker.ReportProgress(29, _
                                           New Object() {String.Empty, _
                                                         "La sauvegarde de la base à été effectué avec succes.", _
                                                         Nothing, _
                                                         Nothing})
                    Else
                        WriteLog("Backup database", "La sauvegarde de la base à été effectué avec succes.")
                    End If

                End If

            End If

        Catch ex As Exception

            ' For any exception in the rotation, the database path is reset and Cancel is sent.
            ' ValidateDatabase and LoginDataSession both test Cancel before doing their work.
            Reset_stPathFileDB()
            If _loginWorker.IsBusy Then
                _loginWorker.ReportProgress(31, _
                                   New Object() {oRM.GetString("STR_F_LOGIN_4215"), _
                                                 ex.Message & Environment.NewLine & ex.StackTrace, _
                                                 LoginStatus.Cancel, _
                                                 Nothing})
            Else
                DisplayLog(oRM.GetString("STR_F_LOGIN_4215"))
                WriteLog("Backup database", ex.Message & Environment.NewLine & ex.StackTrace)
                LoginStatusChanged(LoginStatus.Cancel)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Confirms the database file accepts a connection, asks CheckVersion what state the database
    ''' is in, and acts on the answer. UpToDate ends in Success with nothing else done. A failed
    ''' check switches to read-only mode. OK leads to an import, a rebuild and, when the converted
    ''' file is found, a background conversion on the shared worker. The failure paths send Cancel
    ''' or FaultCritical. The missing-file path and the exception path also reset the database path.
    ''' </summary>
    Private Sub ValidateDatabase()

        Dim sPathFileDB As String

        Try

            If eLoginStatus <> LoginStatus.Cancel Then
                FormCallbacks.LogStep(SharedContext.Timer, "La demande d'annulation de la fenêtre est activée")

                If _loginWorker.IsBusy Then
                    _loginWorker.ReportProgress(30, _
                                       New Object() {oRM.GetString("STR_F_LOGIN_4221"), _
                                                     "Vérification des évolutions de la base de données", _
                                                     Nothing, _
                                                     Nothing})
                Else
                    DisplayLog(oRM.GetString("STR_F_LOGIN_4221"))
                    WriteLog("Update database", "Vérification des évolutions de la base de données")
                End If

                ''
                '' Ouverture de la connexion sur un seul utilisateur car access
                ''
                If oFileFolder.FileExists(stPathFileDB) Then

                    ' Opening and closing at once only checks that the file accepts this
                    ' connection string. A failure goes to the catch, which reports 4227 and
                    ' cancels.
                    ' The data layer keeps the connection open after a query: it is closed before its path is set.
                    oConnection.Close()
                    oConnection.ConnectionString = Get_ConnectionString(stPathFileDB)
                    oConnection.Open()
                    oConnection.Close()

                    ' CheckVersion receives the database path, True and an empty string. Only the
                    ' four results listed are handled, so any other value leaves the status
                    ' unchanged and reports nothing.
                    Select Case CheckVersion(stPathFileDB, True, String.Empty)

                        Case LoginPathResult.OK

                            If _loginWorker.IsBusy Then
                                _loginWorker.ReportProgress(31, _
                                   New Object() {oRM.GetString("STR_F_LOGIN_4222"), _
                                                 "La base de données est correcte et les disques sont OK !", _
                                                 Nothing, _
                                                 Nothing})
                            Else
                                DisplayLog(oRM.GetString("STR_F_LOGIN_4222"))
                                WriteLog("Update database", "La base de données est correcte et les disques sont OK !")
                            End If

                            ' ImportFileToDirectory receives the database file and the configured
                            ' database folder. A True result leads on to TryBuildDatabase. False
                            ' cancels the login with STR_F_LOGIN_4232.
                            If ImportFileToDirectory(stPathFileDB, _
                                                    GetXml_KeyString(XmlDocReference, _
                                                                     Constants.XML_KEY_DATABASERFC838, _
                                                                     String.Empty)) Then

                                If _loginWorker.IsBusy Then
                                    _loginWorker.ReportProgress(32, _
                                                       New Object() {String.Empty, _
                                                                     "La mise à jour de la base de données a échoué !", _
                                                                     Nothing, _
                                                                     Nothing})
                                Else
                                    WriteLog("Update database", "La mise à jour de la base de données a échoué !")
                                End If

                                ' TryBuildDatabase is called with False as its second argument.
                                ' When it fails, the login is cancelled with empty message and log
                                ' slots, so the user sees no text for this case.
                                If TryBuildDatabase(stPathFileDB, False) Then

                                    ' Copy File
                                    ' Connecter à la base SQL copie access
                                    ' Conversion de la base ACCESS dans SQL
                                    If _loginWorker.IsBusy Then
                                        _loginWorker.ReportProgress(33, _
                                                           New Object() {oRM.GetString("STR_F_LOGIN_4224"), _
                                                                         "Copie pour la conversion de la base de données actuel en SQL", _
                                                                         Nothing, _
                                                                         Nothing})
                                    Else
                                        DisplayLog(oRM.GetString("STR_F_LOGIN_4224"))
                                        WriteLog("Update database", "Copie pour la conversion de la base de données actuel en SQL")
                                    End If

                                    If oFileFolder.DirectoryExists(GetXml_KeyString(XmlDocReference, _
                                                                                    Constants.XML_KEY_DATABASERFC838, _
                                                                                    String.Empty)) Then

                                        ' The converted database is expected as
                                        ' FILENAME_ACCESS_BDD_COCKPIT_SQLITE inside the configured
                                        ' database folder. A missing file is reported as
                                        ' STR_F_LOGIN_4225 and a missing folder as
                                        ' STR_F_LOGIN_4223, both as FaultCritical.
                                        sPathFileDB = Path.Combine(GetXml_KeyString(XmlDocReference, _
                                                                                    Constants.XML_KEY_DATABASERFC838, _
                                                                                    String.Empty), _
                                                                      Constants.FILENAME_ACCESS_BDD_COCKPIT_SQLITE)

                                        If oFileFolder.FileExists(sPathFileDB) Then

                                            If SharedContext.Worker.IsBusy Then
                                                ' Probleme de thread
                                            Else

                                                ' The status is set to CancelFinalToCheck before the
                                                ' shared worker starts, and that value makes
                                                ' LoginDataSession skip its whole body. The form
                                                ' passes itself and the converted file's path to the
                                                ' shared worker as a two-item array. When that
                                                ' worker is already busy, neither the status nor the
                                                ' worker changes here.
                                                eLoginStatus = LoginStatus.CancelFinalToCheck

                                                SharedContext.Worker.RunWorkerAsync(New Object() {Me, _
                                                                                    sPathFileDB})
                                            End If

                                        Else

                                            ' Échec d'accès à de la base de sauvegarde
                                            If _loginWorker.IsBusy Then
                                                _loginWorker.ReportProgress(34, _
                                                                   New Object() {oRM.GetString("STR_F_LOGIN_4225"), _
                                                                                 "La conversion de la base de données actuel en SQL acces à échouée!", _
                                                                                 LoginStatus.FaultCritical, _
                                                                                 Nothing})
                                            Else
                                                DisplayLog(oRM.GetString("STR_F_LOGIN_4225"))
                                                WriteLog("Update database", "La conversion de la base de données actuel en SQL acces à échouée!")
                                                LoginStatusChanged(LoginStatus.FaultCritical)
                                            End If

                                            ' On arrete tout
                                        End If


                                    Else

                                        ' Échec de la création de la base SQL
                                        If _loginWorker.IsBusy Then
                                            _loginWorker.ReportProgress(34, _
                                                               New Object() {oRM.GetString("STR_F_LOGIN_4223"), _
                                                                             "La conversion de la base de données actuel en SQL acces à échouée!", _
                                                                             LoginStatus.FaultCritical, _
                                                                             Nothing})
                                        Else
                                            DisplayLog(oRM.GetString("STR_F_LOGIN_4223"))
                                            WriteLog("Update database", "La conversion de la base de données actuel en SQL acces à échouée!")
                                            LoginStatusChanged(LoginStatus.FaultCritical)
                                        End If

                                    End If

                                Else

                                    If _loginWorker.IsBusy Then
                                        _loginWorker.ReportProgress(33, _
                                                           New Object() {String.Empty, _
                                                                         String.Empty, _
                                                                         LoginStatus.Cancel, _
                                                                         Nothing})
                                    Else
                                        LoginStatusChanged(LoginStatus.Cancel)
                                    End If

                                End If

                            Else

                                If _loginWorker.IsBusy Then
                                    _loginWorker.ReportProgress(32, _
                                       New Object() {oRM.GetString("STR_F_LOGIN_4232"), _
                                                    "La connexion SQL ! Lancement de OSC !", _
                                                    LoginStatus.Cancel, _
                                                    Nothing})

                                Else
                                    DisplayLog(oRM.GetString("STR_F_LOGIN_4232"))
                                    WriteLog("Update database", "La connexion SQL ! Lancement de OSC !")
                                    LoginStatusChanged(LoginStatus.Cancel)
                                End If

                            End If

                        Case LoginPathResult.CheckAveryFail

                            ' Read-only mode is set before the DB Cockpit plugin data is reset.
                            ' The plugin is therefore reloaded with the flag already in place, and
                            ' FaultCritical is reported afterwards.
                            AppState.SetReadOnlyMode(True)
                            CType(Get_Plugin(Constants.PLUGIN_DB_COCKPIT, True), IPlugin).ResetData() ' Rechargement des données de DB Cockpit

                            If _loginWorker.IsBusy Then
                                _loginWorker.ReportProgress(31, _
                                   New Object() {oRM.GetString("STR_F_LOGIN_4226"), _
                                                    "Les disques du serveur sont HS ! La base est par sécurité en lecture seule !", _
                                                    LoginStatus.FaultCritical, _
                                                    Nothing})
                            Else
                                DisplayLog(oRM.GetString("STR_F_LOGIN_4226"))
                                WriteLog("Update database", "Les disques du serveur sont HS ! La base est par sécurité en lecture seule !")
                                LoginStatusChanged(LoginStatus.FaultCritical)
                            End If


                        ' CheckNotMade cancels the login with STR_F_LOGIN_4231.
                        Case LoginPathResult.CheckNotMade

                            If _loginWorker.IsBusy Then
                                _loginWorker.ReportProgress(31, _
                                   New Object() {oRM.GetString("STR_F_LOGIN_4231"), _
                                                    "L'exécutable Python de mise à jour de la base de données est introuvable.", _
                                                    LoginStatus.Cancel, _
                                                    Nothing})
                            Else
                                DisplayLog(oRM.GetString("STR_F_LOGIN_4231"))
                                WriteLog("Update database", "L'exécutable Python de mise à jour de la base de données est introuvable.")
                                LoginStatusChanged(LoginStatus.Cancel)
                            End If


                        ' UpToDate is the only result that ends this method with Success, and no
                        ' import or conversion runs for it.
                        Case LoginPathResult.UpToDate

                            If _loginWorker.IsBusy Then
                                _loginWorker.ReportProgress(33, _
                                   New Object() {String.Empty, _
                                                    String.Empty, _
                                                    LoginStatus.Success, _
                                                    Nothing})
                            Else
                                LoginStatusChanged(LoginStatus.Success)
                            End If

                    End Select

                Else

                    ' A missing database file resets the path and cancels with STR_F_LOGIN_4227.
                    Reset_stPathFileDB()

                    If _loginWorker.IsBusy Then
                        _loginWorker.ReportProgress(31, _
                                               New Object() {oRM.GetString("STR_F_LOGIN_4227"), _
                                                                "Le fichier de base de données est absent !", _
                                                                LoginStatus.Cancel, _
                                                                Nothing})
                    Else
                        DisplayLog(oRM.GetString("STR_F_LOGIN_4227"))
                        WriteLog("Update database", "Le fichier de base de données est absent !")
                        LoginStatusChanged(LoginStatus.Cancel)
                    End If

                End If

            End If

        Catch ex As Exception
            ' The catch reuses the STR_F_LOGIN_4227 message from the missing-file case. A
            ' connection-test failure and any later exception therefore look alike to the user,
            ' while the log keeps the exception text and stack trace.
            Reset_stPathFileDB()
            If _loginWorker.IsBusy Then
                _loginWorker.ReportProgress(31, _
                                   New Object() {oRM.GetString("STR_F_LOGIN_4227"), _
                                                 ex.Message & Environment.NewLine & ex.StackTrace, _
                                                 LoginStatus.Cancel, _
                                                                Nothing})
            Else
                DisplayLog(oRM.GetString("STR_F_LOGIN_4227"))
                WriteLog("Update database", ex.Message & Environment.NewLine & ex.StackTrace)
                LoginStatusChanged(LoginStatus.Cancel)
            End If

        End Try

    End Sub


#End Region

#Region "Login"

    ''' <summary>
    ''' Procédure d'initialisation des variables de connexion, 
    ''' identification des utilisateurs et mise à jour de la date d'accès de l'utilisateur
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub LoginDataSession()

        ' intUserCount receives the ID returned by FindFirstFreeId; a value of 0 skips the access
        ' update and cancels the login.
        Dim intUserCount As Integer ' Obligatoire
        Dim intStoredID As Integer
        Dim strSQL As String
        Dim strError As String
        Dim stTmp() As String

        Try

            ' Gestion des utilisateurs

            If eLoginStatus <> LoginStatus.CancelFinalToCheck Then

                ' CancelFinalToCheck, set by ValidateDatabase when it starts the shared conversion
                ' worker, skips everything here, including the path reset. A plain Cancel only
                ' resets the database path.
                If eLoginStatus <> LoginStatus.Cancel Then

                    FormCallbacks.LogStep(SharedContext.Timer, "Initialirser le combo et le binding de la fenêtre de login")

                    If _loginWorker.IsBusy Then
                        _loginWorker.ReportProgress(35, _
                           New Object() {String.Empty, _
                                            "Liste des utilisateurs de gestion des fichiers", _
                                            Nothing, _
                                            Nothing})
                    Else
                        WriteLog("Login former", "Liste des utilisateurs de gestion des fichiers")
                    End If

                    'This will set the UserID if it is blank
                    intStoredID = GetXml_KeyInteger(XmlDocReference, _
                                                    Constants.XML_KEY_ID_UTILISATEUR, _
                                                    String.Empty)

                    ' La variable UserID qui correspond à l'identifiant de l'utilisateur est affectée si c'est... 0
                    ' Donc au premier lancement
                    ' intStoredID n'est pas enregistré
                    intUserCount = FindFirstFreeId(intStoredID)

                    ' The ID that FindFirstFreeId returns from the stored one is written back only
                    ' when it differs. The settings are therefore left untouched when the stored
                    ' ID is kept.
                    If intStoredID <> intUserCount Then
                        SetXml_KeyValue(Constants.XML_KEY_ID_UTILISATEUR, intUserCount, String.Empty)
                    End If

                    If intUserCount <> 0 Then
                        ' The ID is an Integer joined into the SQL text, so only a number appears
                        ' at that spot. CURRENT_TIMESTAMP lets the database supply the access time
                        ' rather than the client clock.
                        strSQL = "UPDATE UTILISATEUR SET DTE_ACCES = CURRENT_TIMESTAMP WHERE ID_UTILISATEUR = " & intUserCount & ";"
                        strError = String.Empty

                        ' The update runs on oConnection, whose connection string ValidateDatabase
                        ' sets. strError is cleared before the call and is read only after a
                        ' failure.
                        If ExecuteSQLNonQuery(strSQL, oConnection, True, False, False, Nothing, _
                                                   strError) Then
                            If _loginWorker.IsBusy Then
                                _loginWorker.ReportProgress(36, _
                                   New Object() {String.Empty, _
                                                    "Mise à jour de la date d'accès !", _
                                                    LoginStatus.Success, _
                                                    Nothing})
                            Else
                                ' When the worker is idle, this is where the login is granted: the
                                ' access date has been written and Success is set directly.
                                WriteLog("Update log date user", "Mise à jour de la date d'accès !")
                                ' ici on sort avec le authorized user ET le login de windows PAS DE LOG
                                ' Ici ON AUTORISE l'utilisateur


                                LoginStatusChanged(LoginStatus.Success)
                            End If


                        Else

                            Reset_stPathFileDB()
                            ' Splitting on CChar(Environment.NewLine) uses only the first
                            ' character of the newline, a carriage return on Windows. stTmp(0) is
                            ' therefore the error text up to its first line break, and an empty
                            ' error still yields one element.
                            stTmp = strError.Split(CChar(Environment.NewLine))
                            ' This dialog is shown whether or not the worker is busy, and before
                            ' the failure is reported with STR_F_LOGIN_4228 and Cancel.
                            oMsg.ShowDialog(stTmp(0), _
                                            oRM.GetString("STR_F_LOGIN_4221"), _
                                            MessageBoxButtons.OK, _
                                            MessageBoxIcon.Error)

                            If _loginWorker.IsBusy Then
                                _loginWorker.ReportProgress(36, _
                                   New Object() {oRM.GetString("STR_F_LOGIN_4228"), _
                                                    "La connexion à la base de données a échouée >> Si soucis persiste merci de contacter l'administrateur !", _
                                                    LoginStatus.Cancel, _
                                                    Nothing})
                            Else
                                DisplayLog(oRM.GetString("STR_F_LOGIN_4228"))
                                WriteLog("Update log date user", "La connexion à la base de données a échouée >> Si soucis persiste merci de contacter l'administrateur !")
                                LoginStatusChanged(LoginStatus.Cancel)
                            End If

                        End If
                    Else

                        ' A zero ID resets the path and cancels with STR_F_LOGIN_4229, without
                        ' touching the database.
                        Reset_stPathFileDB()

                        If _loginWorker.IsBusy Then
                            _loginWorker.ReportProgress(37, _
                               New Object() {oRM.GetString("STR_F_LOGIN_4229"), _
                                                "La connexion à la base de données a échouée >> Si soucis persiste merci de contacter l'administrateur !", _
                                                LoginStatus.Cancel, _
                                                Nothing})
                        Else
                            DisplayLog(oRM.GetString("STR_F_LOGIN_4229"))
                            WriteLog("Update log date user", "La connexion à la base de données a échouée >> Si soucis persiste merci de contacter l'administrateur !")
                            LoginStatusChanged(LoginStatus.Cancel)
                        End If

                    End If

                Else

                    Reset_stPathFileDB()

                End If

            End If

        Catch ex As Exception

            ' Any exception also resets the path and cancels with STR_F_LOGIN_4229, reported at
            ' value 38 with its message and stack trace.
            Reset_stPathFileDB()
            If _loginWorker.IsBusy Then
                _loginWorker.ReportProgress(38, _
                   New Object() {oRM.GetString("STR_F_LOGIN_4229"), _
                                 ex.Message & Environment.NewLine & ex.StackTrace, _
                                 LoginStatus.Cancel, _
                                 Nothing})
            Else
                DisplayLog(oRM.GetString("STR_F_LOGIN_4229"))
                WriteLog("Update log date user", ex.Message & Environment.NewLine & ex.StackTrace)
                LoginStatusChanged(LoginStatus.Cancel)
            End If

        End Try

    End Sub

#End Region

End Class
