' Shows a modal dialog where the user names a marker and picks its colour, then hands the
' resulting marker back through the ByRef argument of Open. Open keeps the marker and the tree
' view, wires the event handlers, localizes and scales the form, and then blocks in ShowDialog.
' While the dialog is open, the button handlers edit the stored marker in place: OK sets its name,
' the colour buttons set its colour, and Cancel replaces it with a new empty marker. The caller
' must set eFormType, which picks the title, and oHandleParent, which the close handlers use,
' before calling Open.
Imports GesFineBdd
Public Partial Class MarkerSelectForm
	#Region "Variables"
    ''' <summary>
    ''' Filled during Init_Form's scaling step and then used both as the initial size in Open and as
    ''' the MinimumSize in the Load handler.
    ''' </summary>
    Dim m_nFormMinWidth 							As Integer
	Dim m_nFormMinHeight 							As Integer
    Dim m_Marker 									As BddMod.Marker
    ''' <summary>
    ''' Source of the existing names that OK_Click checks the typed name against.
    ''' </summary>
    Dim m_oTreeView 								As TreeView
    Dim m_oSelectMarkerForm                         As SelectMarkerForm
	''' <summary>
	''' Read by Set_Data2Form to choose the window title; any value other than Add or Update leaves
	''' the title unchanged.
	''' </summary>
	Public eFormType								As BddMod.FormType
	''' <summary>
	''' Passed to BddMod.CloseFormTopMost by both close handlers.
	''' </summary>
	Public oHandleParent 							As IntPtr
    #End Region

	#Region "Public Enums"
	#End Region

	#Region "Constructors"
	Public Sub New()
		' Cet appel est requis par le concepteur.
		InitializeComponent()

	End Sub
	#End Region

	#Region "Public Function"
    ''' <summary>
    ''' MarkerSelectForm.Open
    ''' </summary>
    ''' <param name="strMarkerSelected">Marker selected or new Marker created; IF Cancel then strMarkerSelected is an empty Marker</param>
    Public Sub Open(oF_MrkMSelected As SelectMarkerForm, oTreeviewSelected As TreeView, ByRef strMarkerSelected As BddMod.Marker)
        Try
            ' Runs the static Load method of the English plugin through reflection, passing a
            ' resource string and True; the Load handler later makes the same call with only True.
            GesFineBdd.BddMod.Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, "Lang_En.dll"), _
                                                      "GesFineLocalized.Lang_En", _
                                                      "Load", _
                                                      New Object() {GesFineBdd.BddMod.oRM.GetString("Obj_TreeviewMarker"), True})

            Me.m_oSelectMarkerForm = oF_MrkMSelected
            Me.m_oTreeView = oTreeviewSelected
            ' Every later edit goes to this field, and its final value is what the caller
            ' receives.
            Me.m_Marker = strMarkerSelected

			#Region "Load Form"
			Load_Form()

			' Both setup functions report failure by returning False, but the result is ignored
			' here, so a failure leaves the form partly set up without any message.
			Set_Data2Form(Me)
			Init_Form(Me)
            #End Region

            With Me
                ' Pre-fills the controls from the incoming marker so that an update starts from
                ' its current name and colour.
                .TB_Marker.Text = Me.m_Marker.stNameDecrypted
                .Btn_Color.BackColor = Me.m_Marker.oColor

                .Size = New System.Drawing.Size(Me.m_nFormMinWidth, Me.m_nFormMinHeight)
                ' The form is made topmost only until it is shown; the Shown handler clears the
                ' flag again.
                .TopMost = True
                .ShowDialog()
            End With

            ' Runs only after the dialog closes; if an exception occurs earlier, the catch skips
            ' this line and the caller's argument keeps its original value.
            strMarkerSelected = Me.m_Marker

        Catch ex As Exception
            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, _
                                    Text, _
                                    MessageBoxButtons.OK, _
                                    MessageBoxIcon.None)
        End Try

    End Sub
	#End Region

	#Region "Hidden Functions"
    Private Sub Load_Form()
		Try
			' Handlers are attached only while the form has not yet been created, so calling Open
			' on an already created form does not attach them a second time.
			If Not Me.Created Then
				AddHandler Me.Load, AddressOf MarkerSelectForm_Load
                AddHandler Me.Shown, AddressOf MarkerSelectForm_Shown
                AddHandler Me.FormClosing, AddressOf MarkerSelectForm_FormClosing
                AddHandler Me.FormClosed, AddressOf MarkerSelectForm_FormClosed

                AddHandler Me.OK.Click, AddressOf OK_Click
                AddHandler Me.Cancel.Click, AddressOf Cancel_Click
                AddHandler Me.Btn_Color.Click, AddressOf Btn_Color_Click
                AddHandler Me.Btn_ColorReset.Click, AddressOf Btn_ColorReset_Click
                AddHandler Me.TB_Marker.KeyPress, AddressOf TB_Marker_KeyPress
            End If

        Catch ex As Exception
            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, _
                                            Me.Text, _
                                            MessageBoxButtons.OK, _
                                            MessageBoxIcon.None)
        End Try
    End Sub
    ''' <summary>
    ''' Choix de la langue du formulaire. 
    ''' </summary>
    Private Function Set_Data2Form(oF_Mrk As MarkerSelectForm) As Boolean
        Try
            Select Case eFormType
                Case BddMod.FormType.Add
                    Me.Text = BddMod.oRM.GetString("_l_99002")
                Case BddMod.FormType.Update
                    Me.Text = BddMod.oRM.GetString("_l_99003")
            End Select

            oF_Mrk.L_InputColor.Text = BddMod.oRM.GetString("Menus_35")
            oF_Mrk.L_Color.Text = BddMod.oRM.GetString("Livre_Ens")

            ' Both button captions get two leading spaces before the localized text.
            oF_Mrk.OK.Text = "  " & BddMod.oRM.GetString("Lng_Ok")
            oF_Mrk.Cancel.Text = "  " & BddMod.oRM.GetString("Lng_Cancel")

            Return True

        Catch ex As Exception
            Return False
        End Try

    End Function
    Private Function Init_Form(oF_Mrk As MarkerSelectForm) As Boolean
        Try
            With oF_Mrk
                .Icon = BddMod.oIconLogoGesFine

                .Font = BddMod.oFontMain

				BddMod.Set_ScalePanel(oF_Mrk, oF_Mrk.Controls, Nothing)

				' Scales the form from a base size of 360 by 200, with the two minimum-size fields
				' as the last arguments; Open and the Load handler read those fields afterwards.
				BddMod.Set_ScaleVariableForm(oF_Mrk, 360, 200, Me.m_nFormMinWidth, Me.m_nFormMinHeight)

                .TB_Marker.Font = New Font(BddMod.oFontMain.Name, _
                                          BddMod.oFontMain.Size, _
                                          BddMod.Set_FontStyleAddOnly(BddMod.oFontMain.Style, _
                                                                      FontStyle.Bold))

                .Btn_ColorReset.Image = BddMod.oIcon.ImageList_generic.Images.Item("icon_reset.ico")
            End With

            Return True

        Catch ex As Exception
            Return False
        End Try

    End Function

            #Region "Event"

	#Region "Not Interface"
    Private Sub MarkerSelectForm_Load(ByVal sender As Object, e As EventArgs)
        Try
            With Me
                .MinimumSize = New Size(Me.m_nFormMinWidth, _
                                       Me.m_nFormMinHeight)

                ' Takes the help file location from the XML reference document under the key
                ' "F_Mrk", with String.Empty as the third argument.
                .HelpProvider.HelpNamespace = _
                BddMod.GetXml_KeyString(BddMod.XmlDocReference, _
                                        "F_Mrk", _
                                        String.Empty)
            End With
            GesFineBdd.BddMod.Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, "Lang_En.dll"), _
                                                "GesFineLocalized.Lang_En", _
                                                "Load", _
                                                New Object() {True})

        Catch ex As Exception
            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, _
                                    Text, _
                                    MessageBoxButtons.OK, _
                                    MessageBoxIcon.None)
        End Try
    End Sub
    Private Sub MarkerSelectForm_Shown(ByVal sender As Object, e As EventArgs)
        ' Dropping TopMost once the form is visible keeps it from staying above other windows for
        ' the rest of the dialog.
        Me.TopMost = False
    End Sub
    Private Sub MarkerSelectForm_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs)
        BddMod.CloseFormTopMost(sender, 
                         oHandleParent, _
                         True)
    End Sub
    Private Sub MarkerSelectForm_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs)
        BddMod.CloseFormTopMost(sender, 
                         oHandleParent, _
                         False)
    End Sub
    #End Region

	#Region "Interface"
    Private Sub OK_Click(sender As Object, e As EventArgs)
        Try
            ' An empty or whitespace-only name is refused with an error message, and the dialog
            ' stays open.
            If Me.TB_Marker.Text.Trim() <> String.Empty Then

                Dim bAdd = True

                ' Only top-level nodes are checked; child nodes are not searched.
                For Each oTreeNode As TreeNode In Me.m_oTreeView.Nodes
                    ' A name is refused when it matches an existing node while also differing from
                    ' the marker's current name, with both comparisons ignoring case. For example,
                    ' with a node "Work" and current name "Home", typing " work " trims to "work",
                    ' matches "Work" and differs from "Home", so it is refused; typing "HOME"
                    ' equals the current name, so it is accepted and the marker is renamed "HOME".
                    If System.String.Compare(oTreeNode.Text, Me.TB_Marker.Text.Trim(), True) = 0 AndAlso _
                    System.String.Compare(Me.TB_Marker.Text.Trim(), Me.m_Marker.stNameDecrypted, True) <> 0 Then
                        bAdd = False
                        Exit For
                    End If
                Next

                If bAdd Then
                    ' The trimmed text is stored, so leading and trailing spaces never reach the
                    ' caller.
                    Me.m_Marker.stNameDecrypted = Me.TB_Marker.Text.Trim()

                    Me.Close()
                Else
					' On a duplicate the form stays open, so the user can edit the name and press
					' OK again.
					BddMod.oMsg.ShowDialog(BddMod.oRM.GetString("l_10009"), _
										BddMod.oRM.GetString("l_10002"), _
										MessageBoxButtons.OK, _
										MessageBoxIcon.Error)
                End If
            Else
                BddMod.oMsg.ShowDialog(BddMod.oRM.GetString("_l_40233"), _
                                    BddMod.oRM.GetString("l_10002"), _
                                    MessageBoxButtons.OK, _
                                    MessageBoxIcon.Error)
            End If
        Catch ex As Exception
            ' After an error the caller receives an empty marker, exactly as on Cancel.
            Me.m_Marker = New BddMod.Marker()
            BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, _
                                    Me.Text, _
                                    MessageBoxButtons.OK, _
                                    MessageBoxIcon.None)
        End Try

    End Sub
    Private Sub Cancel_Click(sender As Object, e As EventArgs)
        Try
            ' Replacing the marker throws away any colour change already made, so Cancel always
            ' hands back a new empty marker.
            Me.m_Marker = New BddMod.Marker()
            Me.Close()

        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, _
                                    Text, _
                                    MessageBoxButtons.OK, _
                                    MessageBoxIcon.None)
        End Try
    End Sub
    Private Sub Btn_Color_Click(sender As Object, e As EventArgs)
		Try
            With Me.ColorDialogMain
                ' Seeding the dialog with the current colour lets the user adjust it rather than
                ' start over.
                .Color = Me.m_Marker.oColor
                .FullOpen = True
                .AnyColor = True
            End With

            If Me.ColorDialogMain.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Application.DoEvents()

                ' The colour is written only when the colour dialog returns OK; closing it any
                ' other way leaves both the marker and the button unchanged.
                Me.m_Marker.oColor = Me.ColorDialogMain.Color
                Me.Btn_Color.BackColor = Me.ColorDialogMain.Color
            End If


        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, _
                                        Me.Text, _
                                        MessageBoxButtons.OK, _
                                        MessageBoxIcon.None)
        End Try

    End Sub
    Private Sub Btn_ColorReset_Click(sender As Object, e As EventArgs)
		Try
            ' Sets the marker and the preview button to the same default colour so that the two
            ' stay in step.
            Me.m_Marker.oColor = GesFineBdd.GesFineColor.ColorMarkerDefault

            Me.Btn_Color.BackColor = GesFineBdd.GesFineColor.ColorMarkerDefault

        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, _
                                        Me.Text, _
                                        MessageBoxButtons.OK, _
                                        MessageBoxIcon.None)
        End Try

    End Sub
    Private Sub TB_Marker_KeyPress(ByVal sender As Object, e As System.Windows.Forms.KeyPressEventArgs)
        Try
            ' Marking Enter as handled stops the key from being typed into the text box before the
            ' event is passed on to BddMod.TB_KeyEnterToTab.
            If e.KeyChar = Convert.ToChar(Keys.Enter) Then
                e.Handled = True
            End If

            BddMod.TB_KeyEnterToTab(e)

        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, _
                      Me.Text, _
                      MessageBoxButtons.OK, _
                      MessageBoxIcon.None)
        End Try
    End Sub
    #End Region

            #End Region

	#End Region

End Class
