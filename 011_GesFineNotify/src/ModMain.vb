' The start of the notifier and its shared state, names and constants,
' written from the calls of F_Main and F_Setup.
Imports System.Globalization
Imports GesFineBdd.BddMod

''' <summary>The notifier's start and the state its forms share.</summary>
Friend Module ModMain

    ''' <summary>The popup window (F_Setup asks it to check the connection and translate itself).</summary>
    Friend oFormMain As F_Main
    ''' <summary>True while F_Setup fills its language combo.</summary>
    Friend bComboLoading As Boolean
    ''' <summary>True while the popup shows the notifications.</summary>
    Friend IsAlertDisplayed As Boolean
    ''' <summary>The holder connected in the main program and whether it is locked (read beside the database).</summary>
    Friend IdHolderConnected As Integer
    Friend IsHolderLocked As Boolean
    ''' <summary>The holder whose account balances Load_Notifications updated last.</summary>
    Friend v_iHolderBalanceAccountLast As Integer
    ''' <summary>Put before the texts of F_Setup's buttons (their access key).</summary>
    Friend Const TagMenu As String = "&"
    ''' <summary>The data-set table of F_Setup's language combo.</summary>
    Friend Const NameDataSetCulture As String = "Culture"

    ' The columns of the notifications (those of Tnotification) and of the account and idea rows they are made from.
    Friend Const cFieldId As String = sDataSetMainTableNotification_Field_idNotification
    Friend Const cFieldNotificationIdHolder As String = sDataSetMainTableNotification_Field_idHolder
    Friend Const cFieldNotificationIdReference As String = sDataSetMainTableAlert_Field_idReference
    Friend Const cFieldNotificationDateReference As String = sDataSetMainTableAlert_Field_dateLastNotification
    Friend Const cFieldNotificationValueReference As String = sDataSetMainTableNotification_Field_dcValueReference
    Friend Const cFieldNotificationGrowth As String = sDataSetMainTableNotification_Field_idPGrowth
    Friend Const cFieldNotificationType As String = sDataSetMainTableAlert_Field_idAlert
    Friend Const cFieldNotificationCriticality As String = "criticality"
    Friend Const cFieldNotificationIcon As String = sDataSetMainTableNotification_Field_idNotificationIcon
    Friend Const cFieldNotificationTitle As String = "title"
    Friend Const cFieldNotificationText As String = sDataSetMainTableNotification_Field_stText
    Friend Const cFieldNotificationTime As String = sDataSetMainTableNotification_Field_dTime
    Friend Const cFieldNotificationAlreadyShow As String = sDataSetMainTableNotification_Field_yAlreadyShow
    Friend Const cFieldNotificationAmountInfo As String = "AmountInfo"
    Friend Const cFieldNotificationAmountWarning As String = "AmountWarning"
    Friend Const cFieldNotificationAmountVigilance As String = "AmountVigilance"
    Friend Const cFieldAccountID As String = "AccountID"
    Friend Const cFieldAccountFU_LastDueDate As String = "LastDueDate"
    Friend Const cFieldAccountFU_LastAmountDue As String = "LastAmountDue"
    Friend Const cFieldAccountFU_Overdrawn As String = "Overdrawn"
    Friend Const cFieldAccountFU_LastAmountOverdrawn As String = "LastAmountOverdrawn"
    Friend Const cFieldAccountFU_OverdrawnLastConsultation As String = "OverdrawnLastConsultation"
    Friend Const cFieldDevise As String = "Devise"
    Friend Const cFieldDevise_Symbol As String = "Devise_Symbol"
    Friend Const cFieldNade As String = "Nade"
    Friend Const cFieldIdeaId As String = "IdeaId"
    Friend Const cFieldIdeaDateStart As String = "IdeaDateStart"

    ''' <summary>
    ''' Starts the notifier on the database given as first argument (its settings beside it, as the main
    ''' program keeps them), with the popup's timings when they were never set. The tray icon and the check
    ''' timer run; the popup stays hidden until a check shows it (its zero opacity, which hides it on Windows,
    ''' needs a compositing window manager under Mono).
    ''' </summary>
    <STAThread()>
    Friend Sub Main(ByVal args As String())
        Application.EnableVisualStyles()
        If args.Length > 0 Then stPathFileDB = args(0)
        If stPathFileDB <> String.Empty Then
            stPathSetting = IO.Path.Combine(IO.Path.GetDirectoryName(stPathFileDB), NomFicSetting)
            If oFileFolder.FileExists(stPathSetting) Then XmlDocReference.Load(stPathSetting)
        End If
        oConnection = New System.Data.SQLite.SQLiteConnection
        If GetXml_KeyInteger(XmlDocReference, C_XN.TimerReceiptDisconnected) < 1 Then SetXml_KeyValue(C_XN.TimerReceiptDisconnected, 3)
        If GetXml_KeyInteger(XmlDocReference, C_XN.TimeDuration) < 1 Then SetXml_KeyValue(C_XN.TimeDuration, 25)
        oFormMain = New F_Main
        If GetXml_KeyInteger(XmlDocReference, C_XN.SizeX) < 1 Then SetXml_KeyValue(C_XN.SizeX, oFormMain.Width)
        If GetXml_KeyInteger(XmlDocReference, C_XN.SizeY) < 1 Then SetXml_KeyValue(C_XN.SizeY, oFormMain.Height)
        Application.Run()
    End Sub

End Module

''' <summary>The notifier's icon (F_Setup and the message box).</summary>
Friend Module ModResource

    Friend ReadOnly Property IconMain As Icon
        Get
            Return My.Resources.IconNotify
        End Get
    End Property

End Module

''' <summary>The settings keys of the notifier (F_Setup writes the timings under its own names).</summary>
Friend NotInheritable Class C_XN
    Friend Const PositionX As String = "PositionX"
    Friend Const PositionY As String = "PositionY"
    Friend Const SizeX As String = "SizeX"
    Friend Const SizeY As String = "SizeY"
    ''' <summary>Seconds the popup stays (F_Setup: "show history", in seconds).</summary>
    Friend Const TimeDuration As String = "LiquidationInterval"
    ''' <summary>Minutes between two checks (F_Setup: the main timer's interval, in minutes).</summary>
    Friend Const TimerReceiptDisconnected As String = "TimerMainInterval"
    ''' <summary>True while the checks are suspended.</summary>
    Friend Const IsArchived As String = "IsArchived"
    Friend Const Holder_IdHolder As String = "Holder_IdHolder"
    Friend Const Holder_Ark_IsLocked As String = "Holder_Ark_IsLocked"
End Class

''' <summary>Table names of the notifier.</summary>
Friend NotInheritable Class C_TN
    Friend Const Holder As String = "Holder"
    Friend Const Messages As String = "Messages"
    Friend Const MessageAlert As String = "MessageAlert"
End Class

''' <summary>Column names of the notifier (those of the table Holder as the schema has them).</summary>
Friend NotInheritable Class C_DFN
    Friend Const Id As String = "IdHolder"
    Friend Const Ids As String = "Ids"
    Friend Const Name_Crypt As String = "NameCrypted"
    Friend Const Password_Crypt As String = "PasswordCrypted"
    Friend Const IsArchived As String = "Archived"
    Friend Const IsProcessedByHolder As String = "IsProcessedByHolder"
    Friend Const MessageAlert_IsArchived As String = "MessageAlert_IsArchived"
End Class

''' <summary>Text keys of the notifier's messages.</summary>
Friend NotInheritable Class C_CRST
    Friend Const Password_not_match As String = "Password_not_match"
    Friend Const Password_Decrypting_Error As String = "Password_Decrypting_Error"
End Class

''' <summary>Keys of the 16-pixel menu images (MenuImages).</summary>
Friend NotInheritable Class C_Img16
    Friend Const REPLY As String = "Repriser.ico"
End Class

''' <summary>Table names and SQL pieces of the notifications (F_Main.AddNotification).</summary>
Friend NotInheritable Class Constants
    ''' <summary>The database table of the notifications.</summary>
    Friend Const cTnotification As String = "Tnotification"
    ''' <summary>The notifications of the holder in memory.</summary>
    Friend Const cTnotificationPeriodVerify As String = sDataSetMainTableNotification
    Friend Const cNullNumeric As String = "NULL"
    ''' <summary>The end of a statement of the notification log.</summary>
    Friend Const cRB As String = ";"
End Class

''' <summary>How ShowAlert shows the popup: the notifications, after a refresh, to be moved, or on its position page.</summary>
Public Enum NotificationDisplay
    Show
    Refresh
    Move
    SeeMe
End Enum

''' <summary>What the notifier keeps of the holder's updates: the days of the last balance and split updates (in the settings) and two flags of the live import.</summary>
Friend NotInheritable Class HolderInfo

    Private Shared bAutoUpdate As Boolean
    Private Shared bSplitPending As Boolean

    Friend Shared Function Get_DateBalanceAccountLast() As Date
        Return GetXml_KeyDate(XmlDocReference, "DateBalanceAccountLast")
    End Function

    Friend Shared Sub Set_DateBalanceAccountLast(ByVal dDate As Date)
        SetXml_KeyValue("DateBalanceAccountLast", dDate)
    End Sub

    Friend Shared Function Get_DateSplitLast() As Date
        Return GetXml_KeyDate(XmlDocReference, "DateSplitLast")
    End Function

    Friend Shared Sub Set_DateSplitLast(ByVal dDate As Date)
        SetXml_KeyValue("DateSplitLast", dDate)
    End Sub

    ''' <summary>True while the live prices update themselves.</summary>
    Friend Shared Function AutoUpdate() As Boolean
        Return bAutoUpdate
    End Function

    Friend Shared Sub AutoUpdate(ByVal bValue As Boolean)
        bAutoUpdate = bValue
    End Sub

    ''' <summary>True while the splits are still to be computed after an import.</summary>
    Friend Shared Function SplitPending() As Boolean
        Return bSplitPending
    End Function

    Friend Shared Sub SplitPending(ByVal bValue As Boolean)
        bSplitPending = bValue
    End Sub

End Class

''' <summary>Whether the popup was closed by the user (its close button opens it again).</summary>
Friend NotInheritable Class NotifyState

    Private Shared bClosed As Boolean

    Friend Shared Function Closed() As Boolean
        Return bClosed
    End Function

    Friend Shared Sub Closed(ByVal bValue As Boolean)
        bClosed = bValue
    End Sub

End Class

''' <summary>The options of the popup in the settings.</summary>
Friend NotInheritable Class NotifyOptions

    ''' <summary>True when the grid shows no tooltips.</summary>
    Friend Shared ReadOnly Property NoToolTips As Boolean
        Get
            Return GetXml_KeyBoolean(XmlDocReference, "NoToolTips")
        End Get
    End Property

End Class

''' <summary>Watches the user's idle time (F_Main.IdleWatch; nothing creates one yet).</summary>
Friend Class IdleWatcher
End Class

Partial Public Class F_Main

    ''' <summary>The images of F_Setup's menu tree.</summary>
    Friend Function Get_ImageListMenu() As ImageList
        Return MenuImages
    End Function

    ''' <summary>Puts the texts of the popup and its menu in the language of the program.</summary>
    Friend Sub Translate_F_Main()
        NtfIMain.Text = oRM.GetString("mNotifyTitle")
        TsmSectorMonitoring.Text = oRM.GetString("mShowNotification")
        Actualiser.Text = oRM.GetString("mRefreshNotification")
        TsmRefresh.Text = oRM.GetString("mDefinePosition")
        Labels.Text = oRM.GetString("mRunGesFine")
        ThemeMonitoring.Text = oRM.GetString("mSetup")
        PauseMonitoring.Text = oRM.GetString("mDisable")
        QuitApplication.Text = oRM.GetString("mClose")
        LbStop.Text = oRM.GetString("mPosition")
        NumaffCol.HeaderText = oRM.GetString("mNotification")
        DtcrCol.HeaderText = oRM.GetString("mType")
        DcrCol.HeaderText = oRM.GetString("mDate")
    End Sub

End Class

''' <summary>What Load_Notifications asks of the program: its connection and whether today's import is still to do.</summary>
Friend NotInheritable Class AppGlobal

    ''' <summary>The current connection (session) of the notifier, as the main program keeps it in the settings (IdSessionNotify).</summary>
    Friend Shared Function CurrentConnection() As Integer
        Return GetXml_KeyInteger(XmlDocReference, "IdSessionNotify")
    End Function

    ''' <summary>True until the currencies and prices were imported today (the day of the last split).</summary>
    Friend Shared Function Get_ImportCurrencyPriceToday() As Boolean
        Return Date.Compare(HolderInfo.Get_DateSplitLast(), Date.Today) < 0
    End Function

End Class

Partial Public Class F_Main

    Private dLastImportPriceLive As Date

    ''' <summary>True when the live prices were last updated a check interval ago (C_XN.TimerReceiptDisconnected minutes) or more.</summary>
    Private Function ImportPriceLive_Update() As Boolean
        If Date.Now.Subtract(dLastImportPriceLive).TotalMinutes < GetXml_KeyInteger(XmlDocReference, C_XN.TimerReceiptDisconnected) Then Return False
        dLastImportPriceLive = Date.Now
        Return True
    End Function

End Class
