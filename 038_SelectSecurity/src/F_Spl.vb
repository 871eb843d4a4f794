' Runs a modal dialog that adds or edits one security split, made of a split type, a date, a ratio
' value and a ratio kind. Add or Modify copies the caller's split, builds the form, fills the
' combos and shows it. OK_Click validates the input, writes it into mSecuritySplit and sets
' mDlgResult. The caller then reads the outcome through the ByRef update structure. The caller
' must set eFormType and oHandleParent before calling, because the caption and the close handlers
' read them.
Imports GesFineBdd
Imports GesFineBdd.BddMod

''' -----------------------------------------------------------------------------
''' <summary>
''' Form for adding or modifying a security split line
''' </summary>
''' -----------------------------------------------------------------------------
Public Class F_Spl

#Region "Variables Declarations"

    ''' <summary>
    ''' Base size for the form; used later for Size and MinimumSize.
    ''' </summary>
    Private msngFormWidth As Integer
    Private msngFormHeight As Integer
    Private mSecuritySplit As BddMod.SecuritySplit

    ''' <summary>
    ''' Stays None unless OK_Click passes validation, so closing by Cancel or the window box reports
    ''' no update.
    ''' </summary>
    Private mDlgResult As System.Windows.Forms.DialogResult = DialogResult.None
    ''' <summary>
    ''' Grid row being edited; -1 in Add mode, so the duplicate check in OK_Click compares against
    ''' every row.
    ''' </summary>
    Private miIndexSelectedLine As Integer = -1
    ''' <summary>
    ''' Grid whose row Tags hold SecuritySplit values; it is read only for the duplicate check.
    ''' </summary>
    Private mDGV As DataGridView

    Public oHandleParent As IntPtr
    Public eFormType As BddMod.FormType

#End Region '#Region "Variables Declarations"

#Region "Public Methods & Overloaded"

    ''' <summary>
    ''' Opens the dialog for a new split. When the dialog returns, UpdateKind is Add and strSplit
    ''' holds the entered values if OK succeeded; otherwise UpdateKind is None and strSplit is left
    ''' as passed.
    ''' </summary>
    Public Overloads Sub Add(ByRef strSecuritySplitUpd As BddMod.SecuritySplitUpd, ByVal oDGV As DataGridView)
        Try
            Call BddMod.Run_SubStaticFromPlugin(System.IO.Path.Combine(My.Application.Info.DirectoryPath, f.ao(-1176782692)), f.ao(-1176782710), "SetHandle_LinkedForm", New Object() {BddMod.oRM.GetString("ST_FORM_Edit_Spl"), True})

            ' Working copy that OK_Click fills; it is written back only on OK.
            mSecuritySplit = strSecuritySplitUpd.strSplit
            mDGV = oDGV

            ' Handlers must be wired before the combos are filled and before ShowDialog, so that
            ' load, shown and close events reach this form.
            Call Set_Scale()
            Call Set_FormeCaption_And_Message(Me)
            Call Init_Form(Me)

            ' A new split starts on the Price type; the ratio kind combo is given True, matching
            ' division at index 0.
            Call BddMod.Get_SecuritySplitTypeCombo(Me.CB_SplitType, BddMod.NameTable.Local.SecurityVersion.sTB, BddMod.SSplitType.Price, SecurityVariable.bGlobalInProgress)
            Call BddMod.Get_RatioTypeCombo(Me.CB_RatioKind, BddMod.NameTable.Local.Quotation.sTB, True, SecurityVariable.bGlobalInProgress)

            ' Called directly so the info label matches the preselected type even if filling the
            ' combo raised no change event.
            Call CB_SplitType_Changed(Nothing, Nothing)

            Call Me.DTP_Date.Select()
            Me.Size = New Size(msngFormWidth, msngFormHeight)

            ' Brings the dialog in front at opening; Form_Shown clears the flag once it is
            ' visible.
            Me.TopMost = True
            Me.ShowDialog()

            ' ShowDialog blocks until the form closes, so mDlgResult already holds the final
            ' outcome here.
            If mDlgResult = DialogResult.OK Then
                strSecuritySplitUpd.UpdateKind = BddMod.UpdateType.Add
                strSecuritySplitUpd.strSplit = mSecuritySplit
            Else
                strSecuritySplitUpd.UpdateKind = BddMod.UpdateType.None
            End If


        Catch ex As Exception
            Call BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, BddMod.oRM.GetString("ST_MSG_BOX_Error"), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the dialog prefilled from an existing split. iIndexSelectedLine is that split's grid
    ''' row, so the duplicate check skips it. On OK, UpdateKind becomes Modify; otherwise it becomes
    ''' None.
    ''' </summary>
    Public Overloads Sub Modify(ByRef strSecuritySplitUpd As BddMod.SecuritySplitUpd, ByVal oDGV As DataGridView, ByVal iIndexSelectedLine As Integer)
        Try
            Call BddMod.Run_SubStaticFromPlugin(System.IO.Path.Combine(My.Application.Info.DirectoryPath, f.ao(-1176782692)), f.ao(-1176782710), "SetHandle_LinkedForm", New Object() {BddMod.oRM.GetString("ST_FORM_Edit_Spl"), True})

            mSecuritySplit = strSecuritySplitUpd.strSplit
            mDGV = oDGV
            miIndexSelectedLine = iIndexSelectedLine

            Call Set_Scale()
            Call Set_FormeCaption_And_Message(Me)
            Call Init_Form(Me)

            ' Fills the combos from the stored split before setting date and ratio, so every
            ' control shows the current values.
            Call BddMod.Get_SecuritySplitTypeCombo(Me.CB_SplitType, BddMod.NameTable.Local.SecurityVersion.sTB, strSecuritySplitUpd.strSplit.oSplitType, SecurityVariable.bGlobalInProgress)
            Call CB_SplitType_Changed(Nothing, Nothing)
            Me.DTP_Date.Value = strSecuritySplitUpd.strSplit.dDate
            Call BddMod.Get_RatioTypeCombo(Me.CB_RatioKind, BddMod.NameTable.Local.Quotation.sTB, strSecuritySplitUpd.strSplit.bRatioDivision, SecurityVariable.bGlobalInProgress)
            ' Setting the value raises ValueChanged, so the ratio is reformatted through
            ' NUD_Transaction_Format.
            Me.NUD_Ratio.Value = strSecuritySplitUpd.strSplit.dcRatioValue

            ' Focus starts on Cancel here, while Add starts on the date.
            Call Me.Cancel.Select()
            Me.Size = New Size(msngFormWidth, msngFormHeight)

            Me.TopMost = True
            Me.ShowDialog()

            If mDlgResult = DialogResult.OK Then
                strSecuritySplitUpd.UpdateKind = BddMod.UpdateType.Modify
                strSecuritySplitUpd.strSplit = mSecuritySplit
            Else
                strSecuritySplitUpd.UpdateKind = BddMod.UpdateType.None
            End If


        Catch ex As Exception
            Call BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, BddMod.oRM.GetString("ST_MSG_BOX_Error"), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

#End Region '#Region "Public Methods & Overloaded"

#Region "Private Functions"

    ''' <summary>
    ''' Attaches all event handlers, but only while the form's window does not exist yet.
    ''' </summary>
    Private Sub Set_Scale()
        Try
            If Not (Me.Created) Then
                AddHandler Me.Load, AddressOf Me.Form_Load
                AddHandler Me.Shown, AddressOf Me.Form_Shown
                AddHandler Me.FormClosing, AddressOf Me.Form_Closing
                AddHandler Me.FormClosed, AddressOf Me.Form_Closed

                AddHandler Me.OK.Click, AddressOf Me.OK_Click
                AddHandler Me.Cancel.Click, AddressOf Me.Cancel_Click

                AddHandler Me.DTP_Date.KeyPress, AddressOf Me.TB_KeyPress_EnterToTab

                AddHandler Me.NUD_Ratio.ValueChanged, AddressOf Me.NUD_Transaction_Format
                AddHandler Me.NUD_Ratio.KeyPress, AddressOf Me.NUD_KeyPress_DecimalSeparator
                AddHandler Me.NUD_Ratio.KeyDown, AddressOf Me.NUD_KeyDown_EnterToTab
                AddHandler Me.NUD_Ratio.Enter, AddressOf Me.NUD_Select_Ratio

                AddHandler Me.CB_SplitType.KeyDown, AddressOf Me.CB_KeyDown_EnterToTab
                AddHandler Me.CB_SplitType.SelectedIndexChanged, AddressOf CB_SplitType_Changed
                AddHandler Me.CB_RatioKind.KeyDown, AddressOf Me.CB_RatioKind_KeyDown_EnterToTab
            End If
        Catch ex As Exception
            Call BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, BddMod.oRM.GetString("ST_MSG_BOX_Error"), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Sets localized texts. The title depends on eFormType, and a value other than Add or Modify
    ''' leaves the title unchanged. Returns False on any exception, and callers ignore the result.
    ''' </summary>
    Private Function Set_FormeCaption_And_Message(ByVal frmForm As F_Spl) As Boolean
        Try

            Select Case frmForm.eFormType
                Case FormType.Add
                    frmForm.Text = BddMod.oRM.GetString("ST_FORM_Add_Spl")
                Case FormType.Modify
                    frmForm.Text = BddMod.oRM.GetString("ST_FORM_Edit_Spl")
            End Select

            frmForm.L_SplitType.Text = BddMod.oRM.GetString("ST_LABEL_Edit_SplitType")
            frmForm.L_Date.Text = BddMod.oRM.GetString("ST_LABEL_SecuritySplit_Date")
            frmForm.L_Ratio.Text = BddMod.oRM.GetString("ST_LABEL_Edit_Ratio")
            frmForm.L_RatioKind.Text = BddMod.oRM.GetString("ST_LABEL_RatioDivision")
            frmForm.OK.Text = BddMod.oRM.GetString("ST_FORM_ButtonOK")
            frmForm.Cancel.Text = BddMod.oRM.GetString("ST_FORM_ButtonCancel")

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Applies icon, font and scaling. The 380 by 250 base size and the two size fields go to
    ''' Set_ScaleVariableForm, and those fields then size the form.
    ''' </summary>
    Private Function Init_Form(ByVal frmForm As F_Spl) As Boolean
        Try
            frmForm.Icon = BddMod.oIconLogoGesFine
            frmForm.Font = BddMod.oFontMain

            Call BddMod.Set_ScalePanel(frmForm, frmForm.Controls, Nothing)
            Call BddMod.Set_ScaleVariableForm(frmForm, 380, 250, Me.msngFormWidth, Me.msngFormHeight)

            ' The four input controls get the main font with Bold added to its style, which sets
            ' them apart from the labels.
            Me.CB_SplitType.Font = New Font(BddMod.oFontMain.Name, BddMod.oFontMain.Size, BddMod.Set_FontStyleAddOnly(BddMod.oFontMain.Style, FontStyle.Bold))
            Me.DTP_Date.Font = New Font(BddMod.oFontMain.Name, BddMod.oFontMain.Size, BddMod.Set_FontStyleAddOnly(BddMod.oFontMain.Style, FontStyle.Bold))
            Me.CB_RatioKind.Font = New Font(BddMod.oFontMain.Name, BddMod.oFontMain.Size, BddMod.Set_FontStyleAddOnly(BddMod.oFontMain.Style, FontStyle.Bold))
            Me.NUD_Ratio.Font = New Font(BddMod.oFontMain.Name, BddMod.oFontMain.Size, BddMod.Set_FontStyleAddOnly(BddMod.oFontMain.Style, FontStyle.Bold))

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
#End Region

#Region "Form Events"

    ''' <summary>
    ''' MinimumSize uses the scaled base size, so the user cannot shrink the dialog below it.
    ''' </summary>
    Private Sub Form_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Me.MinimumSize = New Size(Me.msngFormWidth, Me.msngFormHeight)
            ' The help file path comes from the "Doc" key of the reference XML, with an empty
            ' string as the fallback.
            Me.HelpProvider.HelpNamespace = BddMod.GetXml_KeyString(BddMod.XmlDocReference, "Doc", String.Empty)

            Call BddMod.Run_SubStaticFromPlugin(System.IO.Path.Combine(My.Application.Info.DirectoryPath, f.ao(-1176782692)), f.ao(-1176782710), "SetHandle_BeginInit", New Object() {True})
        Catch ex As Exception
            Call BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, BddMod.oRM.GetString("ST_MSG_BOX_Error"), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Clearing TopMost after the first display keeps the dialog from staying above other
    ''' application windows.
    ''' </summary>
    Private Sub Form_Shown(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Me.TopMost = False
        Catch ex As Exception
            Call BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, BddMod.oRM.GetString("ST_MSG_BOX_Error"), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' CloseFormTopMost is called with True here, before closing, and again with False from
    ''' Form_Closed after the form has closed.
    ''' </summary>
    Private Sub Form_Closing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        Call CloseFormTopMost(sender, oHandleParent, True)
    End Sub

    ''' <summary>
    ''' After closing, removes the SecurityVersion and Quotation tables from the shared dataset, the
    ''' same table names used to fill the combos. Each removal is guarded, so a missing dataset or
    ''' table is skipped.
    ''' </summary>
    Private Sub Form_Closed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)
        Try
            Call CloseFormTopMost(sender, oHandleParent, False)

            If Not oDataSetMain Is Nothing Then
                If Not oDataSetMain.Tables(BddMod.NameTable.Local.SecurityVersion.sTB) Is Nothing Then
                    oDataSetMain.Tables.Remove(BddMod.NameTable.Local.SecurityVersion.sTB)
                End If
                If Not oDataSetMain.Tables(BddMod.NameTable.Local.Quotation.sTB) Is Nothing Then
                    oDataSetMain.Tables.Remove(BddMod.NameTable.Local.Quotation.sTB)
                End If
            End If
        Catch ex As Exception
            Call BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, BddMod.oRM.GetString("ST_MSG_BOX_Error"), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

#End Region '#Region "Form Events"

#Region "Component Events"

    ''' <summary>
    ''' A ratio of zero or less is rejected with a message, and the dialog stays open.
    ''' </summary>
    Private Sub OK_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If Not Me.NUD_Ratio.Value > System.Decimal.Zero Then
                Call BddMod.oMsg.ShowDialog(BddMod.oRM.GetString("ST_MSG_BOX_SecuritySplitNull"), BddMod.oRM.GetString("ST_MSG_BOX_AttentionNeed"), MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            Else
                ' Control values are written into mSecuritySplit before the duplicate check. A
                ' rejected entry therefore changes only this copy, and the caller never receives
                ' it because mDlgResult stays None.
                With Me.mSecuritySplit
                    .oSplitType = Me.CB_SplitType.SelectedValue
                    .dDate = Me.DTP_Date.Value.Date

                    .dcRatioValue = Me.NUD_Ratio.Value
                    ' Index 0 of the ratio kind combo means division; any other index means
                    ' multiplication.
                    If Me.CB_RatioKind.SelectedIndex = 0 Then
                        .bRatioDivision = True
                    Else
                        .bRatioDivision = False
                    End If
                End With

                'Cannot have same Day with same SecuritySplit Type 
                Dim bOK As Boolean = True
                ' Rejects a split that shares both the date and the type with another grid row.
                ' For example, a Price split on the same day as an existing Price row fails, while
                ' a Proceed split on that day passes. In Modify mode the edited row's own index is
                ' skipped, so keeping its date is allowed.
                Dim oDGVRow As DataGridViewRow
                Dim oSplitTmp As BddMod.SecuritySplit
                For Each oDGVRow In Me.mDGV.Rows
                    If oDGVRow.Index <> Me.miIndexSelectedLine Then
                        ' Every row Tag must hold a SecuritySplit, otherwise the cast throws and
                        ' the generic error box is shown.
                        oSplitTmp = CType(oDGVRow.Tag, SecuritySplit)

                        If oSplitTmp.dDate = Me.mSecuritySplit.dDate AndAlso oSplitTmp.oSplitType = Me.mSecuritySplit.oSplitType Then
                            bOK = False
                            Exit For
                        End If
                    End If
                Next

                ' Only this path sets OK before closing, which is what makes Add and Modify report
                ' an update.
                If bOK Then
                    Me.mDlgResult = DialogResult.OK
                    Me.Close()
                Else
                    Call BddMod.oMsg.ShowDialog(BddMod.oRM.GetString("ST_MSG_BOX_SpliDate_sameExist"), BddMod.oRM.GetString("ST_MSG_BOX_AttentionNeed"), MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                End If
            End If
        Catch ex As Exception
            Call BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, BddMod.oRM.GetString("ST_MSG_BOX_Error"), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Closes without touching mDlgResult, so the caller receives UpdateKind None.
    ''' </summary>
    Private Sub Cancel_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Me.Close()
        Catch ex As Exception
            Call BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, BddMod.oRM.GetString("ST_MSG_BOX_Error"), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

#Region "Corrective Code for Change Entry"

    Private Sub TB_KeyPress_EnterToTab(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Call BddMod.TB_KeyEnterToTab(e)
    End Sub

    ''' <summary>
    ''' Reformats the ratio through the shared helper on every value change, including values set in
    ''' code.
    ''' </summary>
    Private Sub NUD_Transaction_Format(ByVal sender As Object, ByVal e As System.EventArgs)
        Call BddMod.NUD_Format_Transaction(Me.NUD_Ratio, 15, 0, SecurityVariable.bGlobalInProgress)
    End Sub

    Private Sub NUD_KeyPress_DecimalSeparator(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Call BddMod.NUD_KeyDecimalSeparator(sender, e)
    End Sub

    Private Sub NUD_KeyDown_EnterToTab(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Call BddMod.NUD_KeyEnterToTab(e)
    End Sub

    Private Sub NUD_Select_Ratio(ByVal sender As Object, ByVal e As System.EventArgs)
        Call BddMod.NUD_Select(Me.NUD_Ratio, FormType.Add)
    End Sub

    Private Sub CB_KeyDown_EnterToTab(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Call BddMod.CB_KeyEnterToTab(e)
    End Sub

    ''' <summary>
    ''' Shows the explanation text for the selected split type. Nothing is changed while the global
    ''' in-progress flag is set, and types other than Price and Proceed keep the previous text.
    ''' </summary>
    Private Sub CB_SplitType_Changed(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If Not SecurityVariable.bGlobalInProgress Then
                Select Case CType(Me.CB_SplitType.SelectedValue, BddMod.SSplitType)

                    Case BddMod.SSplitType.Price
                        Me.L_Info.Text = BddMod.oRM.GetString("ST_MSG_BOX_PriceInfo")

                    Case BddMod.SSplitType.Proceed
                        Me.L_Info.Text = BddMod.oRM.GetString("ST_MSG_BOX_ProceedInfo")

                End Select
            End If
        Catch ex As Exception
            Call BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, BddMod.oRM.GetString("ST_MSG_BOX_Error"), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub CB_RatioKind_KeyDown_EnterToTab(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Call BddMod.CB_KeyEnterToTab(e)
    End Sub

#End Region

#End Region '#Region "Component Events"


End Class
