' Shows a modal dialog where the user picks a category under a given parent and hands the chosen
' id back to the caller through a ByRef argument. Open stores the parent and the incoming id,
' attaches the event handlers, applies localized texts, icon, font and scaling, and fills two
' combos from the tables "CategoryDisplay" and "CategoryDisplayed". It then blocks in ShowDialog
' and copies the result back. Changing the display combo refills the second combo. OK keeps the
' selected value and Cancel keeps 0. On close, both tables are dropped from the shared DataSet so
' the next Open can build them again.
#Region "Imports"
Imports GesFineClass
Imports GesFineMsg

Imports GesFineBdd.BddMod
#End Region 'Imports

Public Class CategorySelectForm2

    ''' <summary>
    ''' Scaled form size; Open uses it for the initial size and the Load handler uses it for the
    ''' minimum size.
    ''' </summary>
    Private iWidth As Integer
    Private iHeight As Integer

    Private oCatParent As Category
    ''' <summary>
    ''' Result holder that starts as the caller's value, so closing with the window's close box
    ''' returns that value unchanged.
    ''' </summary>
    Private iIdCat_Return As Integer

    ''' <summary>
    ''' Parent window handle passed to CloseFormTopMost in both closing handlers.
    ''' </summary>
    Public oHandleParent As IntPtr

#Region "Open"
    ''' <summary>
    ''' The caller's variable is written only after ShowDialog returns; if anything before that
    ''' throws, the variable keeps its original value.
    ''' </summary>
    Public Sub Open(ByVal strCategorySelected As Category, _
                    ByRef iIdSubCatReturn As Integer)
        Try
            'Ajout dll si besoin
            Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, "GesFineGuiClass.dll"), "GesFineGuiClass", "GesFineGuiClass.MsgVariable", New Object() {oRM.GetString("Msg_DoNotAskAgain"), True})

            'Affectation
            oCatParent = strCategorySelected
            iIdCat_Return = iIdSubCatReturn

            ' Handlers must be attached before ShowDialog, or the Load, Shown and closing logic
            ' never runs.
            _Init_Event()
            ' _Chargement must run before the size is set below, because it passes iWidth and
            ' iHeight to Set_ScaleVariableForm and nothing else in the class assigns them.
            _Init_Var(Me)
            _Chargement(Me)

            ' A parent with iSubCategory above 0 starts in SelectSub mode; a value of 0 or less
            ' starts in Category mode. Both combos are filled with this same mode.
            Dim iMaxItem As CategoryDisplayType
            If oCatParent.iSubCategory > 0 Then
                iMaxItem = CategoryDisplayType.SelectSub

            Else
                iMaxItem = CategoryDisplayType.Category

            End If

            'Chargement datatable
            Get_SubCategoryDisplayCombo(CB_Display, _
                                        "CategoryDisplay", _
                                        iMaxItem, _
                                        CategoryVariable.bGlobalInProgress)
            '
            Get_SubCategoryCombo(Me.CB_Combo, _
                                 "CategoryDisplayed", _
                                 iMaxItem, _
                                 oCatParent, _
                                 CategoryVariable.bGlobalInProgress)
            'Mise en place du bouton cancel
            Cancel.Select()

            'Show
            Size = New Size(iWidth, iHeight)
            ' TopMost is set only so the dialog appears above other windows; _Form_Shown clears it
            ' once the dialog is visible.
            TopMost = True
            ShowDialog()

            'Valeur retourné
            iIdSubCatReturn = iIdCat_Return

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Probleme dans Open de F_CatS", MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try

    End Sub

    Private Sub _Init_Event()
        Try
            ' Handlers are attached only while Created is False, so calling Open again on a form
            ' that is still created does not attach them twice.
            If Created = False Then
                'Loads
                AddHandler Load, AddressOf Chargement
                AddHandler Me.Shown, AddressOf _Form_Shown

                AddHandler Me.FormClosing, AddressOf Me._FormMain_Closing
                AddHandler Me.FormClosed, AddressOf Me._FormMain_Closed

                'Click Menu
                AddHandler Me.OK.Click, AddressOf Me._OK_Click
                AddHandler Me.Cancel.Click, AddressOf Me._Cancel_Click

                'SelectedIndexChanged
                AddHandler Me.CB_Display.SelectedIndexChanged, AddressOf Me._CB_Display_SelectedIndexChanged

                'Keydown
                AddHandler Me.CB_Display.KeyDown, AddressOf _CB_Display_KeyDown
                AddHandler Me.CB_Combo.KeyDown, AddressOf _CB_Combo_KeyDown

            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Probleme dans Open de F_CatS", MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try

    End Sub

    Private Function _Init_Var(ByVal oForm As CategorySelectForm2) As Boolean
        Try
            With oForm
                .Text = oRM.GetString("SelectCategory")
                .L_Display.Text = oRM.GetString("CategoryDisplayThreadAlbumArtist")

                .OK.Text = shortkey & oRM.GetString("MsgYes")
                .Cancel.Text = shortkey & oRM.GetString("MsgNo")

            End With
            Return True

        Catch ex As Exception
            Return False

        End Try
    End Function

    Private Function _Chargement(ByVal oForm As CategorySelectForm2) As Boolean
        Try
            With oForm
                'Form
                'Icone
                .Icon = oIconLogoGesFine

                .Font = oFontMain

                'Scale
                Set_ScalePanel(oForm, .Controls, Nothing)
                ' Scales from a base size of 360 by 200.
                Set_ScaleVariableForm(oForm, 360, 200, iWidth, iHeight)

            End With
            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Load handler. Setting MinimumSize to the scaled size stops the user from shrinking the
    ''' dialog below the size it opened with.
    ''' </summary>
    Private Sub Chargement(ByVal sender As System.Object, ByVal e As EventArgs)
        Try
            'Taille
            MinimumSize = New Size(iWidth, iHeight)

            'Namespace
            HelpProvider.HelpNamespace = GetXml_KeyString(XmlDocReference, _
                                                          "HelpKey", _
                                                          String.Empty)

            'Ajout dll si besoin
            Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, "GesFineGuiClass.dll"), "GesFineGuiClass", "GesFineGuiClass.Var_Button", New Object() {True})


        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Probleme dans Open de F_CatS", MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try

    End Sub
#End Region 'Open

#Region "Form Show"
    Private Sub _Form_Shown(ByVal sender As Object, _
                            ByVal e As EventArgs)
        Me.TopMost = False
  
    End Sub

#End Region 'Form Show

#Region "Form Closing"
    ''' <summary>
    ''' Runs CloseFormTopMost with True while the form is closing; the Closed handler runs it again
    ''' with False.
    ''' </summary>
    Private Sub _FormMain_Closing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        CloseFormTopMost(sender, oHandleParent, True)
    End Sub

    Private Sub _FormMain_Closed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)
        Try
            CloseFormTopMost(sender, oHandleParent, False)
            ' These table names match the ones Open passes to the combo loaders. Removing them
            ' lets a later Open create them again; a table that is absent is skipped.
            If oDataSetMain IsNot Nothing Then

                If oDataSetMain.Tables("CategoryDisplayed") IsNot Nothing Then
                    oDataSetMain.Tables.Remove("CategoryDisplayed")

                End If
                If oDataSetMain.Tables("CategoryDisplay") IsNot Nothing Then
                    oDataSetMain.Tables.Remove("CategoryDisplay")

                End If
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Probleme dans Open de F_CatS", MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try
    End Sub

#End Region 'Form Closing

#Region "Click"
    Private Sub _OK_Click(ByVal sender As System.Object, _
                           ByVal e As EventArgs)

        Try
            ' Reads the id of the item selected in the category combo. If the cast throws (for
            ' example when nothing is selected), the catch sets the result to 0 and the dialog
            ' stays open.
            iIdCat_Return = CType(Me.CB_Combo.SelectedValue, Integer)
            Me.Close()

        Catch ex As Exception
            iIdCat_Return = 0
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Probleme dans Open de F_CatS", MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try
    End Sub

    Private Sub _Cancel_Click(ByVal sender As System.Object, _
                               ByVal e As EventArgs)

        Try
            ' 0 is the value the caller gets when the user cancels.
            iIdCat_Return = 0
            Me.Close()

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Probleme dans Open de F_CatS", MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try
    End Sub
#End Region 'Click

#Region "Combo"
    Private Sub _CB_Display_SelectedIndexChanged(ByVal sender As System.Object, _
                                                  ByVal e As EventArgs)
        Try
            ' The second combo is refilled in the display mode just chosen, and only while
            ' CategoryVariable.bGlobalInProgress is False.
            If CategoryVariable.bGlobalInProgress = False Then
                Get_SubCategoryCombo(Me.CB_Combo, _
                                     "CategoryDisplayed", _
                                     CType(Me.CB_Display.SelectedValue, CategoryDisplayType), _
                                     oCatParent, _
                                     CategoryVariable.bGlobalInProgress)

            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "Probleme dans Open de F_CatS", MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try
    End Sub
#End Region 'Combo

#Region "KeyDown"
    ''' <summary>
    ''' Both combos pass their KeyDown events to CB_KeyEnterToTab so their key handling is the same.
    ''' </summary>
    Private Sub _CB_Display_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        CB_KeyEnterToTab(e)
    End Sub

    Private Sub _CB_Combo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        CB_KeyEnterToTab(e)
    End Sub

#End Region 'KeyDown
End Class
