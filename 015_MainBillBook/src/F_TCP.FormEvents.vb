' Sets up and tears down this form's appearance and lifetime around the Windows Forms events.
' ApplyFormStyling applies shared icons, fonts, colours, scaling, anchors and button images from
' BddMod to a given instance, and reports success as a Boolean instead of throwing. The load,
' activate and resize handlers size the window and keep two text boxes in proportion to their
' panel. On close, the handlers pass top-most state back through BddMod.CloseFormTopMost, then
' remove this form's tables from the shared BddMod.oDataSetMain. Styling reads the splitters and
' controls directly, so it can only succeed once they exist.
Imports GesFineBdd

Partial Public Class F_TCP
    Inherits Form

    ''' <summary>
    ''' Works on the instance passed in rather than Me. Any exception, including a missing shared
    ''' resource, is swallowed and reported only as a False return, which leaves the form styled up
    ''' to the step that failed.
    ''' </summary>
    Private Function ApplyFormStyling(ByVal frm As F_TCP) As Boolean
        Try
            frm.Icon = BddMod.oIconLogoGesFine
            frm.TV_Category.ImageList = BddMod.oIcon.ImageList_cat
            frm.TV_Marker.ImageList = BddMod.oIcon.ImageList_mrk
            frm.TV_Marker.StateImageList = BddMod.oIcon.ImageList_status
            frm.Font = BddMod.oFontMain
            ' Places the vertical splitter at 60% of the container width: a width of 1000 gives
            ' 1000/10*6 = 600, and CInt rounds the Double result to the nearest integer.
            frm.SplitContainer2.SplitterDistance = CInt(frm.SplitContainer2.Width / 10 * 6)
            ' Places the horizontal splitter at 71% of the height: a height of 500 gives
            ' 500/10*7.1 = 355.
            frm.SplitContainer3.SplitterDistance = CInt(frm.SplitContainer3.Height / 10 * 7.1)
            ' Scaling runs after both splitter distances are set and before the anchors below are
            ' changed, so reordering these steps changes which layout the scaling sees.
            Call BddMod.Set_ScalePanel(CType(frm, Form), frm.Controls, Nothing)
            Call BddMod.Set_ScaleVariableForm(CType(frm, Form), 760, 690, _baseWidth, _baseHeight)

            ' Combo boxes and the category label anchored left and right stretch as the form
            ' widens. The controls further down, anchored only top and right, keep their size and
            ' follow the right edge.
            frm.CB_Account.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
            frm.CB_KindTC.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
            frm.CB_CB.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
            frm.CB_Kind.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
            frm.CB_WorkingDay.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
            frm.CB_ThirdParty.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
            frm.L_SelectedCategory.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
            frm.L_DateBegin.Anchor = AnchorStyles.Top Or AnchorStyles.Right
            frm.DTP_DateBegin.Anchor = AnchorStyles.Top Or AnchorStyles.Right
            frm.L_DateEnd.Anchor = AnchorStyles.Top Or AnchorStyles.Right
            frm.DTP_DateEnd.Anchor = AnchorStyles.Top Or AnchorStyles.Right
            frm.txt_FiscalCode.Anchor = AnchorStyles.Top Or AnchorStyles.Right
            frm.CB_AccountAssociated.Anchor = AnchorStyles.Top Or AnchorStyles.Right
            frm.NUD_Amount.Anchor = AnchorStyles.Top Or AnchorStyles.Right
            frm.L_Currency.Anchor = AnchorStyles.Top Or AnchorStyles.Right
            frm.Btn_MaturityAmount.Anchor = AnchorStyles.Top Or AnchorStyles.Right
            frm.Btn_ADExist.Anchor = AnchorStyles.Top Or AnchorStyles.Right
            frm.Btn_ADDelete.Anchor = AnchorStyles.Top Or AnchorStyles.Right
            frm.txt_PrivateCustomer.Anchor = AnchorStyles.Top Or AnchorStyles.Right
            frm.bar_Marker_AddSkill.Anchor = AnchorStyles.Top Or AnchorStyles.Right
            frm.Btn_Repart.Anchor = AnchorStyles.Top Or AnchorStyles.Right
            frm.Btn_LinkOpen.Anchor = AnchorStyles.Top Or AnchorStyles.Right
            frm.Btn_LinkDelete.Anchor = AnchorStyles.Top Or AnchorStyles.Right
            frm.Btn_LinkDef.Anchor = AnchorStyles.Top Or AnchorStyles.Right
            frm.Btn_EventDelete.Anchor = AnchorStyles.Top Or AnchorStyles.Right
            frm.Btn_EventDef.Anchor = AnchorStyles.Top Or AnchorStyles.Right

            ' Stretches the notes box to the bottom of the left panel, minus a margin that grows
            ' with font scaling: 6 pixels at an AutoScaleDimensions height of 13, 12 pixels at 26.
            ' The height is computed once here, and the four-way anchor then keeps that bottom gap
            ' as the panel resizes.
            frm.TB_Notes.Height = frm.SplitContainer2.Panel1.Height - frm.TB_Notes.Location.Y - CInt(6 * frm.CurrentAutoScaleDimensions.Height / 13)
            frm.TB_Notes.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right

            ' The two info boxes get the main font one point larger, with Bold passed through
            ' Set_FontStyleAddOnly. Each control receives its own new Font, so the shared main
            ' font object is not modified.
            frm.txt_Info.Font = New Font(BddMod.oFontMain.Name, (BddMod.oFontMain.Size + 1), BddMod.Set_FontStyleAddOnly(BddMod.oFontMain.Style, FontStyle.Bold))
            frm.txt_PhoneNumber02.Font = New Font(BddMod.oFontMain.Name, (BddMod.oFontMain.Size + 1), BddMod.Set_FontStyleAddOnly(BddMod.oFontMain.Style, FontStyle.Bold))
            frm.CB_Account.Font = New Font(BddMod.oFontMain.Name, BddMod.oFontMain.Size, BddMod.Set_FontStyleAddOnly(BddMod.oFontMain.Style, FontStyle.Bold))
            frm.CB_KindTC.Font = New Font(BddMod.oFontMain.Name, BddMod.oFontMain.Size, BddMod.Set_FontStyleAddOnly(BddMod.oFontMain.Style, FontStyle.Bold))
            frm.CB_CB.Font = New Font(BddMod.oFontMain.Name, BddMod.oFontMain.Size, BddMod.Set_FontStyleAddOnly(BddMod.oFontMain.Style, FontStyle.Bold))
            frm.CB_Kind.Font = New Font(BddMod.oFontMain.Name, BddMod.oFontMain.Size, BddMod.Set_FontStyleAddOnly(BddMod.oFontMain.Style, FontStyle.Bold))
            frm.DTP_DateBegin.Font = New Font(BddMod.oFontMain.Name, BddMod.oFontMain.Size, BddMod.Set_FontStyleAddOnly(BddMod.oFontMain.Style, FontStyle.Bold))
            frm.DTP_DateEnd.Font = New Font(BddMod.oFontMain.Name, BddMod.oFontMain.Size, BddMod.Set_FontStyleAddOnly(BddMod.oFontMain.Style, FontStyle.Bold))
            frm.txt_FiscalCode.Font = New Font(BddMod.oFontMain.Name, BddMod.oFontMain.Size, BddMod.Set_FontStyleAddOnly(BddMod.oFontMain.Style, FontStyle.Bold))
            frm.NUD_Amount.Font = New Font(BddMod.oFontMain.Name, BddMod.oFontMain.Size, BddMod.Set_FontStyleAddOnly(BddMod.oFontMain.Style, FontStyle.Bold))
            frm.L_Currency.Font = New Font(BddMod.oFontMain.Name, BddMod.oFontMain.Size, BddMod.Set_FontStyleAddOnly(BddMod.oFontMain.Style, FontStyle.Bold))
            frm.CB_ThirdParty.Font = New Font(BddMod.oFontMain.Name, BddMod.oFontMain.Size, BddMod.Set_FontStyleAddOnly(BddMod.oFontMain.Style, FontStyle.Bold))
            frm.L_SelectedCategory.Font = New Font(BddMod.oFontMain.Name, BddMod.oFontMain.Size, BddMod.Set_FontStyleAddOnly(BddMod.oFontMain.Style, FontStyle.Bold))
            ' The last-data label is the only control set one point smaller than the main font,
            ' and it passes Regular rather than Bold.
            frm.L_LastData.Font = New Font(BddMod.oFontMain.Name, (BddMod.oFontMain.Size - 1), BddMod.Set_FontStyleAddOnly(BddMod.oFontMain.Style, FontStyle.Regular))

            ' Images are looked up by string key in the shared image lists. The three delete
            ' buttons share one key, and the category add button shares another with the copy-to
            ' item, so a key's value decides the image on every control that uses it.
            frm.Btn_ADExist.Image = BddMod.oIcon.ImageList_generic.Images(StringTable.ao(-1841025387))
            frm.Btn_ADDelete.Image = BddMod.oIcon.ImageList_generic.Images(StringTable.ao(-1841034313))
            frm.bar_Marker_AddSkill.Image = BddMod.oIcon.ImageList_generic.Images(StringTable.ao(-1841025359))
            frm.Btn_Repart.Image = BddMod.oIcon.ImageList_generic.Images(StringTable.ao(-1841025331))
            frm.Btn_LinkDelete.Image = BddMod.oIcon.ImageList_generic.Images(StringTable.ao(-1841034313))
            frm.Btn_EventDelete.Image = BddMod.oIcon.ImageList_generic.Images(StringTable.ao(-1841034313))
            frm.Btn_CategoryAdd.Image = BddMod.oIcon.ImageList_generic.Images(StringTable.ao(-1841025300))
            frm.bar_Data_Size.Image = BddMod.oIcon.ImageList_generic.Images(StringTable.ao(-1841025527))
            frm.bar_Data_Alignament.Image = BddMod.oIcon.ImageList_generic.Images(StringTable.ao(-1841025497))
            frm.Btn_CategoryUp.Image = BddMod.oIcon.ImageList_nav.Images(StringTable.ao(-1841025467))
            frm.Btn_CategoryDown.Image = BddMod.oIcon.ImageList_nav.Images(StringTable.ao(-1841025449))
            frm.Btn_CategoryExpand.Image = BddMod.oIcon.ImageList_generic.Images(StringTable.ao(-1841025429))
            frm.Btn_CategoryCollapse.Image = BddMod.oIcon.ImageList_generic.Images(StringTable.ao(-1841025663))
            frm.bar_Data_CopyTo.Image = BddMod.oIcon.ImageList_generic.Images(StringTable.ao(-1841025300))
            frm.TSMI_CategorySubAdd.Image = BddMod.oIcon.ImageList_generic.Images(StringTable.ao(-1841025527))
            frm.TSMI_CategoryDelete.Image = BddMod.oIcon.ImageList_generic.Images(StringTable.ao(-1841025643))
            frm.TSMI_CategoryModify.Image = BddMod.oIcon.ImageList_generic.Images(StringTable.ao(-1841025497))
            frm.TSMI_CategoryExpand.Image = BddMod.oIcon.ImageList_generic.Images(StringTable.ao(-1841025429))
            frm.TSMI_CategoryCollapse.Image = BddMod.oIcon.ImageList_generic.Images(StringTable.ao(-1841025663))
            frm.bar_Data_Attach.Image = BddMod.oIcon.ImageList_nav.Images(StringTable.ao(-1841025613))
            frm.TSMI_CategoryUp.Image = BddMod.oIcon.ImageList_nav.Images(StringTable.ao(-1841025467))
            frm.TSMI_CategoryDown.Image = BddMod.oIcon.ImageList_nav.Images(StringTable.ao(-1841025449))
            frm.bar_Data_DownloadFile.Image = BddMod.oIcon.ImageList_nav.Images(StringTable.ao(-1841025594))

            ' Both tree views take the shared back colour, but only TV_Marker also gets the shared
            ' text colour.
            frm.TV_Category.BackColor = GesFineColor.ColorBack
            frm.Btn_MarkerAdd.Image = BddMod.oIcon.ImageList_generic.Images(StringTable.ao(-1841025574))
            frm.Btn_MarkerModify.Image = BddMod.oIcon.ImageList_generic.Images(StringTable.ao(-1841025547))
            frm.TSMI_MarkerAdd.Image = BddMod.oIcon.ImageList_generic.Images(StringTable.ao(-1841025574))
            frm.TSMI_MarkerDelete.Image = BddMod.oIcon.ImageList_generic.Images(StringTable.ao(-1841025775))
            frm.TSMI_MarkerModify.Image = BddMod.oIcon.ImageList_generic.Images(StringTable.ao(-1841025547))
            frm.TV_Marker.BackColor = GesFineColor.ColorBack : frm.TV_Marker.ForeColor = GesFineColor.ColorText

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Any failure during load is shown to the user with its stack trace instead of being rethrown.
    ''' The steps after the failing one are skipped.
    ''' </summary>
    Private Sub HandleFormLoad(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Only the Town_Info form type uses the bare base size as its minimum. Every other
            ' type reserves extra height of BddMod.LastDataSplitScale, so a base height of 600
            ' with a scale of 40 gives a minimum of 640.
            If eFormType = BddMod.FormType.BillBook_Town_Info Then
                Me.MinimumSize = New Size(_baseWidth, _baseHeight)
            Else
                Me.MinimumSize = New Size(_baseWidth, _baseHeight + BddMod.LastDataSplitScale)
            End If

            ' The separator lines are drawn inside the try block, after the minimum size is fixed.
            ' A failure here therefore skips the window offset, help and plugin steps below.
            Call BddMod.Add_ShapeLine(Me, Me.SplitContainer2.Panel1, New Integer() {127, 225, 287, 392}, 6, 417)

            ' When Cancel is disabled, the form is shifted 50 pixels right and 50 pixels down.
            If Me.Cancel.Enabled = False Then Me.Location = New Point(Me.Location.X + 50, Me.Location.Y + 50)

            ' The help namespace is read from the shared XML reference document, with String.Empty
            ' passed as the default value.
            Me.HelpProvider.HelpNamespace = BddMod.GetXml_KeyString(BddMod.XmlDocReference, StringTable.ao(-1841029346), String.Empty)
            ' Calls a static routine in a plugin file located in the application's own directory,
            ' passing True as its only argument.
            Call BddMod.Run_SubStaticFromPlugin(IO.Path.Combine(ApplicationHost.st().Info.DirectoryPath, StringTable.ao(-1841034502)), StringTable.ao(-1841034740), StringTable.ao(-1841036182), New Object() {True})

        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StringTable.ao(-1841029243), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Each activation clears TopMost, so the window stays top-most at most until it is first
    ''' activated. Switching LabelEdit on and then straight off leaves the category tree with label
    ''' editing disabled after every activation.
    ''' </summary>
    Private Sub HandleActivated(ByVal sender As Object, ByVal e As EventArgs)
        Me.TopMost = False
        Me.TV_Category.LabelEdit = True
        Me.TV_Category.LabelEdit = False
    End Sub

    Private Sub HandleResize(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Splits the flow panel's usable width equally between the phone and info boxes, after
            ' removing the left padding and a font-scaled gap of 20 units per 6 of
            ' AutoScaleDimensions width. A width of 400, padding of 10 and scale width of 6 give
            ' (400 - 10 - 20) / 2 = 185 pixels each.
            Dim tx_SizeData As Integer = CInt(((Me.FlowLayoutPanel1.Size.Width - Me.FlowLayoutPanel1.Padding.Left) - CInt(20 * Me.CurrentAutoScaleDimensions.Width / 6)) / 2)

            Me.txt_PhoneNumber02.Width = tx_SizeData
            Me.txt_Info.Width = tx_SizeData

        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StringTable.ao(-1841029243), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' FormClosing and FormClosed both hand the form and oHandleParent to CloseFormTopMost, with
    ''' True here and False after the close. Windows Forms raises FormClosing first, and the close
    ''' may still be cancelled then, whereas FormClosed follows only a completed close.
    ''' </summary>
    Private Sub HandleFormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        Call BddMod.CloseFormTopMost(sender, oHandleParent, True)
    End Sub

    Private Sub HandleFormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)
        Try
            Call BddMod.CloseFormTopMost(sender, oHandleParent, False)

            ' Each of the seven tables is removed from the shared DataSet only when present.
            ' Looking up a missing name returns Nothing, but Remove on an absent name throws, so
            ' the check lets closing work whether or not a table was ever loaded.
            If BddMod.oDataSetMain IsNot Nothing Then
                If BddMod.oDataSetMain.Tables(StringTable.ao(-1841023936)) IsNot Nothing Then BddMod.oDataSetMain.Tables.Remove(StringTable.ao(-1841023936))
                If BddMod.oDataSetMain.Tables(StringTable.ao(-1841025747)) IsNot Nothing Then BddMod.oDataSetMain.Tables.Remove(StringTable.ao(-1841025747))
                If BddMod.oDataSetMain.Tables(StringTable.ao(-1841023920)) IsNot Nothing Then BddMod.oDataSetMain.Tables.Remove(StringTable.ao(-1841023920))
                If BddMod.oDataSetMain.Tables(StringTable.ao(-1841024004)) IsNot Nothing Then BddMod.oDataSetMain.Tables.Remove(StringTable.ao(-1841024004))
                If BddMod.oDataSetMain.Tables(StringTable.ao(-1841024244)) IsNot Nothing Then BddMod.oDataSetMain.Tables.Remove(StringTable.ao(-1841024244))
                If BddMod.oDataSetMain.Tables(StringTable.ao(-1841024067)) IsNot Nothing Then BddMod.oDataSetMain.Tables.Remove(StringTable.ao(-1841024067))
                If BddMod.oDataSetMain.Tables(StringTable.ao(-1841024032)) IsNot Nothing Then BddMod.oDataSetMain.Tables.Remove(StringTable.ao(-1841024032))
            End If

        Catch ex As Exception
            ' A failure while removing stops at that table and leaves the later tables in the
            ' shared DataSet. The failure is reported with its stack trace.
            BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StringTable.ao(-1841029243), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

End Class
