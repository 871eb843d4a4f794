' Builds a pop-up selector form with two panels of localized links. The menu panel lists the
' plugins flagged for the main menu under bold headings, and the actions panel holds a fixed list
' of actions. Open must run first: it fills both panels, records the widest entry and computes the
' form's default width and minimum height, which the Load handler then applies as the minimum
' size. A menu link hides the form and passes its Name to Select_PluginMain, while an action link
' opens a plugin form or reuses an application form that is already open. The form also hides
' itself whenever it loses focus.
Imports System.Windows.Forms
Imports GesFineBdd

Public Class F_Selector
    ''' <summary>
    ''' Base width and height passed to Set_ScaleVariableForm when Open scales the form.
    ''' </summary>
    Private WidthMainForm As Integer = 350
    Private HeightMainForm As Integer = 600
    ''' <summary>
    ''' Computed at the end of Open from the widest entry. FirstLoad_Form_Load reads it together
    ''' with minSizeHeight, so Open has to run before the form is first shown for the minimum size
    ''' to use these values.
    ''' </summary>
    Private sizeDefault As Integer
    Private minSizeHeight As Integer

    Public Sub New()
        ' Cet appel est requis par le Concepteur Windows Form.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Attaches Load and Deactivate only while the window has not been created yet, so calling Open
    ''' again on a form already shown does not attach the handlers a second time.
    ''' </summary>
    Private Sub Set_Handlers()
        Try
            If Not Me.Created Then
                AddHandler Me.Load, AddressOf FirstLoad_Form_Load
                AddHandler Me.Deactivate, AddressOf Form_LeaveFocus
            End If
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, C_LANG_MESSAGEBOX_ERROR, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Public Sub Open()
        Try
            Set_Handlers()

            Me.MenuTab.Text = oRM.GetString(C_NAME_LABEL_COMMON_WORK)
            Me.ActionsTab.Text = oRM.GetString(C_NAME_UPDATE)

            Me.Font = oFontMain
            Set_ScaleVariableForm(Me, WidthMainForm, HeightMainForm, Me.sizeDefault, minSizeHeight)

            Me.MenuPanel.BackColor = GesFineColor.ColorBack
            Me.ActionsPanel.BackColor = GesFineColor.ColorBack

            ' Declare dim
            Dim marginTop As Integer
            Dim max_width As Integer = 0
            Dim oSize As Size = Nothing

            ' Menu
            Dim linkLabel_Show As New LinkLabel
            linkLabel_Show.Margin = New Padding(0, 0, 0, 5)
            linkLabel_Show.Text = oRM.GetString(C_NAME_COMMON_SHOW)
            linkLabel_Show.Name = C_NAME_COMMON_SHOW
            linkLabel_Show.LinkBehavior = LinkBehavior.HoverUnderline
            linkLabel_Show.LinkColor = GesFineColor.ColorLink
            linkLabel_Show.VisitedLinkColor = GesFineColor.ColorLinkVisited
            linkLabel_Show.ActiveLinkColor = GesFineColor.ColorLinkActive
            AddHandler linkLabel_Show.LinkClicked, AddressOf Click_LinkLabel
            Me.MenuPanel.Controls.Add(linkLabel_Show)

            ' Each entry's measured text width plus its left indent is compared with max_width,
            ' which ends up holding the widest entry across both panels.
            oSize = Set_SizeControlFromText(linkLabel_Show, linkLabel_Show.Text, False, True, 0)
            If max_width < (oSize.Width + linkLabel_Show.Margin.Left) Then
                max_width = oSize.Width + linkLabel_Show.Margin.Left
            End If

            Dim oRows1() As DataRow
            ' Only the Select runs under the plugin table lock, and the returned row array is read
            ' outside it. Rows whose main-menu flag equals 1 are sorted by menu path and then by
            ' resource name, so entries that share a heading come out next to each other.
            SyncLock BddMod.oLock_T_Plugin
                oRows1 = oDataSetMain.Tables(C_TABLE_PLUGIN).Select(C_COLUMN_PLUGIN_MAINMENU_0 & "=" & 1, C_COLUMN_PLUGIN_MENU_1 & ", " & C_COLUMN_PLUGIN_NAME_RM_1 & " " & C_ORDER_ASC)
            End SyncLock

            ' title holds the heading key currently shown at each depth. title_0 holds the depth
            ' of the last link added and is reset to 0 after a heading, so the gap above a link
            ' depends on what came just before it.
            Dim title() As String = New String(0) {}
            Dim title_0 As Integer = 0
            For Each oRowNew1 As DataRow In oRows1
                ' The menu column is a path of ';'-separated levels, each made of two
                ' '|'-separated parts whose second part is a resource key. Levels that do not
                ' split into exactly two parts are skipped, and if the last level is malformed the
                ' row gets no link at all.
                Dim strSplit1() As String = oRowNew1.Item(C_COLUMN_PLUGIN_MENU_1).ToString.Split(New Char() {";"c})
                For index_strSplit1 As Integer = 0 To strSplit1.Length - 1 Step 1
                    Dim oRows As String() = CStr(strSplit1(index_strSplit1)).Split(New Char() {"|"c})
                    If oRows.Length = 2 Then
                        ' Only the last level becomes a clickable link, and earlier levels become
                        ' headings. Everything is indented 25 pixels per depth, so a two-level
                        ' path gives a heading at indent 0 and a link at indent 25.
                        If index_strSplit1 = strSplit1.Length - 1 Then
                            ' Last Item Menu

                            ' Create LinkItem
                            Dim linkLabel2 As New LinkLabel

                            ' LineItem
                            If title_0 = 0 OrElse title_0 = index_strSplit1 Then
                                marginTop = 0
                            Else
                                marginTop = 6
                            End If

                            linkLabel2.Margin = New Padding(25 * index_strSplit1, marginTop, 0, 5)
                            linkLabel2.Text = oRM.GetString(oRows(1))
                            ' The link's Name carries the plugin's menu identifier column, which
                            ' Click_LinkLabel passes on to Select_PluginMain.
                            linkLabel2.Name = oRowNew1.Item(C_COLUMN_PLUGIN_MENU_0).ToString
                            linkLabel2.LinkBehavior = LinkBehavior.HoverUnderline
                            linkLabel2.LinkColor = GesFineColor.ColorLink
                            linkLabel2.VisitedLinkColor = GesFineColor.ColorLinkVisited
                            linkLabel2.ActiveLinkColor = GesFineColor.ColorLinkActive
                            AddHandler linkLabel2.LinkClicked, AddressOf Click_LinkLabel
                            Me.MenuPanel.Controls.Add(linkLabel2)

                            oSize = Set_SizeControlFromText(linkLabel2, linkLabel2.Text, False, True, 0)
                            If max_width < (oSize.Width + linkLabel2.Margin.Left) Then
                                max_width = oSize.Width + linkLabel2.Margin.Left
                            End If

                            title_0 = index_strSplit1
                        Else
                            If title.Length < index_strSplit1 + 1 Then
                                ' Grows the array to depth+1 slots and keeps the headings already
                                ' recorded for shallower levels.
                                ReDim Preserve title(index_strSplit1)
                            End If

                            ' A heading is drawn only when it differs from the one already shown
                            ' at this depth. Clearing this slot and every deeper one forces
                            ' sub-headings to be drawn again under a new parent, so paths A;X;link
                            ' followed by B;X;link draw X twice.
                            If Not title(index_strSplit1) = oRows(1) Then
                                For pos As Integer = index_strSplit1 To title.Length - 1 Step 1
                                    title(pos) = String.Empty
                                Next

                                ' Create Label
                                Dim label_Title As New Label
                                label_Title.Margin = New Padding(25 * index_strSplit1, 6, 0, 10)
                                label_Title.Font = New Drawing.Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
                                label_Title.ForeColor = GesFineColor.ColorText
                                label_Title.Text = oRM.GetString(oRows(1))
                                Me.MenuPanel.Controls.Add(label_Title)

                                title(index_strSplit1) = oRows(1)

                                oSize = Set_SizeControlFromText(label_Title, label_Title.Text, False, True, 0)
                                If max_width < (oSize.Width + label_Title.Margin.Left) Then
                                    max_width = oSize.Width + label_Title.Margin.Left
                                End If

                                title_0 = 0
                            End If
                        End If
                    End If
                Next
            Next

            ' Actions
            Dim linkLabel_Actions As New LinkLabel
            ' An empty, unnamed link with no click handler is appended to the menu panel, where it
            ' only takes up a row below the last menu entry.
            linkLabel_Actions.Margin = New Padding(0, 0, 0, 5)
            linkLabel_Actions.Text = String.Empty
            Me.MenuPanel.Controls.Add(linkLabel_Actions)

            ' Each entry is a pair of resource keys: the group heading, then the action. A heading
            ' is added whenever the group differs from the previous entry's, so actions of one
            ' group must stay adjacent. The action key also becomes the link's Name, which
            ' Click_LinkLabel_Action dispatches on.
            Dim list_action As New ArrayList
            list_action.Add(New String() {C_NAME_COMMON_ACTIONS, C_NAME_ACTION_ADD_CS})
            list_action.Add(New String() {C_NAME_COMMON_ACTIONS, C_NAME_ACTION_IMPORT_BY_IE_BD})
            list_action.Add(New String() {C_NAME_COMMON_ACTIONS, C_NAME_ACTION_ADD_TREASURER_IN_CS_PROFIL})
            list_action.Add(New String() {C_NAME_COMMON_ACTIONS, C_NAME_ACTION_ADD_DS_TO_CALENDAR})

            list_action.Add(New String() {C_NAME_ACTION_EMAIL_PLUGIN, C_NAME_ACTION_EMAIL_TREASURER_CS_PROFIL})

            Dim title_action As String = String.Empty

            For index1 As Integer = 0 To list_action.Count - 1 Step 1
                Dim strSplit1() As String = CType(list_action(index1), String())
                If Not title_action = strSplit1(0) Then
                    title_action = strSplit1(0)

                    ' Create Label
                    Dim label_Title As New Label
                    label_Title.Margin = New Padding(0, 6, 0, 10)
                    label_Title.Font = New Drawing.Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
                    label_Title.ForeColor = GesFineColor.ColorText
                    label_Title.Text = oRM.GetString(CStr(strSplit1(0)))
                    Me.ActionsPanel.Controls.Add(label_Title)

                    oSize = Set_SizeControlFromText(label_Title, label_Title.Text, False, True, 0)
                    If max_width < (oSize.Width + label_Title.Margin.Left) Then
                        max_width = oSize.Width + label_Title.Margin.Left
                    End If
                End If

                ' Create LinkItem
                Dim linkLabel2 As New LinkLabel
                linkLabel2.Margin = New Padding(25, 0, 0, 5)
                linkLabel2.Text = oRM.GetString(CStr(strSplit1(1)))
                linkLabel2.Name = strSplit1(1)
                linkLabel2.LinkBehavior = LinkBehavior.HoverUnderline
                linkLabel2.LinkColor = GesFineColor.ColorLink
                linkLabel2.VisitedLinkColor = GesFineColor.ColorLinkVisited
                linkLabel2.ActiveLinkColor = GesFineColor.ColorLinkActive
                AddHandler linkLabel2.LinkClicked, AddressOf Click_LinkLabel_Action
                Me.ActionsPanel.Controls.Add(linkLabel2)

                oSize = Set_SizeControlFromText(linkLabel2, linkLabel2.Text, False, True, 0)
                If max_width < (oSize.Width + linkLabel2.Margin.Left) Then
                    max_width = oSize.Width + linkLabel2.Margin.Left
                End If
            Next

            ' Set Size of MenuItem
            For Each control1 As Control In Me.MenuPanel.Controls
                ' Every control in both panels is stretched to a common right edge, which is
                ' max_width minus its own indent and padding. With max_width 200 and zero padding,
                ' a link indented 25 gets width 175.
                control1.Width = max_width - control1.Margin.Left - control1.Padding.Left - control1.Padding.Right
                control1.Height = control1.Height + 1 ' For Hide the last line of buttom margin
            Next

            For Each control1 As Control In Me.ActionsPanel.Controls
                control1.Width = max_width - control1.Margin.Left - control1.Padding.Left - control1.Padding.Right
                control1.Height = control1.Height + 1 ' For Hide the last line of buttom margin
            Next

            ' The default width adds the form and menu panel padding plus 40 pixels to the widest
            ' entry. The height follows the main form's content panel.
            Me.sizeDefault = max_width + Me.Padding.Left + Me.Padding.Right + Me.MenuPanel.Padding.Left + Me.MenuPanel.Padding.Right + 40
            Me.minSizeHeight = SharedContext.MainForm.ContentPanel.Height
            Me.Size = New Size(Me.sizeDefault, Me.minSizeHeight)
        Catch ex As Exception
            ' Each method here catches every exception and shows the message and stack trace in a
            ' dialog without rethrowing, so a failure part way through Open leaves the controls
            ' already added in place.
            BddMod.oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, C_LANG_MESSAGEBOX_ERROR, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on Load, after Open has computed sizeDefault and minSizeHeight, so the form cannot be
    ''' shrunk below its content width.
    ''' </summary>
    Private Sub FirstLoad_Form_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Permet de définir le min size de la form : FormBorderStyle en Size sinon pas d'effect
            Me.MinimumSize = New Size(sizeDefault, minSizeHeight)
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, C_LANG_MESSAGEBOX_ERROR, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Hiding on Deactivate makes the selector close like a drop-down as soon as another window
    ''' takes focus. The form is only hidden, so its panels stay built.
    ''' </summary>
    Private Sub Form_LeaveFocus(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Me.Visible = False
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, C_LANG_MESSAGEBOX_ERROR, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub Click_LinkLabel(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        Try
            Dim oLinkLabel As LinkLabel = CType(sender, LinkLabel)

            ' The form is hidden and pending messages are processed so that the selector
            ' disappears from the screen before the selected work starts.
            Me.Visible = False
            Application.DoEvents()

            ' The Name is C_NAME_COMMON_SHOW for the first link and the plugin's menu identifier
            ' for the others.
            Select_PluginMain(oLinkLabel.Name, True, Nothing)
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, C_LANG_MESSAGEBOX_ERROR, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub Click_LinkLabel_Action(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        Try
            Dim oLinkLabel As LinkLabel = CType(sender, LinkLabel)
            oLinkLabel.LinkVisited = True

            Me.Visible = False
            Application.DoEvents()

            ' Dispatches on the action key stored in the link's Name. The first three cases open a
            ' form of a plugin obtained through Get_Plugin, and the last two open an application
            ' form.
            Select Case oLinkLabel.Name
                Case C_NAME_ACTION_ADD_CS
                    CType(Get_Plugin(C_NAME_PLUGIN_EMAIL, True), PluginUIInterface.IPlugin).OpenForm2(Nothing, Me.Handle, Nothing)

                Case C_NAME_ACTION_IMPORT_BY_IE_BD
                    CType(Get_Plugin(C_NAME_PLUGIN_UPDATE, True), PluginUIInterface.IPlugin).OpenForm2(Nothing, Me.Handle, Nothing)

                Case C_NAME_ACTION_ADD_DS_TO_CALENDAR
                    CType(Get_Plugin(C_NAME_PLUGIN_BACKUPRESTORE, True), PluginUIInterface.IPlugin).OpenForm1(Nothing, Me.Handle, Nothing)

                Case C_NAME_ACTION_ADD_TREASURER_IN_CS_PROFIL
                    ' A zero handle from the lookup by form name means no such window is open, so
                    ' a new form is created with the main form as its parent. Otherwise the
                    ' existing form is selected, and nothing happens if no Form can be resolved
                    ' from the handle.
                    Dim Handle_Form_CS As IntPtr = CallbackHub.GetHandleForm(My.Forms.InterestCalculatorForm.Name)
                    If Handle_Form_CS = 0 Then ' Not exist
                        Dim f_cs As New InterestCalculatorForm
                        f_cs.oHandleParent = SharedContext.MainForm.Handle
                        f_cs.Open()
                    Else
                        Dim form1 As Form = CallbackHub.GetFormFromHwnd(Handle_Form_CS)
                        If Not form1 Is Nothing Then
                            form1.Select()
                        End If
                    End If

                Case C_NAME_ACTION_EMAIL_TREASURER_CS_PROFIL
                    ' Follows the same find-or-create pattern, opening a new schedule form on the
                    ' current year.
                    Dim Handle_Form_DS As IntPtr = CallbackHub.GetHandleForm(My.Forms.MonthScheduleForm.Name)
                    If Handle_Form_DS = 0 Then ' Not exist
                        Dim f_ds As New MonthScheduleForm
                        f_ds.oHandleParent = SharedContext.MainForm.Handle
                        f_ds.Open(Date.Today.Year)
                    Else
                        Dim form1 As Form = CallbackHub.GetFormFromHwnd(Handle_Form_DS)
                        If Not form1 Is Nothing Then
                            form1.Select()
                        End If
                    End If
            End Select
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, C_LANG_MESSAGEBOX_ERROR, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
End Class
