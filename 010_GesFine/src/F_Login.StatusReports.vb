Imports GesFineBdd

Partial Public Class F_Login
    Inherits Form

    ''' <summary>The step numbers of the progress reports (the log category of each report).</summary>
    Private Enum eWpg
        Msg = 10
    End Enum

    ''' <summary>Which imports may use the network (the tag of the main window's network label).</summary>
    Public Structure NetON
        Public bNetONData As Boolean
        Public bNetONCurrency As Boolean
        Public bNetONPrice As Boolean
        Public bNetONIndice As Boolean
        Public bNetONLive As Boolean
    End Structure

    ''' <summary>
    ''' At the start of the program the login works in the background as soon as it shows: first login
    ''' (no database) or connection to the database found, then the main window.
    ''' </summary>
    Private Sub OnLoginFormShown(ByVal sender As Object, ByVal e As EventArgs)
        If bLoadingGesFine AndAlso Not _loginWorker.IsBusy Then _loginWorker.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' A step of the login reports its status: it becomes the login's status and its image shows. A final status
    ''' of the background work (success or failure of the loading, database file not found) ends the login as
    ''' LoginLoadCheck decides; the steps run directly end it by their own call of LoginLoadCheck.
    ''' </summary>
    Private Sub LoginStatusChanged(ByVal eStatus As BddMod.LoginStatus)
        eLoginStatus = eStatus
        Select Case eStatus
            Case BddMod.LoginStatus.Success, BddMod.LoginStatus.LoginSuccess, BddMod.LoginStatus.ChargementOk, BddMod.LoginStatus.Account_AccessAuthorized
                PictureLogo.Image = ImageListLogin.Images("sqlc_ok_24.png")
            Case BddMod.LoginStatus.Failed, BddMod.LoginStatus.LoginFailed, BddMod.LoginStatus.Err, BddMod.LoginStatus.FaultCritical, BddMod.LoginStatus.ChargementERROR, BddMod.LoginStatus.Account_AccessDenied
                PictureLogo.Image = ImageListLogin.Images("sqlc_checknot_24.png")
        End Select
        If _loginWorker.IsBusy AndAlso (eStatus = BddMod.LoginStatus.LoginSuccess OrElse eStatus = BddMod.LoginStatus.LoginFailed OrElse eStatus = BddMod.LoginStatus.LoginAskFileNotFound) Then LoginLoadCheck()
    End Sub

End Class
