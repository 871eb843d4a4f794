' Runs the access check inside the login background worker, reporting authorized or denied
' according to the main form's presentation result.
Imports System.Data
Imports System.Data.SqlClient
Imports GesFineClass
Imports GesFineBdd
Imports System.Threading
Partial Public Class F_Login
    Inherits System.Windows.Forms.Form

#Region "Acquisition Param Generaux"
    Private Sub AttemptLogin()
        Try
            FormCallbacks.LogStep(SharedContext.Timer, "op004")

            ' Progress goes out only while the worker is busy; each payload holds user message,
            ' log text, login status and a null slot.
            If _loginWorker.IsBusy Then _loginWorker.ReportProgress(10, New Object() {String.Empty, "Recupération des informations de Connection", Nothing, Nothing})
            'Retour Position Info. Assos.
            If SharedContext.MainForm.Presentation_F_Main() Then
                If _loginWorker.IsBusy Then _loginWorker.ReportProgress(12, New Object() {String.Empty, "Acces Autorisé", GesFineBdd.BddMod.LoginStatus.Account_AccessAuthorized, Nothing})
            Else
                If _loginWorker.IsBusy Then _loginWorker.ReportProgress(12, New Object() {oRM.GetString("Access_Denied"), "Acces non Autorisé", GesFineBdd.BddMod.LoginStatus.Account_AccessDenied, Nothing})
            End If

        Catch ex As Exception
            ' Exceptions become a denied status at progress 13, logging message and stack trace
            ' instead of rethrowing.
            If _loginWorker.IsBusy Then _loginWorker.ReportProgress(13, New Object() {oRM.GetString("Access_Denied"), ex.Message & Environment.NewLine & ex.StackTrace, GesFineBdd.BddMod.LoginStatus.Account_AccessDenied, Nothing})
        End Try
    End Sub
#End Region

End Class
