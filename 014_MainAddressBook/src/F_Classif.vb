' Shows a modal dialog where the user picks an address classification from a combo box, and passes
' the chosen id back through a ByRef argument. Open seeds the shared field
' i_classificationid_selected, wires the handlers, applies localized text and scaling, fills the
' combo, then blocks in ShowDialog. The OK and Cancel handlers update that field before closing,
' and Open copies it back once the dialog returns. On close, the temporary classification table is
' dropped from the shared DataSet.
Imports GesFineBdd
Imports GesFineBdd.BddMod

Public Class F_Classif
    Dim iGlobalFormWidth As Integer
    Dim iGlobalFormHeight As Integer
    Private oDialogReturn As Object

    ''' <summary>
    ''' -1 means no selection; Cancel and failed OK clicks set it back to this value.
    ''' </summary>
    Dim i_classificationid_selected As Integer = -1
    Public oHandleParent As IntPtr 'param
    Sub Open(ByRef iIdReturnSelected As Integer)
        Try
            ' Seeding with the caller's id means closing through the window's close box returns
            ' that id unchanged.
            i_classificationid_selected = iIdReturnSelected

            ' Handlers are attached only while the form is not yet created.
            Initialize_Control()
            Initialize_Language(Me)
            Initialize_Display(Me)

            Dim iContactTypeId As Integer

            ' The integer from the plugin script is passed as a filter argument to the combo fill
            ' below.
            iContactTypeId = CInt(BddMod.Run_FunctionStaticFromPlugin(IO.Path.Combine(IO.Path.Combine(FenPrincipale.Info.DirectoryPath, "functions"), "Contact-ContactType.vb"), "get_ContactTypeId_IfContact", String.Empty, Nothing))
            ' The fill works through a DataSet table named GLOBAL_AddressClassification, which
            ' Me_FormClosed removes again.
            Call BddMod.Get_AddressClassificationCombo(Me.CB_Combo, GLOBAL_AddressClassification, iContactTypeId, True, 0, AddressVariable.bGlobalInProgress)

            ' iGlobalFormWidth and iGlobalFormHeight are set by Initialize_Display above, so that
            ' call has to come first.
            Me.Size = New Drawing.Size(iGlobalFormWidth, iGlobalFormHeight)
            ' TopMost is set only until the form is shown, where Me_Shown clears it, so the dialog
            ' first appears above other windows.
            Me.TopMost = True
            Me.ShowDialog()

            ' Runs only after ShowDialog returns, once the click handlers have stored the result.
            iIdReturnSelected = i_classificationid_selected
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message + System.Environment.NewLine + ex.StackTrace, "Error", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

#Region "Initialize"
    Private Sub Initialize_Control()
        Try
            If Me.Created Then
            Else
                AddHandler Me.Load, AddressOf Me_Load
                AddHandler Me.Shown, AddressOf Me_Shown
                AddHandler Me.FormClosing, AddressOf Me_FormClosing
                AddHandler Me.FormClosed, AddressOf Me_FormClosed

                AddHandler Me.OK.Click, AddressOf OKButton_Click
                AddHandler Me.Cancel.Click, AddressOf CancelButton_Click

                AddHandler Me.CB_Combo.KeyDown, AddressOf CB_Combo_KeyDown
            End If
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, "Error", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Function Initialize_Language(ByVal oF_Classif As F_Classif) As Boolean
        Try
            ' Failures return False instead of raising, and Open ignores the result, so missing
            ' resources leave the designer texts in place.
            oF_Classif.Text = oRM.GetString("F_Classif")
            oF_Classif.OK.Text = " " + oRM.GetString("btn_ok")
            oF_Classif.Cancel.Text = " " + oRM.GetString("btn_cancel")

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    Private Function Initialize_Display(ByVal oF_Classif As F_Classif) As Boolean
        Try
            oF_Classif.Icon = oIconLogoGesFine
            oF_Classif.Font = oFontMain

            Call Set_ScalePanel(oF_Classif, oF_Classif.Controls, Nothing)

            ' Scales the 360 by 155 base size into the two size fields.
            Call Set_ScaleVariableForm(oF_Classif, 360, 155, iGlobalFormWidth, iGlobalFormHeight)

            oF_Classif.CB_Combo.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

#End Region

#Region "EventControl"
    Private Sub Me_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            'REM take values in function of scale
            Me.MinimumSize = New System.Drawing.Size(iGlobalFormWidth, iGlobalFormHeight)
            Me.HelpProvider.HelpNamespace = GetXml_KeyString(XmlDocReference, "HelpTipOnLine", String.Empty)

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, "Error", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    
    Private Sub Me_Shown(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.TopMost = False
    End Sub
    Private Sub Me_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        Call CloseFormTopMost(sender, oHandleParent, True)
    End Sub
    Private Sub Me_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)
        Call CloseFormTopMost(sender, oHandleParent, False)

        'RemoveDataSet Temporary
        If Not oDataSetMain Is Nothing Then
            ' Removing the table lets the next fill rebuild it from scratch.
            If Not oDataSetMain.Tables(GLOBAL_AddressClassification) Is Nothing Then oDataSetMain.Tables.Remove(GLOBAL_AddressClassification)
        End If
    End Sub

    Private Sub OKButton_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' A negative value keeps the id the dialog was opened with.
            If CInt(CB_Combo.SelectedValue) >= 0 Then
                i_classificationid_selected = CInt(CB_Combo.SelectedValue)
            End If
            Me.Close()
        Catch ex As Exception
            ' A conversion or close failure reports no selection back to the caller.
            i_classificationid_selected = -1
            BddMod.oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, "Error", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub CancelButton_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            i_classificationid_selected = -1
            Me.Close()
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, "Error", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    'KEY
    Private Sub CB_Combo_KeyDown(ageadrcard As Object, ByVal asKey As KeyEventArgs)
        Call CB_KeyEnterToTab(asKey)
    End Sub
#End Region

End Class
