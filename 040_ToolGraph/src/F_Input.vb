Imports GesFineBdd.BddMod

Public Class F_Input

    Private ScaleHeightVariable As Int32
    Private ScaleWidthVariable As Int32
    Private objInput As Object
    Private stKindReturnSelectedApply As String
    Public oHandleParent As IntPtr


#Region "Init Form"
    Public Sub Open(ByVal oInputData As Object, ByRef stKindReturnSelected As String)
        Try
            objInput = oInputData
            ' Keeps the incoming value so that any close other than OK or Cancel returns it
            ' unchanged.
            stKindReturnSelectedApply = stKindReturnSelected
            Call SubNew_LoadControlEvent()
            ' Must run before the size lines below, which read the scaled width and height it sets
            ' from the 360 x 155 base.
            Call Set_ControlPropertyToLanguage(Me)
            Me.Text = oRM.GetString("stToolValueModif")
            Me.Size = New Size(ScaleWidthVariable, ScaleHeightVariable)
            ' Brings the dialog to the front only until FormShown clears TopMost.
            Me.TopMost = True
            TB_Input.Select()
            Me.ShowDialog()
            ' Written back only after the modal dialog closes. Closing with the title-bar box
            ' changes neither field, so the caller gets back the value it passed in.
            stKindReturnSelected = stKindReturnSelectedApply
            Exit Sub
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, , MessageBoxButtons.OK, MessageBoxIcon.None)
            Exit Sub
        End Try
    End Sub

#Region "Gestion Event de base"
    Private Sub SubNew_LoadControlEvent()
        Try
            ' Each AddHandler adds another subscription, so attaching twice would run every
            ' handler, including Validate, twice.
            If (Me.Created = False) Then
                AddHandler Load, AddressOf Formload
                AddHandler Shown, AddressOf FormShown
                AddHandler FormClosing, AddressOf FormQuery
                AddHandler FormClosed, AddressOf FormClose
                AddHandler OK.Click, AddressOf Validate
                AddHandler Cancel.Click, AddressOf CancelProg
                AddHandler TB_Input.KeyPress, AddressOf KeyEnterToTab
            End If
            Exit Sub
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, , MessageBoxButtons.OK, MessageBoxIcon.None)
            Exit Sub
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Any error here returns False without a message, and Open ignores the result.
    ''' </summary>
    Private Function Set_ControlPropertyToLanguage(ByVal oForm As F_Input) As Boolean
        Try
            oForm.Icon = oIconLogoGesFine
            oForm.Font = oFontMain
            Call Set_ScalePanel(oForm, oForm.Controls, Nothing)
            Call Set_ScaleVariableForm(oForm, 360, 155, ScaleWidthVariable, ScaleHeightVariable)
            oForm.TB_Input.Font = New Drawing.Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
#End Region

#Region "Gestion Event Form"
    Private Sub Formload(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' The user may enlarge the dialog but not shrink it below its scaled opening size.
            Me.MinimumSize = New System.Drawing.Size(ScaleWidthVariable, ScaleHeightVariable)
            Exit Sub
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, , MessageBoxButtons.OK, MessageBoxIcon.None)
            Exit Sub
        End Try
    End Sub

    Private Sub FormShown(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.TopMost = False
        Exit Sub
    End Sub

    Private Sub FormQuery(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        CloseFormTopMost(sender, oHandleParent, True)
        Exit Sub
    End Sub

    Private Sub FormClose(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)
        CloseFormTopMost(sender, oHandleParent, False)
    End Sub

    Private Sub Validate(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Only an empty string is refused; spaces are accepted as a value.
            If (TB_Input.Text <> String.Empty) Then
                stKindReturnSelectedApply = TB_Input.Text
                Me.Close()
            Else
                oMsg.ShowDialog(oRM.GetString("stInsertValueNotEmpty"), , MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            Exit Sub
        Catch ex As Exception
            ' On error the caller receives an empty string, the same as Cancel.
            stKindReturnSelectedApply = String.Empty
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, , MessageBoxButtons.OK, MessageBoxIcon.None)
            Exit Sub
        End Try
    End Sub

    Private Sub CancelProg(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            stKindReturnSelectedApply = String.Empty
            Me.Close()
            Exit Sub
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, , MessageBoxButtons.OK, MessageBoxIcon.None)
            Exit Sub
        End Try
    End Sub


    Private Sub KeyEnterToTab(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        TB_KeyEnterToTab(e)
    End Sub
#End Region

End Class
