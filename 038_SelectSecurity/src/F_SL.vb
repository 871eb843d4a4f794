' Modal picker that lets the user choose one security list from the top-level nodes of a caller's
' TreeView. Open seeds strComboText with the caller's value and fills CB_Combo with the text of
' nodes whose tagged SecurityList has eSList = None. It then shows the dialog and copies
' strComboText back through the ByRef argument once ShowDialog returns. Button_OK maps the combo
' text back to a node's Tag, and Button_Cancel sets it to Nothing. SetForm must run before the
' size is applied, because it computes nWidth and nHeight. TopMost is set before ShowDialog and
' cleared in Form_Shown.
Imports GesFineClass.GFCl
Imports GesFineBdd.BddMod
Imports GesFineClass.GFCl.Cl_LibCrypt
Imports GesFine.GesFineInter

Partial Public Class F_SL

#Region "Local Variable"

    ''' <summary>
    ''' Scaled width and height from Set_ScaleVariableForm, used for both the initial Size and
    ''' MinimumSize.
    ''' </summary>
    Private nWidth As Integer
    Private nHeight As Integer
    ''' <summary>
    ''' Result holder, read back by Open after the dialog closes. Closing with the title-bar button
    ''' bypasses both buttons, so the caller's original value comes back unchanged.
    ''' </summary>
    Private strComboText As SecurityList
    ''' <summary>
    ''' Kept so Button_OK can find the node whose Text matches the combo text.
    ''' </summary>
    Private oTVSecurity As TreeView
    ''' <summary>
    ''' Public, and never assigned in this class; passed to CloseFormTopMost on both closing events.
    ''' </summary>
    Public oHandleParent As System.IntPtr

#End Region

#Region "Constructor"

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

#End Region

#Region "Sub New (Call from ALL)"

    ''' <summary>
    ''' If an exception occurs before ShowDialog returns, the ByRef argument is never written, so
    ''' the caller keeps its original value.
    ''' </summary>
    Public Sub Open(ByVal oTVSecuritySelected As TreeView _
                     , ByRef strSecurityListReturn As SecurityList)

        Try
            Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, FileDLL.GesFineInter), GetType(GesFineInter).Name, "SetBeforeLoadForm_bool_RMPath_ByVal args0 As String", oRM.GetString(GFCl.Msg(GFCl.MsgID.Err_RMNoExist)), True)

            '---------------------------------------------
            'Main Code
            '---------------------------------------------
            oTVSecurity = oTVSecuritySelected
            ' Seeding with the input means OK with text that matches no node returns the caller's
            ' original value rather than Nothing.
            strComboText = strSecurityListReturn

            '-----------------------
            'Design section
            '-----------------------
            AddEventHandler()
            ' SetLabels and SetForm return False instead of throwing, so a failure there still
            ' lets the dialog open.
            SetLabels(Me)
            SetForm(Me)

            With CB_Combo
                .Items.Clear()

                ' Only root nodes are scanned; child nodes never appear in the combo.
                For Each ocTreeViewNode As TreeNode In oTVSecuritySelected.Nodes
                    Dim oTVNode As SecurityList = CType(ocTreeViewNode.Tag, Global.GesFineBdd.BddMod.SecurityList)

                    If oTVNode.eSList = SList.None Then
                        .Items.Add(ocTreeViewNode.Text)
                    End If
                Next
            End With


            Cancel.Select()
            Me.Size = New Size(nWidth, nHeight)
            ' TopMost holds only until the form is shown; Form_Shown turns it off.
            Me.TopMost = True
            ' Blocks here until the form closes, and only then is the result copied back.
            Me.ShowDialog()

            '---------------------------------------------
            'Return Code
            '---------------------------------------------
            strSecurityListReturn = strComboText
            Exit Sub

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, GFCl.Msg(GFCl.MsgID.ErrorTitle1), MessageBoxButtons.OK, MessageBoxIcon.None)
            Exit Sub
        End Try

    End Sub

#End Region

#Region "Form Design"

    Private Sub AddEventHandler()

        Try
            ' Handlers are attached only while the form is not yet created, which keeps a later
            ' Open on the same instance from adding a second set.
            If Not Me.Created Then
                AddHandler Me.Load, AddressOf Form_Load
                AddHandler Me.Shown, AddressOf Form_Shown
                AddHandler Me.FormClosing, AddressOf Form_Closing
                AddHandler Me.FormClosed, AddressOf Form_Closed
                AddHandler OK.Click, AddressOf Button_OK
                AddHandler Cancel.Click, AddressOf Button_Cancel
                AddHandler CB_Combo.KeyDown, AddressOf CB_KeyDown

            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, GFCl.Msg(GFCl.MsgID.ErrorTitle1), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    Private Function SetLabels(ByVal frmParam As F_SL) As Boolean

        Try

            With frmParam

                .Text = oRM.GetString(TypeOf_Msg.ListSelection)

                ' The leading line break pushes the button caption down one line.
                .OK.Text = VBCRLF & oRM.GetString(TypeOf_GlobalResourceKey.ptxt_Ok1)
                .Cancel.Text = VBCRLF & oRM.GetString(TypeOf_GlobalResourceKey.ptxt_Cancel)

            End With

            Return True

        Catch ex As Exception
            Return False
        End Try

    End Function

    Private Function SetForm(ByVal frmParam As F_SL) As Boolean

        Try
            With frmParam

                .Icon = oIconLogoGesFine
                .Font = oFontMain
                Set_ScalePanel(frmParam, .Controls, Nothing)

                ' Base size 360 x 155 is scaled and written into nWidth and nHeight.
                Set_ScaleVariableForm(frmParam, 360, 155, nWidth, nHeight)

                .CB_Combo.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))

            End With

            Return True

        Catch ex As Exception
            Return False
        End Try

    End Function

    Private Sub Form_Load(ByVal sender As Object, ByVal e As System.EventArgs)

        Try
            ' Minimum equals the initial scaled size, so the user can enlarge the form but never
            ' shrink it.
            Me.MinimumSize = New Size(nWidth, nHeight)
            Me.HelpProvider.HelpNamespace = GetXml_KeyString(XmlDocReference, F_Help.List.ClassNameKey, String.Empty)

            Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, FileDLL.GesFineInter), GetType(GesFineInter).Name, "SetOnLoadForm_bool_RMPath_ByVal args0 As String", True)

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, GFCl.Msg(GFCl.MsgID.ErrorTitle1), MessageBoxButtons.OK, MessageBoxIcon.None)
            Exit Sub
        End Try

    End Sub

    Private Sub Form_Shown(ByVal sender As Object, ByVal e As System.EventArgs)
        'Code Movre from Form_Loaded because make error if many form created on multi procedure
        Me.TopMost = False
    End Sub

    ''' <summary>
    ''' CloseFormTopMost is called with True while closing and False once closed.
    ''' </summary>
    Private Sub Form_Closing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        CloseFormTopMost(sender, oHandleParent, True)
    End Sub

    Private Sub Form_Closed(ByVal sender As Object, _
        ByVal e As System.Windows.Forms.FormClosedEventArgs)
        'MUST Use this in MainParentForm DO NOTHING child form DO NOTHING.
        CloseFormTopMost(sender, oHandleParent, False)
    End Sub

#End Region

#Region "Form Processing"

    ''' <summary>
    ''' The match is by exact text and the first match wins, so with duplicate node texts the Tag of
    ''' the earliest node is returned.
    ''' </summary>
    Private Sub Button_OK(ByVal sender As Object, _
                           ByVal e As System.EventArgs)

        Try

            For Each ocTreeViewNode As TreeNode In oTVSecurity.Nodes
                If ocTreeViewNode.Text = CB_Combo.Text Then
                    strComboText = CType(ocTreeViewNode.Tag, Global.GesFineBdd.BddMod.SecurityList)
                    Exit For
                End If
            Next

            Me.Close()

        Catch ex As Exception
            ' Any error during lookup makes the caller receive Nothing.
            strComboText = Nothing
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, GFCl.Msg(GFCl.MsgID.ErrorTitle1), MessageBoxButtons.OK, MessageBoxIcon.None)
            Exit Sub
        End Try

    End Sub

    Private Sub Button_Cancel(ByVal sender As Object, _
                           ByVal e As System.EventArgs)
        Try
            ' Nothing is how the caller tells a cancel apart from a selection.
            strComboText = Nothing
            Me.Close()
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, GFCl.Msg(GFCl.MsgID.ErrorTitle1), MessageBoxButtons.OK, MessageBoxIcon.None)
            Exit Sub
        End Try

    End Sub

#End Region

#Region "Key Enter To Tab"

    Private Sub CB_KeyDown(ByVal sender As Object, _
                           ByVal e As System.Windows.Forms.KeyEventArgs)

        ' Enter in the combo is handed to CB_KeyEnterToTab.
        CB_KeyEnterToTab(e)

    End Sub

#End Region

End Class
