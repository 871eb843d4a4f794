Imports GesFineBdd.BddMod

''' <summary>
''' The plug-in's main form: the logins of the holder ticked in the holder panel (Get_IdHolderChecked) in a grid, filtered by kind and by a
''' search text. Add and Modify open F_Pass; F_Pass manages the kinds through PassKindAdd,
''' PassKindModify and PassKindDelete. The grid shows the table "Pass" of oDataSetMain.
''' </summary>
Partial Public Class F_PassM

#Region "Declaration des delegate"
    ''' <summary>
    ''' Each delegate field is created with the form and bound to this instance's method, so a
    ''' caller holding the field runs the method on this form.
    ''' </summary>
    Public Delegate Sub LoadMainDelegateHandler(ByVal oRefreshType As RefreshType)
    Public LoadMainDelegate As New LoadMainDelegateHandler(AddressOf LoadMain)

    Public Delegate Sub Translate_F_PassMDelegateHandler(ByVal oF_PassM As F_PassM)
    Public Translate_F_PassMDelegate As New Translate_F_PassMDelegateHandler(AddressOf Translate_F_PassM)

    Public Delegate Sub Presentation_F_PassMDelegateHandler(ByVal oF_PassM As F_PassM)
    Public Presentation_F_PassMDelegate As New Presentation_F_PassMDelegateHandler(AddressOf Presentation_F_PassM)

    ''' <summary>
    ''' Invoking it clears the search text and the kind filter and then reloads, as a click on the
    ''' erase button does.
    ''' </summary>
    Public Btn_Pass_Erase_ClickDelegate As New EventHandler(AddressOf Btn_Pass_Erase_Click)
#End Region

    ''' <summary>The table of the kinds, the one F_Pass names too.</summary>
    Private Const stTableKind As String = "LoginPass"
    ''' <summary>The table of oDataSetMain that the grid shows.</summary>
    Private Const stTablePass As String = "Pass"

    ''' <summary>
    ''' Wires the handlers, only while the form is not created yet (a second call would attach them twice).
    ''' </summary>
    Public Sub Handler_F_PassM()
        Try
            If Me.Created = False Then
                AddHandler Me.Btn_Pass_Add.Click, AddressOf Me.Btn_Pass_Add_Click
                AddHandler Me.Btn_Pass_Modify.Click, AddressOf Me.Btn_Pass_Modify_Click
                AddHandler Me.Btn_Pass_Erase.Click, AddressOf Me.Btn_Pass_Erase_Click
                AddHandler Me.Dgv_Main.CellDoubleClick, AddressOf Me.Dgv_Main_CellDoubleClick
                AddHandler Me.Cb_Pass_Kind.SelectedIndexChanged, AddressOf Me.Cb_Pass_Kind_SelectedIndexChanged
                AddHandler Me.TxtBx_GlobalSearch.TextChanged, AddressOf Me.TxtBx_GlobalSearch_TextChanged
            End If
        Catch ex As Exception
            ' The exception is shown in one dialog, message and stack trace together, and goes no
            ' further.
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Error", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>Returns False on any failure without showing a dialog.</summary>
    Public Function Translate_F_PassM(ByVal oF_PassM As F_PassM) As Boolean
        ' Any exception ends with False and leaves the captions already set in place.
        Try
            oF_PassM.Btn_Pass_Add.Text = oRM.GetString("Pass_Add")
            oF_PassM.Btn_Pass_Modify.Text = oRM.GetString("Pass_Modify")
            oF_PassM.L_Pass_Kind.Text = oRM.GetString("Kind")
            oF_PassM.L_Pass_Search.Text = oRM.GetString("Pass_Search")
            oF_PassM.Btn_Pass_Erase.ToolTipText = oRM.GetString("Pass_Erase")
            oF_PassM.TxtBx_Name.HeaderText = oRM.GetString("Name")
            oF_PassM.TxtBx_Kind.HeaderText = oRM.GetString("Kind")
            oF_PassM.TxtBx_Login.HeaderText = oRM.GetString("Login")
            oF_PassM.TxtBx_eMail.HeaderText = oRM.GetString("eMail")
            oF_PassM.TxtBx_Notes.HeaderText = oRM.GetString("Notes")
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>Returns False on any failure without showing a dialog.</summary>
    Public Function Presentation_F_PassM(ByVal oF_PassM As F_PassM) As Boolean
        Try
            oF_PassM.Font = oFontMain
            Set_ScalePanel(oF_PassM, oF_PassM.Controls, Nothing)
            oF_PassM.Btn_Pass_Add.Image = oIcon.ImageList_generic.Images("icon_passadd.ico")
            oF_PassM.Btn_Pass_Modify.Image = oIcon.ImageList_generic.Images("icon_passmodify.ico")
            oF_PassM.Btn_Pass_Erase.Image = oIcon.ImageList_generic.Images("icon_erase.ico")
            Presentation_DGVReadOnly(oF_PassM.Dgv_Main)
            ' The kind filter offers "all kinds" (0) first and selects the saved kind.
            Get_PassKindCombo(oF_PassM.Cb_Pass_Kind.ComboBox, stTableKind, Get_IdHolderChecked(), True, PassSetting.iKind, PassVariable.bGlobalInProgress)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Reads the logins of the holder from Pass, decrypts them, keeps those of the kind chosen and those
    ''' holding the search text, and shows them. The password stays crypted (F_Pass decrypts it).
    ''' </summary>
    Private Sub LoadMain(ByVal oRefreshType As RefreshType)
        Try
            ' LoadMain is reached from the handlers and through LoadMainDelegate; a form being
            ' disposed or already disposed is left alone.
            If Me.Disposing OrElse Me.IsDisposed Then Exit Sub

            Dim iIdHolder As Integer = Get_IdHolderChecked()
            Dim stTable As String = stTablePass
            Dim oParameters As New GesFineBdd.ParametersSQL
            oParameters.Add("@IdHolder", iIdHolder, DbType.Int32)
            ' The LEFT JOIN keeps logins whose kind is null or no longer in the kind table, their
            ' Pass_Kind then being null. Only the rows of the holder ticked are read, ordered by
            ' Pass_Id.
            LoadTableBddInTableDts(stTable, "SELECT Pass_Id, Pass_IdHolder, Pass_IdKind, Kind_Name AS Pass_Kind, Pass_Name, Pass_UserLogin, Pass_UserPass, Pass_eMail, Pass_Notes FROM Pass LEFT JOIN " & stTableKind & " ON Kind_Id = Pass_IdKind WHERE Pass_IdHolder = @IdHolder ORDER BY Pass_Id", oConnection, oDataSetMain, oParameters)
            Dim oTable As DataTable = oDataSetMain.Tables(stTable)

            Dim iIdKind As Integer = 0
            ' No selected value counts as 0, the "all kinds" entry, so no kind filter is applied.
            If Me.Cb_Pass_Kind.ComboBox.SelectedValue IsNot Nothing Then iIdKind = CInt(Me.Cb_Pass_Kind.ComboBox.SelectedValue)
            ' Leading and trailing spaces are ignored, so a text of spaces only means no search.
            Dim stSearch As String = Me.TxtBx_GlobalSearch.Text.Trim

            ' One decryptor serves the whole loop; it is built from two Get_StringId values, the
            ' second depending on the holder.
            Dim oEncryptData As New GesFineClass.EncryptData(Get_StringId(0, Integer.MaxValue), Get_StringId(iIdHolder, Integer.MaxValue))
            ' Select() returns an array of the rows, so removing rows from the table inside the
            ' loop does not disturb the iteration.
            For Each oRow As DataRow In oTable.Select()
                ' A null kind is read as 0, which never equals a kind chosen in the combo, so a
                ' login without kind is kept only when no kind filter is set.
                Dim iIdKindRow As Integer = If(IsDBNull(oRow("Pass_IdKind")), 0, CInt(oRow("Pass_IdKind")))
                For Each stColumn As String In New String() {"Pass_Name", "Pass_UserLogin", "Pass_eMail", "Pass_Notes"}
                    ' The four text columns are decrypted in place before filtering, so the search
                    ' compares plain text; Pass_UserPass stays crypted and is never searched.
                    oRow(stColumn) = oEncryptData.DecryptData(oRow(stColumn).ToString)
                Next

                ' Example: combo on kind 3 and no search text keeps a row of kind 3 and removes a
                ' row of kind 5 or without kind; with the combo on 0 every row passes this test.
                Dim bKeep As Boolean = (iIdKind <= 0 OrElse iIdKindRow = iIdKind)
                If bKeep AndAlso stSearch <> String.Empty Then
                    bKeep = False
                    For Each stColumn As String In New String() {"Pass_Name", "Pass_UserLogin", "Pass_eMail", "Pass_Notes", "Pass_Kind"}
                        ' Case is ignored under the current culture, and the kind name is searched
                        ' too: "bank" keeps a row named "Bank" as well as one whose kind is
                        ' "Banks".
                        If oRow(stColumn).ToString.IndexOf(stSearch, StringComparison.CurrentCultureIgnoreCase) >= 0 Then bKeep = True
                    Next
                End If
                ' Rows.Remove takes the row out of the table rather than marking it deleted, so
                ' the grid never shows it.
                If Not bKeep Then oTable.Rows.Remove(oRow)
            Next
            ' AcceptChanges marks the decrypted values as unchanged, so the table does not hold
            ' them as pending edits.
            oTable.AcceptChanges()

            ' The grid is bound only when it is not already showing this table object, so a reload
            ' that fills the same table does not rebind it.
            If Not Me.Dgv_Main.DataSource Is oTable Then Me.Dgv_Main.DataSource = oTable
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Error", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>The login of the line selected in the grid, its texts decrypted and its password crypted.</summary>
    Private Function Get_LoginPassSelected(ByRef oLoginPass As LoginPass) As Boolean
        ' Returns False when no line is selected, leaving oLoginPass untouched.
        Dim oRow As DataRow = DGV_Get_DataRowSelected(Me.Dgv_Main, stTablePass, 0)
        If oRow Is Nothing Then Return False
        oLoginPass.iIdLoginPass = CInt(oRow("Pass_Id"))
        oLoginPass.iIdHolder = CInt(oRow("Pass_IdHolder"))
        ' A login without kind gets -1 here, whereas LoadMain reads a null kind as 0.
        oLoginPass.iIdKind = If(IsDBNull(oRow("Pass_IdKind")), -1, CInt(oRow("Pass_IdKind")))
        oLoginPass.stNameDecrypted = oRow("Pass_Name").ToString
        oLoginPass.stLoginDecrypted = oRow("Pass_UserLogin").ToString
        oLoginPass.stPassCrypted = oRow("Pass_UserPass").ToString
        oLoginPass.stMailDecrypted = oRow("Pass_eMail").ToString
        oLoginPass.stNoteDecrypted = oRow("Pass_Notes").ToString
        ' Cleared so that only F_Pass, by setting it, can ask the caller to reload the grid.
        oLoginPass.bNeedUpdateData = False
        Return True
    End Function

    Private Sub Btn_Pass_Add_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' The new login carries only the holder ticked; F_Pass fills the rest.
            Dim oLoginPass As New LoginPass
            oLoginPass.iIdHolder = Get_IdHolderChecked()
            Dim oFormPass As New F_Pass
            oFormPass.eFormType = FormType.Add
            oFormPass.oHandleParent = Me.Handle
            ' The flag is lowered only while F_Pass is open and raised again after it; the catch
            ' raises it too, so an exception cannot leave it lowered.
            PassVariable.bDeSelectOnLostFocusMain = False
            oFormPass.Add(Me, oLoginPass)
            PassVariable.bDeSelectOnLostFocusMain = True
            ' The grid is reloaded only when F_Pass reported a change through bNeedUpdateData.
            If oLoginPass.bNeedUpdateData Then LoadMain(RefreshType.All)
        Catch ex As Exception
            PassVariable.bDeSelectOnLostFocusMain = True
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Error", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub Pass_Modify()
        Try
            Dim oLoginPass As New LoginPass
            ' With no line selected nothing opens.
            If Get_LoginPassSelected(oLoginPass) Then
                Dim oFormPass As New F_Pass
                oFormPass.eFormType = FormType.Modify
                oFormPass.oHandleParent = Me.Handle
                ' Same bracketing of bDeSelectOnLostFocusMain as for Add, with a reload only when
                ' F_Pass changed data.
                PassVariable.bDeSelectOnLostFocusMain = False
                oFormPass.Modify(Me, oLoginPass)
                PassVariable.bDeSelectOnLostFocusMain = True
                If oLoginPass.bNeedUpdateData Then LoadMain(RefreshType.All)
            End If
        Catch ex As Exception
            PassVariable.bDeSelectOnLostFocusMain = True
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Error", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub Btn_Pass_Modify_Click(ByVal sender As Object, ByVal e As EventArgs)
        Pass_Modify()
    End Sub

    Private Sub Dgv_Main_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)
        ' RowIndex is -1 for a double click on the column headers, which opens nothing.
        If e.RowIndex >= 0 Then Pass_Modify()
    End Sub

    ''' <summary>Clears the search text and the kind filter, then reloads once.</summary>
    Private Sub Btn_Pass_Erase_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' Raised so the TextChanged and SelectedIndexChanged handlers return at once while
            ' both controls are cleared; without it each control would trigger its own reload
            ' before the one below.
            PassVariable.bGlobalInProgress = True
            Me.TxtBx_GlobalSearch.Text = String.Empty
            If Me.Cb_Pass_Kind.Items.Count > 0 Then Me.Cb_Pass_Kind.SelectedIndex = 0
            ' Saved as 0 so the next Presentation_F_PassM selects "all kinds" again.
            PassSetting.iKind = 0
            ' Lowered before the reload; the catch lowers it as well.
            PassVariable.bGlobalInProgress = False
            LoadMain(RefreshType.All)
        Catch ex As Exception
            PassVariable.bGlobalInProgress = False
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Error", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub Cb_Pass_Kind_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' Ignored while the form changes controls from code, and while the combo has no selected
        ' value.
        If PassVariable.bGlobalInProgress = False AndAlso Me.Cb_Pass_Kind.ComboBox.SelectedValue IsNot Nothing Then
            ' The kind is stored in PassSetting, which Presentation_F_PassM reads to reselect it.
            PassSetting.iKind = CInt(Me.Cb_Pass_Kind.ComboBox.SelectedValue)
            LoadMain(RefreshType.All)
        End If
    End Sub

    Private Sub TxtBx_GlobalSearch_TextChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' Each change of the text reloads from the database, decrypts and filters again.
        If PassVariable.bGlobalInProgress = False Then LoadMain(RefreshType.All)
    End Sub

#Region "Kinds"
    ''' <summary>The name a kind is given: asked in F_Input; String.Empty when the dialog is cancelled.</summary>
    Private Function Get_KindName() As String
        Dim stName As String = String.Empty
        Dim oF_Input As New ToolGraph.F_Input
        oF_Input.oHandleParent = Me.Handle
        oF_Input.Open(Nothing, stName)
        ' Trimming makes a name of spaces only count as a cancel: "   " gives String.Empty and the
        ' caller stops.
        Return stName.Trim
    End Function

    ''' <summary>Adds a kind to the holder's kinds (table stTable) and selects it in the combo.</summary>
    Public Sub PassKindAdd(ByVal oComboBox As ComboBox, ByVal stTable As String, ByVal iIdHolder As Integer, ByVal bAllKind As Boolean)
        Try
            Dim stName As String = Get_KindName()
            ' A cancelled dialog adds nothing.
            If stName = String.Empty Then Exit Sub
            Dim oParameters As New GesFineBdd.ParametersSQL
            oParameters.Add("@IdHolder", iIdHolder, DbType.Int32)
            oParameters.Add("@Name", stName)
            ' The kind table's name is joined into the statement; the holder and the name go as
            ' parameters.
            If ExecuteSQLNonQuery("INSERT INTO " & stTable & " (Kind_IdHolder, Kind_Name) VALUES (@IdHolder, @Name)", oConnection, True, True, False, oParameters) Then
                ' The new kind's id is taken as the largest Kind_Id of the holder, and the combo
                ' is rebuilt with that id selected.
                Dim iIdKind As Integer = Get_IdMaxTableNoInDataset("Kind_Id", New Integer() {iIdHolder}, New String() {"Kind_IdHolder"}, stTable, oConnection)
                Get_PassKindCombo(oComboBox, stTable, iIdHolder, bAllKind, iIdKind, PassVariable.bGlobalInProgress)
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Error", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>Renames the kind selected in the combo.</summary>
    Public Sub PassKindModify(ByVal oComboBox As ComboBox, ByVal stTable As String, ByVal iIdHolder As Integer, ByVal bAllKind As Boolean)
        Try
            ' A value of 0 or less is the "all kinds" entry, which cannot be renamed.
            If oComboBox.SelectedValue Is Nothing OrElse CInt(oComboBox.SelectedValue) <= 0 Then Exit Sub
            Dim iIdKind As Integer = CInt(oComboBox.SelectedValue)
            Dim stName As String = Get_KindName()
            If stName = String.Empty Then Exit Sub
            Dim oParameters As New GesFineBdd.ParametersSQL
            oParameters.Add("@Name", stName)
            oParameters.Add("@IdKind", iIdKind, DbType.Int32)
            ' The combo is refilled with the renamed kind still selected.
            If ExecuteSQLNonQuery("UPDATE " & stTable & " SET Kind_Name = @Name WHERE Kind_Id = @IdKind", oConnection, True, True, False, oParameters) Then
                Get_PassKindCombo(oComboBox, stTable, iIdHolder, bAllKind, iIdKind, PassVariable.bGlobalInProgress)
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Error", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>Deletes the kind selected in the combo, after the user confirms.</summary>
    Public Sub PassKindDelete(ByVal oComboBox As ComboBox, ByVal stTable As String, ByVal iIdHolder As Integer, ByVal bAllKind As Boolean)
        Try
            ' The "all kinds" entry (0 or less) cannot be deleted.
            If oComboBox.SelectedValue Is Nothing OrElse CInt(oComboBox.SelectedValue) <= 0 Then Exit Sub
            ' The combo text puts the kind's name into the confirmation; No is the default button,
            ' so Enter alone does not delete.
            If oMsg.ShowDialog(String.Format(oRM.GetString("Kind_DeleteConfirm"), oComboBox.Text), oRM.GetString("Kind"), MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                Dim oParameters As New GesFineBdd.ParametersSQL
                oParameters.Add("@IdKind", CInt(oComboBox.SelectedValue), DbType.Int32)
                If ExecuteSQLNonQuery("DELETE FROM " & stTable & " WHERE Kind_Id = @IdKind", oConnection, True, True, False, oParameters) Then
                    ' After the delete the combo is refilled with -1 as the id to select.
                    Get_PassKindCombo(oComboBox, stTable, iIdHolder, bAllKind, -1, PassVariable.bGlobalInProgress)
                End If
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Error", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
#End Region

End Class
