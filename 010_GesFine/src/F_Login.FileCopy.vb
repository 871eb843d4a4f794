' Copies a file whose name starts with "Logs" into a target directory and returns True only when a
' copy succeeds. Each step is reported in one of two ways: through the login background worker
' while it is running, or straight to WriteLog and DisplayLog when it is not. If the target
' directory does not exist, the file is copied into the folder it already sits in, and that folder
' is saved as the "Common.Data.RestDir" setting. Exceptions are caught and logged, and the caller
' gets False.
Imports System.ComponentModel
Imports System.IO

Partial Public Class F_Login

    Inherits System.Windows.Forms.Form

    Private Function ImportFileToDirectory(ByVal filePath As String, ByVal targetDir As String) As Boolean
        Try
            Dim fi As FileInfo = My.Computer.FileSystem.GetFileInfo(filePath)
            ' The name check ignores case, so "logs_a.txt" passes. A file such as "app.log"
            ' returns False without any message.
            If Not fi.Name.StartsWith("Logs", StringComparison.OrdinalIgnoreCase) Then
                Return False
            Else
                If Not GesFineBdd.BddMod.oFileFolder.FileExists(filePath) Then
                    ' While the worker is busy, messages go through ReportProgress with 31 and a
                    ' four-element array holding the display text and the log text. This lets its
                    ' ProgressChanged handler show them, instead of the worker thread calling
                    ' DisplayLog itself.
                    If _loginWorker.IsBusy Then
                        _loginWorker.ReportProgress(31, New Object() {GesFineBdd.BddMod.oRM.GetString("txtLogFileMissing"), "File missing", Nothing, Nothing})
                    Else
                        WriteLog("Info", "File missing")
                        DisplayLog(GesFineBdd.BddMod.oRM.GetString("txtLogFileMissing"))
                    End If
                    Return False
                Else
                    If GesFineBdd.BddMod.oFileFolder.DirectoryExists(targetDir) Then
                        If _loginWorker.IsBusy Then
                            _loginWorker.ReportProgress(31, New Object() {targetDir, String.Empty, Nothing, Nothing})
                        Else
                            DisplayLog(targetDir)
                        End If
                        ' Both the plain name and the ".zip" name are cleared before copying. For
                        ' example, for Logs1.txt this deletes targetDir\Logs1.txt and
                        ' targetDir\Logs1.txt.zip.
                        If GesFineBdd.BddMod.oFileFolder.FileExists(Path.Combine(targetDir, fi.Name)) Then
                            GesFineBdd.BddMod.oFileFolder.FileDelete(Path.Combine(targetDir, fi.Name), String.Empty)
                        End If
                        If GesFineBdd.BddMod.oFileFolder.FileExists(Path.Combine(targetDir, fi.Name & ".zip")) Then
                            GesFineBdd.BddMod.oFileFolder.FileDelete(Path.Combine(targetDir, fi.Name & ".zip"), String.Empty)
                        End If
                        If GesFineBdd.BddMod.oFileFolder.FileCopy(filePath, Path.Combine(targetDir, fi.Name), String.Empty) Then
                            Return True
                        Else
                            Return False
                        End If
                    Else
                        ' The fallback folder is the source file's own directory, taken from
                        ' filePath.
                        Dim fallbackDir As String = Path.GetDirectoryName(filePath)
                        If _loginWorker.IsBusy Then
                            _loginWorker.ReportProgress(31, New Object() {fallbackDir, String.Empty, Nothing, Nothing})
                        Else
                            DisplayLog(fallbackDir)
                        End If
                        If Not GesFineBdd.BddMod.oFileFolder.FileCopy(filePath, Path.Combine(fallbackDir, fi.Name), String.Empty) Then
                            Return False
                        Else
                            If _loginWorker.IsBusy Then
                                _loginWorker.ReportProgress(31, New Object() {GesFineBdd.BddMod.oRM.GetString("txtLogNewDir"), My.Resources.txtLogNewDir2 & fallbackDir, Nothing, Nothing})
                                _loginWorker.ReportProgress(31, New Object() {fallbackDir, String.Empty, Nothing, Nothing})
                            Else
                                WriteLog("Info", My.Resources.txtLogNewDir2 & fallbackDir)
                                DisplayLog(GesFineBdd.BddMod.oRM.GetString("txtLogNewDir"))
                                DisplayLog(fallbackDir)
                            End If
                            ' The fallback folder is saved only after its copy succeeds, so a
                            ' failed copy leaves the stored setting unchanged.
                            GesFineBdd.BddMod.SetXml_KeyValue("Common.Data.RestDir", fallbackDir, String.Empty)
                            Return True
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ' Failures end here, including a bad path given to GetFileInfo.
            If _loginWorker.IsBusy Then
                _loginWorker.ReportProgress(31, New Object() {String.Empty, ex.Message & Environment.NewLine & ex.StackTrace, Nothing, Nothing})
            Else
                WriteLog("Info", ex.Message & Environment.NewLine & ex.StackTrace)
            End If
            Return False
        End Try
    End Function

End Class
