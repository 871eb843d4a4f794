#Region " Imports Namespace "

Imports System.Windows.Forms
Imports GesFineClass
Imports GesFineBdd

#End Region

Public Class LicenseForm

#Region " Constructor "

    Public Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

    End Sub

#End Region

#Region " PRIVATE DECLARE VARIABLES "

    ''' <summary>
    ''' These stay 0 until Set_ScaleVariableForm fills them. If Set_ScalePanel throws first, they
    ''' remain 0, and both Size in Open and MinimumSize in Form_Load use them.
    ''' </summary>
    Private m_Width As Integer = 0
    Private m_Height As Integer = 0

    ''' <summary>
    ''' This is never assigned in this class, so it stays IntPtr.Zero unless set from outside before
    ''' the form closes.
    ''' </summary>
    Public oHandleParent As IntPtr

#End Region

#Region " PROPRIETES "

#End Region

#Region " METHODES "

    ''' <summary>
    ''' Description : Display this Form
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Open()
        ' ShowDialog blocks until the form closes. Any error during setup is reported here instead
        ' of being raised to the caller.
        Try

            'Load Event
            Form_AddHandler()

            'Form Load Language
            Form_LoadRM(Me)

            'Scale Form Controls
            Form_ScaleControl(Me)

            'Declare Var 
            Dim m_Mail As String = String.Empty
            ' If the callback leaves these unchanged, both fields open empty.
            Dim m_License As String = String.Empty

            'Get Stored Mail And License
            Call CallbackHub.TextPairCallback.Invoke(m_Mail, m_License, True)

            'Set Parameters Object on Form
            Me.TB_Mail.Text = m_Mail
            Me.TB_License.Text = m_License

            'Set Focus
            Me.Cancel.Select()

            'Resize Form
            Me.Size = New Size(m_Width, m_Height)

            'Show On Top
            Me.TopMost = True

            'Display Form
            Me.ShowDialog()

        Catch ex As Exception

            'Message
            Call oMsg.ShowDialog(ex.Message & Environment.NewLine &
            ex.StackTrace, My.Resources.Msg_Title_Error, MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try
    End Sub

    ''' <summary>
    ''' Description : Add Handler Object Form
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Form_AddHandler()
        Try
            ' Handlers are attached only before the window exists, so calling Open on an already
            ' created form adds no duplicate handlers.
            If Not Me.Created Then

                'Event Load
                AddHandler Me.Load, AddressOf Form_Load
                AddHandler Me.Shown, AddressOf Form_Shown

                'Event Close
                AddHandler Me.FormClosing, AddressOf Form_Closing
                AddHandler Me.FormClosed, AddressOf Form_Closed

                'Event Click
                AddHandler Me.OK.Click, AddressOf Control_Click
                AddHandler Me.Cancel.Click, AddressOf Control_Click1

                'Event KeyPress
                AddHandler Me.TB_Mail.KeyPress, AddressOf Control_KeyPress
                AddHandler Me.TB_License.KeyPress, AddressOf Control_KeyPress1
            End If

        Catch ex As Exception

            'Message
            Call oMsg.ShowDialog(ex.Message & Environment.NewLine &
            ex.StackTrace, My.Resources.Msg_Title_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Description : Load Language Form
    ''' </summary>
    ''' <param name="Frm">Object Form</param>
    ''' <returns>Boolean</returns>
    ''' <remarks></remarks>
    Private Function Form_LoadRM(ByVal Frm As LicenseForm) As Boolean
        ' The caller ignores the result. A failing lookup leaves every text after it as set by the
        ' designer.
        Try
            'Set Language
            With Frm
                .Text = oRM.GetString("F_Li_Text")
                .L_Mail.Text = oRM.GetString("F_Li_L_Mail_Text")
                .L_License.Text = oRM.GetString("F_Li_L_License_Text")
                ' These reuse the main menu resource strings and keep the designer's three-space
                ' prefix.
                .OK.Text = "   " & oRM.GetString("Form_Main_MainMenu_File_MenuItem_Convert_Text")
                .Cancel.Text = "   " & oRM.GetString("Form_Main_MainMenu_File_MenuItem_Exit_Text")
            End With
            'return true if success
            Return True

        Catch ex As Exception

            'Return False if error
            Return False

        End Try
    End Function

    ''' <summary>
    ''' Description : Scale Form Control
    ''' </summary>
    ''' <param name="Frm">Object Form</param>
    ''' <returns>Boolean</returns>
    ''' <remarks></remarks>
    Private Function Form_ScaleControl(ByVal Frm As LicenseForm) As Boolean
        Try
            'Set Control Form Properties
            With Frm
                .Icon = oIconLogoGesFine
                .Font = oFontMain
            End With

            'Scaling Control
            Call Set_ScalePanel(Me, Me.Controls, Nothing)

            'Set Variable Form Create Resolution
            Call Set_ScaleVariableForm(Me, 360, 195, m_Width, m_Height)

            'return true if success
            Return True

        Catch ex As Exception

            'Return False if error
            Return False

        End Try
    End Function

#End Region

#Region " FORM EVENTS "

    ''' <summary>
    ''' Description : Load Event
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Form_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        Try

            'Set Size Form
            Me.MinimumSize = New Size(m_Width, m_Height)

            'Get Path Engine Help
            Me.HelpProvider.HelpNamespace = GetXml_KeyString(XmlDocReference, "Help", String.Empty)

        Catch ex As Exception

            'Message
            Call oMsg.ShowDialog(ex.Message & Environment.NewLine &
            ex.StackTrace, My.Resources.Msg_Title_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Description : Shown Event
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Form_Shown(ByVal sender As Object, ByVal e As System.EventArgs)
        ' TopMost is set just before ShowDialog and cleared here, so the dialog comes to the front
        ' on opening but does not stay above other windows.
        Me.TopMost = False
    End Sub

    ''' <summary>
    ''' Description : Closing Event Form
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Form_Closing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        ' Runs on closing with True and again on closed with False.
        Call CloseFormTopMost(sender, oHandleParent, True)
    End Sub

    ''' <summary>
    ''' Description : Closed Event Form
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Form_Closed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)
        Call CloseFormTopMost(sender, oHandleParent, False)
    End Sub

#End Region

#Region " CONTROL EVENTS "

    ''' <summary>
    ''' Description : Click Event OK Button
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Control_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The form closes only after the write succeeds. On an error the message is shown and the
        ' dialog stays open with the typed values.
        Try

            'Test Control
            If Me.TB_Mail.Text.Trim = String.Empty OrElse Me.TB_License.Text.Trim = String.Empty Then

                'Message
                Call oMsg.ShowDialog(oRM.GetString("Form_Empty_Data"),
                My.Resources.Msg_Title_Info, MessageBoxButtons.OK, MessageBoxIcon.Information)

                'Exit Code
                Exit Sub
            End If

            'Declare Var
            Dim m_MailInput As String = Me.TB_Mail.Text.Trim
            Dim m_LicenseInput As String = Me.TB_License.Text.Trim
            ' Each field gets its own EncryptData instance, so the mail and the licence are not
            ' encrypted with the same key pair.
            Dim m_oEncrypt_Mail As New EncryptData(Get_StringId(0, Integer.MaxValue), Get_StringId(0, Integer.MaxValue))
            ' The licence encryptor takes the trimmed mail as its second argument, so the stored
            ' licence is tied to the exact mail text saved with it.
            Dim m_oEncrypt_License As New EncryptData(Get_StringId(0, Integer.MaxValue), m_MailInput)
            ' Doubling single quotes keeps ciphertext from ending the SQL string literal. INSERT
            ' OR REPLACE replaces an existing row only when a uniqueness constraint on the table
            ' conflicts; otherwise it adds a row.
            Dim m_Query As String = "INSERT OR REPLACE INTO " & NAME_TABLE_ADMIN & " " &
            "(" & NAME_COLUMN_PASS & "," & NAME_COLUMN_USER & ") " &
            "VALUES ('" &
            m_oEncrypt_Mail.EncryptData(m_MailInput).Replace("'", "''") & "','" &
            m_oEncrypt_License.EncryptData(m_LicenseInput).Replace("'", "''") & "')"

            'Without Transaction
            Call ExecuteSQLNonQuery(m_Query, oConnection, True, True, False, Nothing, String.Empty)

            'Close Form
            Me.Close()

        Catch ex As Exception

            'Message
            Call oMsg.ShowDialog(ex.Message & Environment.NewLine &
            ex.StackTrace, My.Resources.Msg_Title_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Description : Click Event Cancel Button
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Control_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            'Close Form
            Me.Close()

        Catch ex As Exception

            'Message
            Call oMsg.ShowDialog(ex.Message & Environment.NewLine &
            ex.StackTrace, My.Resources.Msg_Title_Error, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Description : KeyPress Event Mail
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Control_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        'Determine if key press is equals to return key.
        Call TB_KeyEnterToTab(e)
    End Sub

    ''' <summary>
    ''' Description : KeyPress Event License
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Control_KeyPress1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        'Determine if key press is equals to return key.
        Call TB_KeyEnterToTab(e)
    End Sub

#End Region

End Class
