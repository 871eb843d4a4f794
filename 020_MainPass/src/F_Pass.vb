' Runs a dialog that creates or edits one login/password record of a holder and writes it to the
' Pass table with every stored field encrypted. The caller sets eFormType, then calls Add or
' Modify. Each of these keeps the F_PassM and LoginPass, wires events, localises and scales the
' form, fills the controls and blocks in ShowDialog. A new name is checked for duplicates when the
' name box loses focus, by decrypting every name the holder already has. OK_Click builds an INSERT
' or an UPDATE from the encrypted text. On close, Me_FormClosed turns the change flags into
' bNeedUpdateData, and Add or Modify copies that value back to the caller once ShowDialog returns.
Imports System.IO
Imports GesFineBdd.BddMod


Partial Public Class F_Pass
    ''' <summary>
    ''' Base form size, assigned only by Set_ScaleVariableForm in Presentation_F_Pass through its
    ''' last two arguments. Add, Modify and Me_Load size the form from these values, so
    ''' Presentation_F_Pass must run before any of them reads the values.
    ''' </summary>
    Private winDatas_Width As Integer, winDatas_Height As Integer
    ''' <summary>
    ''' Record received from the caller. Only its bNeedUpdateData is copied back into the caller's
    ''' ByRef argument after the dialog closes.
    ''' </summary>
    Private oLoginPass As GesFineBdd.BddMod.LoginPass
    ''' <summary>
    ''' bDataChange becomes True after a successful insert in Add mode. bDataPassKindChange becomes
    ''' True when the modify-kind or delete-kind button is clicked. Me_FormClosed reads both flags
    ''' to decide bNeedUpdateData.
    ''' </summary>
    Private bDataChange As Boolean = False, bDataPassKindChange As Boolean = False
    ''' <summary>
    ''' Owner form whose PassKindAdd, PassKindModify and PassKindDelete methods handle the three
    ''' kind buttons.
    ''' </summary>
    Private oF_PassM As F_PassM
    ''' <summary>
    ''' Window handle passed to CloseFormTopMost in both the closing handler and the closed handler.
    ''' </summary>
    Public oHandleParent As IntPtr
    ''' <summary>
    ''' Must be set before Add or Modify is called. It chooses the title and button texts, the
    ''' minimum size, the SQL statement and the rule for bNeedUpdateData.
    ''' </summary>
    Public eFormType As FormType

    ''' <summary>
    ''' New login-pass.
    ''' </summary>
    Public Sub Add(ByVal oF_PassMSelected As F_PassM, ByRef strLoginPassSelected As GesFineBdd.BddMod.LoginPass)
        ' Add mode leaves the fields empty and makes the form taller by LastDataSplitScale so that
        ' L_LastData can show a summary of each record saved. The dialog stays open after each
        ' save so more records can be entered.
        Try
            'Run method Sub of others plugins.
            Dim stPathPlugin As String = System.IO.Path.Combine(My.Application.Info.DirectoryPath, "Plugin2.dll")
            Dim stNameType As String = "Plugin2.DialogFormClass", stNameSub As String = "FNICSSBBGBF"
            ' The same plugin entry point, with the title text and True, is also called in Modify
            ' and at the start of OK_Click. A different entry point is called in Me_Load and after
            ' OK in Add mode.
            Run_SubStaticFromPlugin(stPathPlugin, stNameType, stNameSub, New Object() {oRM.GetString("NewPass_Title"), True})
            '
            oF_PassM = oF_PassMSelected
            oLoginPass = strLoginPassSelected

            ' Handlers must be attached before ShowDialog, because Me_Load and the control events
            ' rely on them.
            Me.gs_ManagedEvents()
            Me.gs_MakeMyWindows(Me)

            Me.Presentation_F_Pass(Me)

            ' Passes -1 where Modify passes the record's kind id, so no existing kind is asked to
            ' be preselected.
            GesFineBdd.BddMod.Get_PassKindCombo(Me.CB_Kind, "LoginPass", oLoginPass.iIdHolder, False, -1, PassVariable.bGlobalInProgress)
            Me.TB_Designation.Select()

            ' Resizing the form also resizes SplitContainer1, which can move its splitter. The
            ' distance is saved before the resize and restored after it.
            Dim iSplitterDistance As Integer = Me.SplitContainer1.SplitterDistance
            Me.Size = New Size(Me.winDatas_Width, Me.winDatas_Height + GesFineBdd.BddMod.LastDataSplitScale)
            Me.SplitContainer1.SplitterDistance = iSplitterDistance
            Me.L_LastData.Height = GesFineBdd.BddMod.LastDataHeightScale
            Me.L_LastData.Location = New Point(Me.L_LastData.Location.X, GesFineBdd.BddMod.LastDataLocationScale)
            Me.L_LastData.Text = GesFineBdd.BddMod.oRM.GetString("LastDataForm_Click")

            ' TopMost is kept only until the Shown event, where Me_Shown clears it again.
            Me.TopMost = True
            Me.ShowDialog()

            ' Runs only after the dialog has closed, because ShowDialog blocks. It carries the
            ' flag set in Me_FormClosed back to the caller.
            strLoginPassSelected.bNeedUpdateData = oLoginPass.bNeedUpdateData
        Catch ex As Exception
            ' Errors are shown with their stack trace and are not rethrown. If the error comes
            ' before ShowDialog, the caller's flag stays as it was.
            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, "Error", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Modify login-pass.
    ''' </summary>
    Public Sub Modify(ByVal oF_PassMSelected As F_PassM, ByRef strLoginPassSelected As GesFineBdd.BddMod.LoginPass)
        ' Same sequence as Add, except that the controls are filled from the record, the last-data
        ' label is hidden and the form keeps its base height.
        Try
            'Run method Sub of others plugins.
            Dim stPathPlugin As String = System.IO.Path.Combine(My.Application.Info.DirectoryPath, "Plugin2.dll")
            Dim stNameType As String = "Plugin2.DialogFormClass", stNameSub As String = "FNICSSBBGBF"
            Run_SubStaticFromPlugin(stPathPlugin, stNameType, stNameSub, New Object() {oRM.GetString("NewPass_Title"), True})
            '
            oF_PassM = oF_PassMSelected
            oLoginPass = strLoginPassSelected

            Me.gs_ManagedEvents()
            Me.gs_MakeMyWindows(Me)

            Me.Presentation_F_Pass(Me)

            'Fill data in controls...
            Me.TB_Designation.Text = oLoginPass.stNameDecrypted
            ' Preselects the record's current kind by passing iIdKind.
            GesFineBdd.BddMod.Get_PassKindCombo(Me.CB_Kind, "LoginPass", oLoginPass.iIdHolder, False, oLoginPass.iIdKind, PassVariable.bGlobalInProgress)

            Me.TB_Login.Text = oLoginPass.stLoginDecrypted
            ' The password is the only field kept encrypted in the record. It is decrypted here
            ' only when a value is stored, and an empty stored value gives an empty box.
            If Not oLoginPass.stPassCrypted = String.Empty Then
                ' The key pair is built from Get_StringId of 0 and of the holder id. The same pair
                ' is used in OK_Click and in the name check, so one holder's rows are encrypted
                ' and decrypted with that holder's id.
                Dim oEncryptData As New GesFineClass.EncryptData(Get_StringId(0, Integer.MaxValue), Get_StringId(oLoginPass.iIdHolder, Integer.MaxValue))
                Me.TB_Password.Text = oEncryptData.DecryptData(oLoginPass.stPassCrypted)
            Else
                Me.TB_Password.Text = String.Empty
            End If
            Me.TB_eMail.Text = oLoginPass.stMailDecrypted
            Me.TB_Notes.Text = oLoginPass.stNoteDecrypted

            Me.L_LastData.Visible = False
            Me.Cancel.Select()

            ' No extra height is added here, since L_LastData is hidden in Modify mode.
            Me.Size = New Size(Me.winDatas_Width, Me.winDatas_Height)

            Me.TopMost = True
            Me.ShowDialog()

            strLoginPassSelected.bNeedUpdateData = oLoginPass.bNeedUpdateData
        Catch ex As Exception
            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, "Error", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub gs_ManagedEvents()
        Try
            ' Created stays False until the window exists. The check keeps the handlers from being
            ' attached twice, which would make each event run its handler twice.
            If Me.Created = False Then
                ''Manage Events forms: 
                AddHandler Load, AddressOf Me.Me_Load
                AddHandler Shown, AddressOf Me.Me_Shown
                AddHandler FormClosing, AddressOf Me.Me_FormClosing
                AddHandler FormClosed, AddressOf Me.Me_FormClosed

                ''Manage Events Control: 
                'TextBoxes:
                AddHandler Me.TB_Designation.Validated, AddressOf Me.TB_Designation_Validated

                'Buttons:
                AddHandler Me.OK.Click, AddressOf Me.OK_Click
                AddHandler Me.Cancel.Click, AddressOf Me.Cancel_Click
                AddHandler Me.Btn_KindAdd.Click, AddressOf Me.Btn_KindAdd_Click
                AddHandler Me.Btn_KindModify.Click, AddressOf Me.Btn_KindModify_Click
                AddHandler Me.Btn_KindDel.Click, AddressOf Me.Btn_KindDel_Click

                'CheckBoxes:
                AddHandler Me.CB_DisplayPassword.CheckedChanged, AddressOf Me.CB_DisplayPassword_CheckedChanged

                ''Manage Events Control: Others Events
                'KeyPress in KeyEnterToTab
                AddHandler Me.TB_Designation.KeyPress, AddressOf Me.TB_Designation_KeyPress
                AddHandler Me.CB_Kind.KeyPress, AddressOf Me.CB_Kind_KeyPress
                AddHandler Me.TB_Login.KeyPress, AddressOf Me.TB_Login_KeyPress

                'KeyDown in KeyEnterToTab
                AddHandler Me.CB_DisplayPassword.KeyDown, AddressOf Me.CB_DisplayPassword_KeyDown

                'KeyPress in KeyEnterToTab with other code
                AddHandler Me.TB_Password.KeyPress, AddressOf Me.TB_Password_KeyPress
                AddHandler Me.TB_eMail.KeyPress, AddressOf Me.TB_eMail_KeyPress
            End If
        Catch ex As Exception
            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, "Error", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Define data with resource languages.
    ''' </summary>
    Private Function gs_MakeMyWindows(oF_Pass As F_Pass) As Boolean
        ' Text depends on eFormType, so that field must already be set. Any value other than Add
        ' or Modify leaves the title, the OK and Cancel texts and L_Last unset. Errors are
        ' swallowed and give False, which Add and Modify ignore.
        Try
            'Set text in all controls (include for translation "Set text in all controls)
            Select Case oF_Pass.eFormType
                Case FormType.Add
                    oF_Pass.Text = oRM.GetString("NewPass_Title")
                    oF_Pass.OK.Text = GesFineBdd.BddMod.GetUnCK() & GesFineBdd.BddMod.oRM.GetString("New")
                    oF_Pass.Cancel.Text = GesFineBdd.BddMod.GetUnCK() & GesFineBdd.BddMod.oRM.GetString("ToClose")
                    oF_Pass.L_Last.Text = oRM.GetString("NewPass_LastData")
                Case FormType.Modify
                    oF_Pass.Text = oRM.GetString("ChangePass_Title")
                    oF_Pass.OK.Text = GesFineBdd.BddMod.GetUnCK() & GesFineBdd.BddMod.oRM.GetString("Modify")
                    ' In Modify mode the Cancel button is labelled with the "Ok" resource, because
                    ' OK_Click closes the form itself after a successful update.
                    oF_Pass.Cancel.Text = GesFineBdd.BddMod.GetUnCK() & GesFineBdd.BddMod.oRM.GetString("Ok")
                    oF_Pass.L_Last.Text = String.Empty
            End Select
            oF_Pass.L_Designation.Text = oRM.GetString("Name")
            oF_Pass.L_Kind.Text = oRM.GetString("Kind")
            oF_Pass.L_Login.Text = oRM.GetString("Login")
            oF_Pass.L_Password.Text = oRM.GetString("Password")
            oF_Pass.CB_DisplayPassword.Text = oRM.GetString("Display")
            oF_Pass.L_eMail.Text = oRM.GetString("eMail")
            oF_Pass.L_Notes.Text = oRM.GetString("Notes")
            'Set text ToolTip
            Dim oToolTipControl As New ToolTip
            'Set the delay for the ToolTip.
            oToolTipControl.AutoPopDelay = 10000
            'Activate the ToolTip.
            oToolTipControl.SetToolTip(oF_Pass.Btn_KindAdd, oRM.GetString("Kind_CreateNew"))
            oToolTipControl.SetToolTip(oF_Pass.Btn_KindModify, oRM.GetString("Kind_ModifySelected"))
            oToolTipControl.SetToolTip(oF_Pass.Btn_KindDel, oRM.GetString("Kind_EraseSelected"))

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Presentation of window.
    ''' </summary>
    Public Function Presentation_F_Pass(oF_Pass As F_Pass) As Boolean
        ' Icons, the user's main font and the scaling are applied here. The base size is also
        ' stored in winDatas_Width and winDatas_Height, which later sizing depends on. Errors give
        ' False, which the callers do not check.
        Try
            'Icon
            oF_Pass.Icon = oIconLogoGesFine
            'Buttons
            oF_Pass.Btn_KindAdd.Image = oIcon.ImageList_generic.Images("icon_kindadd.ico")
            oF_Pass.Btn_KindModify.Image = oIcon.ImageList_generic.Images("icon_kindmodify.ico")
            oF_Pass.Btn_KindDel.Image = oIcon.ImageList_generic.Images("icon_kinddel.ico")
            'Scale and Font :
            'Allow the font defined by the user to apply to the form
            oF_Pass.Font = oFontMain
            'If font of Interface have a sizeF upper at 8, reduces the width of columns data. 
            Set_ScalePanel(oF_Pass, oF_Pass.Controls, Nothing)
            'Set the variables for scale interface...
            Set_ScaleVariableForm(oF_Pass, 435, 425, Me.winDatas_Width, Me.winDatas_Height)
            '
            oF_Pass.TB_Designation.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            oF_Pass.CB_Kind.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            oF_Pass.TB_Login.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))

            ' The last-data label uses the main font one point smaller. For example, a main font
            ' of size 9 gives the label size 8.
            oF_Pass.L_LastData.Font = New Font(oFontMain.Name, oFontMain.Size - 1, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Regular))

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Sub Me_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' The minimum size equals the size set in Add or Modify, so the user cannot shrink the
            ' form below its laid-out height.
            If Me.eFormType = FormType.Add Then
                'Define minimumSize for window Add.
                Me.MinimumSize = New Size(Me.winDatas_Width, Me.winDatas_Height + GesFineBdd.BddMod.LastDataSplitScale)
            Else
                'Define minimumSize for window Modify.
                Me.MinimumSize = New Size(Me.winDatas_Width, Me.winDatas_Height)
            End If

            'Password invisble.
            Me.TB_Password.PasswordChar = "*"c
            Me.TB_Password.UseSystemPasswordChar = True

            'Set oLoginPass.stNameDecrypted.
            oLoginPass.stNameDecrypted = Me.TB_Designation.Text

            ' The help file path is looked up under the key "F_Pass" in the XML reference
            ' document.
            Me.HelpProvider.HelpNamespace = GesFineBdd.BddMod.GetXml_KeyString(GesFineBdd.BddMod.XmlDocReference, "F_Pass", String.Empty)

            'Run method Sub of others plugins.
            Dim stPathPlugin As String = System.IO.Path.Combine(My.Application.Info.DirectoryPath, "Plugin2.dll")
            Dim stNameType As String = "Plugin2.DialogFormClass", stNameSub As String = "CCMHBKNKGJC"
            Run_SubStaticFromPlugin(stPathPlugin, stNameType, stNameSub, New Object() {True})
            '
        Catch ex As Exception
            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, "Error", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub Me_Shown(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Clears TopMost once the form is on screen, so that other windows can cover it again.
        Me.TopMost = False
    End Sub

    Private Sub Me_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs)
        ' CloseFormTopMost is called with True while closing here, and with False again in
        ' Me_FormClosed.
        CloseFormTopMost(sender, oHandleParent, True)
    End Sub

    Private Sub Me_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs)
        Try
            CloseFormTopMost(sender, oHandleParent, False)

            ' Removes any "LoginPass" table left in the shared dataset. This covers the case where
            ' the name check failed after loading the table but before removing it.
            If Not oDataSetMain Is Nothing Then
                If Not oDataSetMain.Tables("LoginPass") Is Nothing Then
                    oDataSetMain.Tables.Remove("LoginPass")
                End If
            End If

            ' In Add mode the flag is recomputed, and is True only if a record was inserted or a
            ' kind was modified or deleted. In Modify mode OK_Click has already set it after a
            ' successful update, and this step can only add a kind change. It is never reset to
            ' False, so closing without saving keeps the value the record arrived with.
            Select Case eFormType
                Case FormType.Add
                    If bDataChange OrElse bDataPassKindChange = True Then
                        oLoginPass.bNeedUpdateData = True
                    Else
                        oLoginPass.bNeedUpdateData = False
                    End If
                Case FormType.Modify
                    If bDataPassKindChange = True Then
                        oLoginPass.bNeedUpdateData = True
                    End If
            End Select
        Catch ex As Exception
            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, "Error", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub TB_Designation_Validated(ByVal sender As Object, ByVal e As EventArgs)
        Try
            'Verification of the name.
            If String.Compare(Me.TB_Designation.Text.Trim, oLoginPass.stNameDecrypted, True) <> 0 Then
                'Si la nouvelle champs du Nom n'est pas la même que le précédent...

                Dim strSQL As String
                ' Only the holder's own rows are read, so the same name is allowed under other
                ' holders.
                strSQL = "SELECT Pass_Name, Pass_UserLogin, Pass_UserPass, Pass_eMail, Pass_Notes " & _
                     "FROM Pass " & _
                     "WHERE Pass_IdHolder = " & CStr(oLoginPass.iIdHolder) & " "
                ' The rows go into the shared oDataSetMain as table "LoginPass", and are removed
                ' again right after the scan.
                GesFineBdd.BddMod.LoadTableBddInTableDts("LoginPass", strSQL, GesFineBdd.BddMod.oConnection, GesFineBdd.BddMod.oDataSetMain, Nothing)
                Dim bExistName As Boolean = False
                Dim oEncryptData As New GesFineClass.EncryptData(Get_StringId(0, Integer.MaxValue), Get_StringId(oLoginPass.iIdHolder, Integer.MaxValue))
                For Each oDataRow As DataRow In GesFineBdd.BddMod.oDataSetMain.Tables("LoginPass").Rows
                    ' Names are stored encrypted, so the SQL cannot compare them. Each row is
                    ' decrypted with the holder's key and compared ignoring case, and the scan
                    ' stops at the first match.
                    If String.Compare(oEncryptData.DecryptData(oDataRow("Pass_Name").ToString), Me.TB_Designation.Text.Trim, True) = 0 Then
                        bExistName = True
                        Exit For
                    End If
                Next
                GesFineBdd.BddMod.oDataSetMain.Tables.Remove("LoginPass")

                ' On a duplicate, Modify restores the old name and Add clears the box. Focus
                ' returns to the name box before the error message is shown.
                If bExistName = True Then
                    Select Case eFormType
                        Case FormType.Modify
                            Me.TB_Designation.Text = oLoginPass.stNameDecrypted
                        Case FormType.Add
                            Me.TB_Designation.Text = String.Empty
                    End Select
                    Me.TB_Designation.Select()
                    GesFineBdd.BddMod.oMsg.ShowDialog(GesFineBdd.BddMod.oRM.GetString("ErrorExistName"), GesFineBdd.BddMod.oRM.GetString("Error"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End If
        Catch ex As Exception
            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, "Error", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub Cancel_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' Closing runs Me_FormClosing and Me_FormClosed, which decide the flag returned to the
            ' caller.
            Me.Close()
        Catch ex As Exception
            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, "Error", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub OK_Click(ByVal sender As Object, ByVal e As EventArgs)
        'On Ok botton click...
        Try
            'Run method Sub of others plugins.
            Dim stPathPlugin As String = System.IO.Path.Combine(My.Application.Info.DirectoryPath, "Plugin2.dll")
            Dim stNameType As String = "Plugin2.DialogFormClass", stNameSub As String = "FNICSSBBGBF"
            Run_SubStaticFromPlugin(stPathPlugin, stNameType, stNameSub, New Object() {oRM.GetString("NewPass_Title"), True})
            '
            If Me.TB_Designation.Text.Trim = String.Empty OrElse Me.CB_Kind.SelectedIndex < 0 OrElse Me.TB_Login.Text.Trim = String.Empty Then
                'Si complétement vide.
                GesFineBdd.BddMod.oMsg.ShowDialog(GesFineBdd.BddMod.oRM.GetString("NewPassError"), GesFineBdd.BddMod.oRM.GetString("Error"), MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                'Si Email = valide ou vide...
                If Not Me.TB_eMail.Text = String.Empty AndAlso Not GesFineBdd.BddMod.Ctrl_EmailCheck(Me.TB_eMail.Text) Then
                    Me.TB_eMail.Select()
                Else
                    'Encrypts data.
                    Dim oEncryptData As New GesFineClass.EncryptData(Get_StringId(0, Integer.MaxValue), Get_StringId(oLoginPass.iIdHolder, Integer.MaxValue))
                    Dim stNameCrypted As String, stPasswordCrypted As String, stLoginCrypted As String
                    stNameCrypted = oEncryptData.EncryptData(Me.TB_Designation.Text.Trim)
                    stLoginCrypted = oEncryptData.EncryptData(Me.TB_Login.Text.Trim)

                    Dim stNotesCrypted, stMailCrypted As String
                    'If Me.TB_Password.Text = String.Empty Then, the action "." stop the variable "stPasswordCrypted" !
                    If Not Me.TB_Password.Text = String.Empty Then
                        stPasswordCrypted = "'" & oEncryptData.EncryptData(Me.TB_Password.Text) & "'"
                    Else
                        stPasswordCrypted = "NULL"
                    End If
                    If Not Me.TB_eMail.Text.Trim = String.Empty Then
                        stMailCrypted = "'" & oEncryptData.EncryptData(Me.TB_eMail.Text.Trim) & "'"
                    Else
                        stMailCrypted = "NULL"
                    End If
                    If Not Me.TB_Notes.Text.Trim = String.Empty Then
                        stNotesCrypted = "'" & oEncryptData.EncryptData(Me.TB_Notes.Text.Trim) & "'"
                    Else
                        stNotesCrypted = "NULL"
                    End If

                    ' Modify updates the row by Pass_Id and closes on success. Add inserts a new
                    ' row under the holder and keeps the dialog open for the next entry.
                    Select Case eFormType
                        Case FormType.Modify
                            Dim strSQL As String = _
                                "UPDATE Pass " & _
                                "SET Pass_IdKind = " & CStr(CInt(Me.CB_Kind.SelectedValue)) & ", " & _
                                   "Pass_Name = '" & stNameCrypted & "', " & _
                                   "Pass_UserLogin = '" & stLoginCrypted & "', " & _
                                   "Pass_UserPass = " & stPasswordCrypted & ", " & _
                                   "Pass_eMail = " & stMailCrypted & ", " & _
                                   "Pass_Notes = " & stNotesCrypted & " " & _
                                   "WHERE Pass_Id = " & CStr(oLoginPass.iIdLoginPass) & " "

                            Dim stCErreurWriteBase As String = String.Empty
                            ' True means the statement succeeded. On failure, the error text
                            ' returned in the last argument is added to the message.
                            If GesFineBdd.BddMod.ExecuteSQLNonQuery(strSQL, GesFineBdd.BddMod.oConnection, True, False, True, Nothing, stCErreurWriteBase) = True Then
                                oLoginPass.bNeedUpdateData = True
                                Me.Close()
                            Else
                                GesFineBdd.BddMod.oMsg.ShowDialog(GesFineBdd.BddMod.oRM.GetString("ErrorOccured") + Environment.NewLine + Environment.NewLine + stCErreurWriteBase, "Error even 16", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        Case FormType.Add
                            Dim strSQL As String = _
                                    "INSERT INTO Pass (Pass_IdHolder, Pass_IdKind, Pass_Name, Pass_UserLogin, Pass_UserPass, Pass_eMail, Pass_Notes) " & _
                                    "VALUES (" & CStr(oLoginPass.iIdHolder) & ", " & _
                                    CStr(CInt(Me.CB_Kind.SelectedValue)) & ", '" & stNameCrypted & "', " & _
                                    "'" & stLoginCrypted & "', " & _
                                    stPasswordCrypted & ", " & _
                                    stMailCrypted & ", " & _
                                    stNotesCrypted & ")"

                            Dim stCErreurWriteBase As String = String.Empty
                            If GesFineBdd.BddMod.ExecuteSQLNonQuery(strSQL, GesFineBdd.BddMod.oConnection, True, False, True, Nothing, stCErreurWriteBase) = True Then
                                ' Marks that at least one record was inserted, so Me_FormClosed
                                ' reports that the data needs updating.
                                bDataChange = True
                                ' L_LastData shows the name, kind and login of the record just
                                ' saved, each on its own line.
                                Me.L_LastData.Text = GesFineBdd.BddMod.oRM.GetString("Name") & _
                                    " " & Me.TB_Designation.Text.Trim & _
                                    Environment.NewLine & GesFineBdd.BddMod.oRM.GetString("Kind") & _
                                    " " & Me.CB_Kind.Text & _
                                    Environment.NewLine & _
                                    GesFineBdd.BddMod.oRM.GetString("Login") & " " & Me.TB_Login.Text.Trim
                                GesFineBdd.BddMod.Presentation_LastDataAdd(Me.L_LastData)
                                ' Clearing the fields does not change stNameDecrypted, which stays
                                ' at the value set at load. The next name typed is therefore still
                                ' checked for duplicates.
                                Me.TB_Designation.Text = String.Empty
                                Me.TB_Login.Text = String.Empty
                                Me.TB_Password.Text = String.Empty
                                Me.TB_eMail.Text = String.Empty
                                Me.TB_Notes.Text = String.Empty
                                Me.TB_Designation.Select()
                            Else
                                GesFineBdd.BddMod.oMsg.ShowDialog(GesFineBdd.BddMod.oRM.GetString("ErrorOccured") + Environment.NewLine + Environment.NewLine + stCErreurWriteBase, "Error even 16", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                    End Select
                End If
            End If

            ' In Add mode this second plugin entry point runs after every OK click, including one
            ' that failed the checks. Modify skips it because a successful update has already
            ' closed the form.
            If Not Me.eFormType = FormType.Modify Then
                'Run method Sub of others plugins.
                Dim stPathPluginReset As String = System.IO.Path.Combine(My.Application.Info.DirectoryPath, "Plugin2.dll")
                Dim stNameTypeReset As String = "Plugin2.DialogFormClass", stNameSubReset As String = "CCMHBKNKGJC"
                Run_SubStaticFromPlugin(stPathPluginReset, stNameTypeReset, stNameSubReset, New Object() {True})
            End If
        Catch ex As Exception
            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, "Error", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub Btn_KindAdd_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' Adding a kind does not set bDataPassKindChange, unlike modifying or deleting one.
        oF_PassM.PassKindAdd(Me.CB_Kind, "LoginPass", oLoginPass.iIdHolder, False)
    End Sub

    Private Sub Btn_KindModify_Click(ByVal sender As Object, ByVal e As EventArgs)
        Me.bDataPassKindChange = True
        oF_PassM.PassKindModify(Me.CB_Kind, "LoginPass", oLoginPass.iIdHolder, False)
    End Sub

    Private Sub Btn_KindDel_Click(ByVal sender As Object, ByVal e As EventArgs)
        Me.bDataPassKindChange = True
        oF_PassM.PassKindDelete(Me.CB_Kind, "LoginPass", oLoginPass.iIdHolder, False)
    End Sub

    Private Sub CB_DisplayPassword_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' Both properties change together, because UseSystemPasswordChar overrides
            ' PasswordChar. Showing plain text needs NullChar and False, and hiding it needs '*'
            ' and True.
            If Me.CB_DisplayPassword.Checked = False Then
                Me.TB_Password.PasswordChar = "*"c
                Me.TB_Password.UseSystemPasswordChar = True
            Else
                Me.TB_Password.PasswordChar = ControlChars.NullChar
                Me.TB_Password.UseSystemPasswordChar = False
            End If
        Catch ex As Exception
            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, "Error", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub TB_Designation_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Passes the key press to the shared TB_KeyEnterToTab helper. The name, kind, login,
        ' password and e-mail handlers all do the same.
        GesFineBdd.BddMod.TB_KeyEnterToTab(e)
    End Sub

    Private Sub CB_Kind_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        GesFineBdd.BddMod.TB_KeyEnterToTab(e)
    End Sub

    Private Sub TB_Login_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        GesFineBdd.BddMod.TB_KeyEnterToTab(e)
    End Sub

    Private Sub CB_DisplayPassword_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs)
        ' The check box uses the KeyDown-based CB_KeyEnterToTab instead of the KeyPress helper
        ' used by the text boxes.
        GesFineBdd.BddMod.CB_KeyEnterToTab(e)
    End Sub

    Private Sub TB_Password_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        GesFineBdd.BddMod.TB_KeyEnterToTab(e)
    End Sub

    Private Sub TB_eMail_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        GesFineBdd.BddMod.TB_KeyEnterToTab(e)
    End Sub

End Class
