' A modal dialog for creating or editing one checkbook record (name, receipt date, first and last
' number, archived flag) that reports the outcome to its caller. A caller invokes Add or Modify
' with a CheckBookUpd passed by reference. Each of these runs a plugin routine, wires events,
' localizes and scales the form, then blocks in ShowDialog. OK_Click validates the name, writes
' the controls into the shared strCheckBook field and sets dlgresultForm to OK. Once ShowDialog
' returns, Add or Modify reads that field to set UpdateKind and return the record.
#Region "Imports"
Imports System.IO
Imports System.Windows.Forms
Imports GesFineBdd.BddMod
Imports GesFineClass.ClassMod
Imports GesFineMsg
#End Region
Public Class CheckBookForm
#Region "Declaration"
    ''' <summary>
    ''' Passed with the 360 by 270 base size to Set_ScaleVariableForm in Form_ShowInitProperties,
    ''' then used as both the dialog size and its minimum size.
    ''' </summary>
    Private iWidthForm As Integer
    Private iHeightForm As Integer
    ''' <summary>
    ''' Record being edited. It is taken from the caller on entry, overwritten field by field in
    ''' OK_Click, and handed back only when the dialog ends with OK.
    ''' </summary>
    Private strCheckBook As CheckBook
    ''' <summary>
    ''' Stays None unless OK_Click passes validation, so Cancel or the window's close box makes the
    ''' caller receive UpdateKind.None.
    ''' </summary>
    Private dlgresultForm As DialogResult = DialogResult.None
    Private oDGV As DataGridView
    ''' <summary>
    ''' The caller sets this before showing the form, and both closing events pass it to
    ''' CloseFormTopMost.
    ''' </summary>
    Public oHandleParent As IntPtr
    ''' <summary>
    ''' The caller sets this to pick the title in Form_Init; any value other than Add or Modify
    ''' leaves the title unchanged.
    ''' </summary>
    Public eFormType As FormType
#End Region

#Region "Methods"
    ''' <summary>
    ''' Opens an empty entry dialog; on OK the caller's CheckBookUpd is marked Add and receives the
    ''' filled record.
    ''' </summary>
    Public Sub Add(ByRef strCheckBookUpd As CheckBookUpd,
                   ByVal oDGV As DataGridView)
        Try
            Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, AssemblyName),
                                     Form_CH,
                                     CheckBook_Ini,
                                     oRM.GetString("Ini_Definition"), True)
            Me.strCheckBook = strCheckBookUpd.strCheckBook
            Me.oDGV = oDGV
            Me.SetOption_Properties()
            Me.Form_Init(Me)
            Me.Form_ShowInitProperties(Me)
            Me.TB_CH.Select()
            ' Applied after Form_ShowInitProperties because that call is what computes iWidthForm
            ' and iHeightForm.
            Me.Size = New Size(iWidthForm, iHeightForm)
            ' A new checkbook cannot have its archived state changed here, so the box keeps
            ' whatever state it already has.
            Me.CB_Archived.Enabled = False
            ' Keeps the dialog above other windows until it is shown; Form_AfterShown clears the
            ' flag again.
            Me.TopMost = True
            Me.ShowDialog()
            ' The form's own flag is tested rather than the ShowDialog return value, because only
            ' OK_Click sets it.
            If Me.dlgresultForm = DialogResult.OK Then
                strCheckBookUpd.UpdateKind = UpdateType.Add
                strCheckBookUpd.strCheckBook = Me.strCheckBook
            Else
                'abandon
                strCheckBookUpd.UpdateKind = UpdateType.None
            End If
        Catch ex As System.Exception
            ' On an exception strCheckBookUpd is not touched, so UpdateKind keeps whatever value
            ' the caller passed in.
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, "Erreur critique", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Same sequence as Add, except the controls are first loaded from the caller's record and
    ''' focus goes to Cancel.
    ''' </summary>
    Public Sub Modify(ByRef strCheckBookUpd As CheckBookUpd,
                      ByVal oDGV As DataGridView)
        Try
            Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, AssemblyName),
                                     Form_CH,
                                     CheckBook_Ini,
                                     oRM.GetString("Ini_Definition"), True)
            Me.strCheckBook = strCheckBookUpd.strCheckBook
            Me.oDGV = oDGV
            Me.SetOption_Properties()
            Me.Form_Init(Me)
            Me.Form_ShowInitProperties(Me)
            Me.TB_CH.Text = Me.strCheckBook.stNameDecrypted
            Me.DTP_DateReceipt.Value = Me.strCheckBook.dDateReceipt
            ' NumericUpDown.Value throws if the stored number lies outside the control's Minimum
            ' and Maximum. The Catch below then reports the error and the dialog is never shown.
            Me.NUD_NumBegin.Value = Me.strCheckBook.iNumBegin
            Me.NUD_NumEnd.Value = Me.strCheckBook.iNumEnd
            Me.CB_Archived.Checked = Me.strCheckBook.bArchived
            Me.Cancel.Select()
            Me.Size = New Size(iWidthForm, iHeightForm)
            Me.TopMost = True
            Me.ShowDialog()
            If Me.dlgresultForm = DialogResult.OK Then
                strCheckBookUpd.UpdateKind = UpdateType.Modify
                strCheckBookUpd.strCheckBook = Me.strCheckBook
            Else
                'abandon
                strCheckBookUpd.UpdateKind = UpdateType.None
            End If
        Catch ex As System.Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, "Erreur critique", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Event wiring is skipped once the form has been created, which guards against registering the
    ''' same handlers twice.
    ''' </summary>
    Private Sub SetOption_Properties()
        Try
            If Not Created Then
                AddHandler Me.Load, AddressOf Me.Form_OnLoad
                AddHandler Me.Shown, AddressOf Me.Form_AfterShown
                AddHandler Me.FormClosing, AddressOf Me.OnFormClosing
                AddHandler Me.FormClosed, AddressOf Me.OnFormClosed
                AddHandler Me.OK.Click, AddressOf Me.OK_Click
                AddHandler Me.Cancel.Click, AddressOf Me.Cancel_Click
                AddHandler Me.TB_CH.KeyPress, AddressOf Me.TB_KeyPress
                AddHandler Me.DTP_DateReceipt.KeyPress, AddressOf Me.DTP_KeyPress
                AddHandler Me.NUD_NumBegin.KeyDown, AddressOf Me.NUD_NumBegin_KeyDown
                AddHandler Me.NUD_NumBegin.Enter, AddressOf Me.NUD_NumBegin_Enter
                AddHandler Me.NUD_NumEnd.KeyDown, AddressOf Me.NUD_NumEnd_KeyDown
                AddHandler Me.NUD_NumEnd.Enter, AddressOf Me.NUD_NumEnd_Enter
                AddHandler Me.CB_Archived.KeyDown, AddressOf Me.CB_KeyDown
            End If
        Catch ex As System.Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, "Erreur critique", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Sets the title and localized captions; any exception is swallowed and returns False, and
    ''' callers ignore the result.
    ''' </summary>
    Private Function Form_Init(ByVal form As CheckBookForm) As Boolean
        Try
            Select Case form.eFormType
                Case FormType.Add
                    form.Text = oRM.GetString("TextForm_Add")
                Case FormType.Modify
                    form.Text = oRM.GetString("TextForm_Modify")
            End Select
            form.L_Designation.Text = oRM.GetString("L_Designation")
            form.L_DateReceipt.Text = oRM.GetString("L_DateReceipt")
            form.L_NumBegin.Text = oRM.GetString("L_NumBegin")
            form.L_NumEnd.Text = oRM.GetString("L_NumEnd")
            form.CB_Archived.Text = oRM.GetString("CB_Archived")
            ' The leading ampersand turns the first letter into an Alt access key.
            form.OK.Text = "&" + oRM.GetString("OK")
            form.Cancel.Text = "&" + oRM.GetString("Cancel")
            Return True
        Catch ex As System.Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Applies icon, main font and scaling, then makes the four input controls bold on top of the
    ''' main font's existing style.
    ''' </summary>
    Private Function Form_ShowInitProperties(ByVal form As CheckBookForm) As Boolean
        Try
            form.Icon = oIconLogoGesFine
            form.Font = oFontMain
            Set_ScalePanel(form,
                           form.Controls,
                           Nothing)
            Set_ScaleVariableForm(form,
                                  360,
                                  270,
                                  Me.iWidthForm,
                                  Me.iHeightForm)
            form.TB_CH.Font = New Font(oFontMain.Name,
                                       oFontMain.Size,
                                       Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            form.DTP_DateReceipt.Font = New Font(oFontMain.Name,
                                                 oFontMain.Size,
                                                 Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            form.NUD_NumBegin.Font = New Font(oFontMain.Name,
                                              oFontMain.Size,
                                              Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            form.NUD_NumEnd.Font = New Font(oFontMain.Name,
                                            oFontMain.Size,
                                            Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            Return True
        Catch ex As System.Exception
            Return False
        End Try
    End Function

#Region "Events"
    ''' <summary>
    ''' Runs when the dialog loads: fixes the minimum size to the scaled size so the user cannot
    ''' shrink it further, then sets the help file and calls the plugin's header routine.
    ''' </summary>
    Private Sub Form_OnLoad(ByVal sender As System.Object,
                            ByVal e As System.EventArgs)
        Try
            Me.MinimumSize = New Size(iWidthForm,
                                      iHeightForm)
            Me.HelpProvider.HelpNamespace = GetXml_KeyString(XmlDocReference,
                                                             Form_CH_Name,
                                                             String.Empty)
            Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, AssemblyName),
                                     Form_CH,
                                     "Ini_SetGridviewTitleHeader",
                                     True)
        Catch ex As System.Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, "Erreur critique", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' The dialog only needs to be topmost while it first appears, so the flag is dropped once it
    ''' is visible.
    ''' </summary>
    Private Sub Form_AfterShown(ByVal sender As System.Object,
                                ByVal e As System.EventArgs)
        Me.TopMost = False
    End Sub

    ''' <summary>
    ''' CloseFormTopMost is called twice around closing, with True while the form is closing and
    ''' False after it has closed.
    ''' </summary>
    Private Sub OnFormClosing(ByVal sender As Object,
                              ByVal e As FormClosingEventArgs)
        CloseFormTopMost(sender, oHandleParent, True)
    End Sub

    Private Sub OnFormClosed(ByVal sender As Object,
                             ByVal e As FormClosedEventArgs)
        CloseFormTopMost(sender, oHandleParent, False)
    End Sub

    ''' <summary>
    ''' Accepts only a name that is not blank after trimming. Otherwise an error message is shown
    ''' and the dialog stays open with the record unchanged.
    ''' </summary>
    Private Sub OK_Click(ByVal sender As Object,
                         ByVal e As EventArgs)
        Try
            If Not Me.TB_CH.Text.Trim() = String.Empty Then
                'Enregistre
                Me.strCheckBook.stNameDecrypted = Me.TB_CH.Text.Trim()
                ' Only the date part is kept; for example, a picker value of 14:30 on a given day
                ' is stored as midnight of that day.
                Me.strCheckBook.dDateReceipt = Me.DTP_DateReceipt.Value.Date
                Me.strCheckBook.iNumBegin = Me.NUD_NumBegin.Value
                Me.strCheckBook.iNumEnd = Me.NUD_NumEnd.Value
                Me.strCheckBook.bArchived = Me.CB_Archived.Checked
                Me.dlgresultForm = DialogResult.OK
                Me.Close()
            Else
                oMsg.ShowDialog(oRM.GetString("MsgChAccountNoEmpty"),
                                oRM.GetString("Environment_MsgImportantError"),
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Error)
            End If
        Catch ex As System.Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, "Erreur critique", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Closes without touching dlgresultForm, so Add or Modify reports UpdateKind.None.
    ''' </summary>
    Private Sub Cancel_Click(ByVal sender As System.Object,
                             ByVal e As System.EventArgs)
        Try
            Me.Close()
        Catch ex As System.Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, "Erreur critique", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
#End Region
#End Region

    ''' <summary>
    ''' The text box and date picker use the key-press helper, while the numeric boxes and checkbox
    ''' use key-down helpers; each turns Enter into a move to the next field.
    ''' </summary>
    Private Sub TB_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        TB_KeyEnterToTab(e)
    End Sub

    Private Sub DTP_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        TB_KeyEnterToTab(e)
    End Sub

    Private Sub NUD_NumBegin_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        NUD_KeyEnterToTab(e)
    End Sub

    ''' <summary>
    ''' FormType.Add is passed on entry to either numeric box, whether the dialog was opened by Add
    ''' or by Modify.
    ''' </summary>
    Private Sub NUD_NumBegin_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs)
        NUD_Select(Me.NUD_NumBegin, FormType.Add)
    End Sub

    Private Sub NUD_NumEnd_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        NUD_KeyEnterToTab(e)
    End Sub

    Private Sub NUD_NumEnd_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs)
        NUD_Select(Me.NUD_NumEnd, FormType.Add)
    End Sub

    Private Sub CB_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        CB_KeyEnterToTab(e)
    End Sub

End Class
