' Prepares the F_TC form's appearance and handles its load, show, resize and close events.
' Add_Control sets icons, fonts, anchors, splitter positions and scaling, and returns False
' instead of throwing. It also passes iMinimumWidth and iMinimumHeight to Set_ScaleVariableForm,
' and F_TC_Load later reads those two fields to set MinimumSize. On closing, the form releases its
' top-most state in two steps and removes its working tables from the shared oDataSetMain.
Imports GesFineBdd
Imports GesFineBdd.BddMod

Partial Public Class F_TC
        Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Minimum client size, handed to Set_ScaleVariableForm in Add_Control and applied in
    ''' F_TC_Load; if neither sets them they stay 0.
    ''' </summary>
    Private iMinimumWidth, iMinimumHeight As Integer

#Region "Variable"
    ''' <summary>
    ''' Transaction shown by the form; F_TC_Load compares its real and value dates when eFormType is
    ''' oFormTrans.
    ''' </summary>
    Private oTransaction As GesFineBdd.BddMod.Transaction
#End Region

#Region "Add Control"

    ''' <summary>
    ''' Styles the instance passed in as frm, but passes this instance's minimum-size fields to
    ''' scaling. Any exception stops setup partway, leaving the controls already set as they are,
    ''' and returns False.
    ''' </summary>
    Private Function Add_Control(frm As F_TC) As Boolean
        Try
            frm.Icon = oIconLogoGesFine
            frm.TreeView_Cate.ImageList = oIcon.ImageList_cat
            frm.TreeView_Mark.ImageList = oIcon.ImageList_mrk
            frm.TreeView_Mark.StateImageList = oIcon.ImageList_status
            frm.Font = oFontMain
            ' Puts the category/mark splitter at 60% of the width: a width of 700 gives CInt(70 *
            ' 6) = 420.
            frm.SplitContainer_CateMark.SplitterDistance = CInt((frm.SplitContainer_CateMark.Width / 10) * 6)
            ' Puts the text/remark splitter at 72% of the height: a height of 500 gives CInt(50 *
            ' 7.2) = 360.
            frm.SplitContainer_TextRemark.SplitterDistance = CInt((frm.SplitContainer_TextRemark.Height / 10) * 7.2)
            ' Scaling runs before the anchors and sizes below are set, so those use the scaled
            ' layout.
            Set_ScalePanel(frm, frm.Controls, Nothing)
            Set_ScaleVariableForm(frm, 760, 655, iMinimumWidth, iMinimumHeight)
            ' Labels anchored left and right stretch with the form's width; the check boxes, combo
            ' boxes and buttons after them stay pinned to the top-right corner.
            frm.Label_AccDestination.Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right
            frm.Label_AccReference.Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right
            frm.Label_AccSource.Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right
            frm.Label_Amount.Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right
            frm.Label_PayTo.Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right
            frm.Label_Beneficiary.Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right
            frm.Label_Flow.Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right
            frm.CheckBox_Div1.Anchor = AnchorStyles.Top Or AnchorStyles.Right
            frm.CheckBox_SplitTransaction.Anchor = AnchorStyles.Top Or AnchorStyles.Right
            frm.CheckBox_Tiers.Anchor = AnchorStyles.Top Or AnchorStyles.Right
            frm.CheckBox_TransRef.Anchor = AnchorStyles.Top Or AnchorStyles.Right
            frm.Button_Manager_FavAcc.Anchor = AnchorStyles.Top Or AnchorStyles.Right
            frm.Label_Tiers.Anchor = AnchorStyles.Top Or AnchorStyles.Right
            frm.Label_Div1.Anchor = AnchorStyles.Top Or AnchorStyles.Right
            frm.CheckBox_WorkOn.Anchor = AnchorStyles.Top Or AnchorStyles.Right
            frm.CheckBox_TypeTrans.Anchor = AnchorStyles.Top Or AnchorStyles.Right
            frm.ComboBox_TypeTrans.Anchor = AnchorStyles.Top Or AnchorStyles.Right
            frm.CheckBox_IsTaxReduce.Anchor = AnchorStyles.Top Or AnchorStyles.Right
            frm.CheckBox_IsPaye.Anchor = AnchorStyles.Top Or AnchorStyles.Right
            frm.ComboBox_PayOnline.Anchor = AnchorStyles.Top Or AnchorStyles.Right
            frm.CheckBox_PayOnline.Anchor = AnchorStyles.Top Or AnchorStyles.Right
            frm.Button_Manager_FavPayTo.Anchor = AnchorStyles.Top Or AnchorStyles.Right
            frm.CheckBox_PayCard.Anchor = AnchorStyles.Top Or AnchorStyles.Right
            frm.ComboBox_PayCard.Anchor = AnchorStyles.Top Or AnchorStyles.Right


            ' Sizes the note box to end a scaled margin above Panel1's bottom edge. The margin is
            ' 6 pixels at an auto-scale height of 13 and 12 at 26. With Panel1 at 300, the box at
            ' Y = 40 and a scale of 13, the height is 300 - 40 - 6 = 254.
            frm.TextBox_Note.Height = frm.SplitContainer_CateMark.Panel1.Height - frm.TextBox_Note.Location.Y - CInt(6 * frm.CurrentAutoScaleDimensions.Height / 13)
            ' Anchoring on all four sides is set after the height, so the box then grows and
            ' shrinks with the panel.
            frm.TextBox_Note.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right Or AnchorStyles.Bottom

            ' Each control gets its own new Font based on oFontMain with Bold added. The two date
            ' combo boxes are one point larger, and the note label below is one point smaller.
            frm.ComboBox_Exer_Date_OfValue.Font = New Font(oFontMain.Name, oFontMain.Size + 1, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            frm.ComboBox_Session_Date_OfValue.Font = New Font(oFontMain.Name, oFontMain.Size + 1, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            frm.Label_AccDestination.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            frm.Label_AccReference.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            frm.Label_AccSource.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            frm.Label_Amount.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            frm.CheckBox_SplitTransaction.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            frm.CheckBox_TransRef.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            frm.Label_Tiers.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            frm.Label_Div1.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            frm.Label_Beneficiary.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            frm.Label_Flow.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            frm.Label_Manager_Note.Font = New Font(oFontMain.Name, oFontMain.Size - 1, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Regular))

            ' Images are fetched by key from the shared image lists. A key that is not in the list
            ' gives Nothing, so the control shows no image.
            frm.CheckBox_WorkOn.Image = oIcon.ImageList_generic.Images(g.ap(2123052975))
            frm.CheckBox_TypeTrans.Image = oIcon.ImageList_generic.Images(g.ap(2123058336))
            frm.CheckBox_IsTaxReduce.Image = oIcon.ImageList_generic.Images(g.ap(2123053003))
            frm.CheckBox_IsPaye.Image = oIcon.ImageList_generic.Images(g.ap(2123053015))
            frm.CheckBox_PayOnline.Image = oIcon.ImageList_generic.Images(g.ap(2123058336))
            frm.CheckBox_PayCard.Image = oIcon.ImageList_generic.Images(g.ap(2123058336))
            frm.CheckBox_FreeAtAmount.Image = oIcon.ImageList_generic.Images(g.ap(2123053046))
            frm.Button_Add_MrkTmp.Image = oIcon.ImageList_generic.Images(g.ap(2123052051))
            frm.Button_Set_MrkTmp.Image = oIcon.ImageList_generic.Images(g.ap(2123052081))
            frm.Button_Add_FavAcc.Image = oIcon.ImageList_nav.Images(g.ap(2123052127))
            frm.Button_Attach_FavAcc.Image = oIcon.ImageList_nav.Images(g.ap(2123052129))
            frm.Button_AddBeneficiary.Image = oIcon.ImageList_generic.Images(g.ap(2123052149))
            frm.Button_Manager_FavBeneficiary.Image = oIcon.ImageList_generic.Images(g.ap(2123052187))
            frm.Button_Cancel_FreeWithTotalAmount.Image = oIcon.ImageList_generic.Images(g.ap(2123053046))
            frm.Button_Cancel_MarkWithTotalImput.Image = oIcon.ImageList_generic.Images(g.ap(2123052051))
            frm.Button_TransRef_Save.Image = oIcon.ImageList_generic.Images(g.ap(2123052207))
            frm.Button_Cancel_MrkTmp.Image = oIcon.ImageList_generic.Images(g.ap(2123052081))
            frm.Button_Cancel_Beneficiary.Image = oIcon.ImageList_generic.Images(g.ap(2123052149))
            frm.Button_Cancel_FavBeneficiary.Image = oIcon.ImageList_generic.Images(g.ap(2123052187))
            frm.Button_Add_TreeSubCateAction.Image = oIcon.ImageList_nav.Images(g.ap(2123052237))
            frm.Button_Add_FavAccount.Image = oIcon.ImageList_nav.Images(g.ap(2123052127))
            frm.Button_Attach_FavAccount.Image = oIcon.ImageList_nav.Images(g.ap(2123052129))
            frm.Button_Manager_FavAccount.Image = oIcon.ImageList_nav.Images(g.ap(2123052240))

            ' Both trees use the application's shared background color; the mark tree also takes
            ' the shared text color.
            frm.TreeView_Cate.BackColor = GesFineColor.ColorBack

            frm.Button_Add_TreeMark.Image = oIcon.ImageList_generic.Images(g.ap(2123052260))
            frm.Button_Add_TreeSubMarkAction.Image = oIcon.ImageList_generic.Images(g.ap(2123052303))
            frm.ToolStripMenuItem_AddMark.Image = oIcon.ImageList_generic.Images(g.ap(2123052260))
            frm.ToolStripMenuItem_Mark.Image = oIcon.ImageList_generic.Images(g.ap(2123052331))
            frm.ToolStripMenuItem_SubMark.Image = oIcon.ImageList_generic.Images(g.ap(2123052303))
            frm.TreeView_Mark.BackColor = GesFineColor.ColorBack
            frm.TreeView_Mark.ForeColor = GesFineColor.ColorText

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
#End Region

#Region "Handles"

    ''' <summary>
    ''' Runs on load. The minimum size depends on eFormType, and the setup steps after it are
    ''' skipped if any earlier step throws.
    ''' </summary>
    Private Sub F_TC_Load(sender As Object, e As EventArgs)
        Try
            If eFormType = FormType.oFormTrans Then
                Me.MinimumSize = New Size(iMinimumWidth, iMinimumHeight)
                ' A null oTransaction throws here, inside the Try. The separator lines, help namespace and
                ' plugin call are then skipped and the error is shown instead.
                If oTransaction.dDateReal = oTransaction.dDateValue Then Me.CheckBox_TransRef.Checked = False
            Else
                ' Form types other than the transaction form need extra height, by
                ' LastDataSplitScale, beyond the scaled minimum.
                Me.MinimumSize = New Size(iMinimumWidth, iMinimumHeight + LastDataSplitScale)
            End If
            Add_ShapeLine(Me, Me.SplitContainer_CateMark.Panel1, New Integer() {126, 184, 247, 352}, 6, 417)
            ' When the free-at-amount sum label is disabled, the window opens 50 pixels further
            ' right and down than its assigned position.
            If Me.LabelX_Sum_FreeAtAmount.Enabled = False Then Me.Location = New Point(Me.Location.X + 50, Me.Location.Y + 50)

            ' Help lookups use the namespace read from XmlDocReference under this key, with
            ' String.Empty passed as the default.
            Me.oHelp.HelpNamespace = GetXml_KeyString(XmlDocReference, "<VbCmp>I_EventLoadCompl", String.Empty)
            ' Calls the static LoadMetaData_Form method of GesFineFormApp.AppTool, found in
            ' YGesFineFormApp.dll in the application folder, with True as its only argument; any
            ' failure lands in the Catch below.
            Run_SubStaticFromPlugin(System.IO.Path.Combine(My.Application.Info.DirectoryPath, "YGesFineFormApp.dll"), "GesFineFormApp.AppTool", "LoadMetaData_Form", New Object() {True})
        Catch ex As Exception
            ' Shows the message and stack trace in the application's dialog instead of letting the
            ' exception escape the event.
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, g.ap(2123067042), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' TopMost is switched off once the form is first shown, so it no longer stays above other
    ''' windows after opening. Label editing on the category tree ends up False after being briefly
    ''' turned on.
    ''' </summary>
    Private Sub F_TC_Shown(sender As Object, e As EventArgs)
        TopMost = False
        Me.TreeView_Cate.LabelEdit = True
        Me.TreeView_Cate.LabelEdit = False
    End Sub

    Private Sub F_TC_SizeChanged(sender As Object, e As EventArgs)
        Try
            ' Splits the date group box's inner width between the two date combo boxes. With a
            ' width of 300, left padding of 3 and a scale width of 6, the 20-pixel gap gives (300
            ' - 3 - 20) / 2 = 138.5. CInt rounds that to the even 138.
            Dim iWidth As Integer = CInt(((Me.GroupBox_DateValue.Size.Width - Me.GroupBox_DateValue.Padding.Left) - CInt(20 * Me.CurrentAutoScaleDimensions.Width / 6)) / 2)
            Me.ComboBox_Session_Date_OfValue.Width = iWidth : Me.ComboBox_Exer_Date_OfValue.Width = iWidth
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, g.ap(2123067042), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

#Region "Form Closing - Form Closed"
    ''' <summary>
    ''' First of two top-most release calls; passes True while closing, and F_TC_FormClosed passes
    ''' False once closed.
    ''' </summary>
    Private Sub F_TC_FormClosing(sender As Object, e As FormClosingEventArgs)

        CloseFormTopMost(sender, Me.oHandleParent, True)

    End Sub

    Private Sub F_TC_FormClosed(sender As Object, e As FormClosedEventArgs)
        Try
            CloseFormTopMost(sender, Me.oHandleParent, False)
            ' Removes this form's working tables from the shared dataset, so a later opening of
            ' the form does not find them already there. Each removal is guarded because removing
            ' a missing table by name throws. If one removal throws, the tables after it are left
            ' in place and the error is shown.
            If oDataSetMain IsNot Nothing Then
                If oDataSetMain.Tables(g.ap(2123053851)) IsNot Nothing Then oDataSetMain.Tables.Remove(g.ap(2123053851))
                If oDataSetMain.Tables(g.ap(2123052343)) IsNot Nothing Then oDataSetMain.Tables.Remove(g.ap(2123052343))
                If oDataSetMain.Tables(g.ap(2123047987)) IsNot Nothing Then oDataSetMain.Tables.Remove(g.ap(2123047987))
                If oDataSetMain.Tables(g.ap(2123052376)) IsNot Nothing Then oDataSetMain.Tables.Remove(g.ap(2123052376))
                If oDataSetMain.Tables(g.ap(2123053960)) IsNot Nothing Then oDataSetMain.Tables.Remove(g.ap(2123053960))
                If oDataSetMain.Tables(g.ap(2123053976)) IsNot Nothing Then oDataSetMain.Tables.Remove(g.ap(2123053976))
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, g.ap(2123067042), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
#End Region

#End Region

End Class
