' Hooks the form's controls to their event handlers and fills in the form's captions, menu texts
' and tool tips from looked-up resource strings. BindEvents is the single place that connects each
' control event to a handler, and it does so only while the form has not yet been created.
' RefreshCaptions chooses the title and the OK and Cancel texts from the form type, then sets the
' remaining texts the same way for every type. Both methods catch their own exceptions: BindEvents
' shows the error in a dialog, and RefreshCaptions reports failure through its return value.
Imports GesFineBdd
Imports GesFineBdd.BddMod

Partial Public Class F_TCP
    Inherits Form

    ''' <summary>
    ''' Subscribes every handler in one pass. Because of the Me.Created check, it has to run before
    ''' the form's window exists, for example before the form is first shown; a call after that does
    ''' nothing. Two calls made before creation would subscribe each handler twice, so every event
    ''' would run its handler twice.
    ''' </summary>
    Private Sub BindEvents()
        Try
            If Not Me.Created Then
                ' Shown is bound to HandleActivated. Shown fires only the first time the form is
                ' displayed, not each time the form regains focus.
                AddHandler Me.Load, AddressOf HandleFormLoad
                AddHandler Me.Shown, AddressOf HandleActivated
                AddHandler Me.Resize, AddressOf HandleResize

                ' FormClosing fires before the form closes and can still stop it; FormClosed fires
                ' once closing is final.
                AddHandler Me.FormClosing, AddressOf HandleFormClosing
                AddHandler Me.FormClosed, AddressOf HandleFormClosed

                ' OK and Cancel are the only exits bound here; the OK button goes through
                ' SaveTransaction.
                AddHandler OK.Click, AddressOf SaveTransaction
                AddHandler Cancel.Click, AddressOf HandleCloseClick

                ' These two check boxes and the account controls drive how the tree and display
                ' are rebuilt when their state changes.
                AddHandler ExpandTreeCheckBox.CheckedChanged, AddressOf OnExpandTreeChecked
                AddHandler AllTreeCheckBox.CheckedChanged, AddressOf OnAllTreeChecked
                AddHandler CB_Account.SelectedIndexChanged, AddressOf OnDisplayRefresh
                AddHandler CB_AccountAssociated.CheckedChanged, AddressOf OnPartySelected

                AddHandler CB_Account.KeyDown, AddressOf OnComboKeyDown
                AddHandler CB_KindTC.SelectedIndexChanged, AddressOf OnTreeRefresh
                AddHandler CB_KindTC.KeyDown, AddressOf OnComboKeyPress
                AddHandler CB_CB.SelectedIndexChanged, AddressOf OnSelectThirdParty
                AddHandler CB_CB.KeyDown, AddressOf OnComboKeyDownTab

                ' Each date and number control gets separate value-change and keyboard handlers.
                ' The keyboard handlers differ from control to control, so changing one does not
                ' change the others.
                AddHandler CB_Kind.KeyDown, AddressOf OnNumberKeyDown
                AddHandler CB_Kind.SelectedIndexChanged, AddressOf OnDateRangeChanged

                AddHandler DTP_DateBegin.KeyPress, AddressOf OnTextKeyPress
                AddHandler DTP_DateBegin.ValueChanged, AddressOf OnDateBeginChanged
                AddHandler DTP_DateEnd.KeyPress, AddressOf OnNumberKeyPress
                AddHandler DTP_DateEnd.ValueChanged, AddressOf OnDateEndChanged

                AddHandler NUD_Number.ValueChanged, AddressOf OnOccurrenceCountChanged
                AddHandler NUD_Number.KeyDown, AddressOf OnOccurrenceKeyDown
                AddHandler NUD_Number.Enter, AddressOf OnCountEnter

                AddHandler NUD_Amount.ValueChanged, AddressOf OnAmountFormat
                AddHandler NUD_Amount.KeyPress, AddressOf OnAmountKeyPress
                AddHandler NUD_Amount.KeyDown, AddressOf OnAmountKeyDown
                AddHandler NUD_Amount.Enter, AddressOf OnAccountEnter

                ' The remaining buttons each open, edit or clear one part of the record: the
                ' amount editor, the address, the link, the event, the split and the category set.
                AddHandler Btn_MaturityAmount.Click, AddressOf OpenTcpEditor

                ' The third-party combo loads data when its selected value changes, and also
                ' handles keys while it is focused.
                AddHandler CB_ThirdParty.SelectedValueChanged, AddressOf LoadLastCategory
                AddHandler CB_ThirdParty.KeyDown, AddressOf HandleEnterOrTabKey
                AddHandler CB_ThirdParty.KeyPress, AddressOf CloseDropDownOnKeyPress

                AddHandler Btn_ADExist.Click, AddressOf SelectAddressFromPlugin
                AddHandler Btn_ADDefine.Click, AddressOf EditAddressDetails
                AddHandler Btn_ADDelete.Click, AddressOf ResetThirdPartyAddress
                AddHandler Btn_LinkDef.Click, AddressOf OnBrowseDocumentClick
                AddHandler Btn_LinkDelete.Click, AddressOf OnClearLinkClick
                AddHandler Btn_LinkOpen.Click, AddressOf OnOpenLinkClick
                AddHandler Btn_EventDef.Click, AddressOf OnAddEventClick
                AddHandler Btn_EventDelete.Click, AddressOf OnDeleteEventClick
                AddHandler Btn_Repart.Click, AddressOf OpenTransactionForm
                AddHandler Btn_CatSwap.Click, AddressOf ConfirmReloadCategories


                ' The category tree, its tool strip, its buttons and its context menu items each
                ' have their own handlers. A button and the menu item for the same action are
                ' bound separately, so both must be updated if that action changes.
                AddHandler TV_Category.KeyPress, AddressOf FocusCategoryControl
                AddHandler TV_Category.AfterSelect, AddressOf OnCategoryAfterSelect
                AddHandler TV_Category.DoubleClick, AddressOf RemoveSelectedCategory
                AddHandler TV_Category.NodeMouseClick, AddressOf SelectNodeOnRightClick
                AddHandler TV_Category.MouseMove, AddressOf KeepTreeFocused

                AddHandler Tool_Category.MouseHover, AddressOf FocusFirstCategory

                AddHandler Btn_CategoryAdd.Click, AddressOf AddCategoryClick

                AddHandler Btn_CategorySubAdd.Click, AddressOf AddSubCategoryClick
                AddHandler Btn_CategoryModify.Click, AddressOf EditCategoryClick

                AddHandler Btn_CategoryUp.Click, AddressOf MoveCategoryUpClick
                AddHandler Btn_CategoryDown.Click, AddressOf MoveCategoryDownClick
                AddHandler Btn_CategoryCollapse.Click, AddressOf CollapseTreeClick
                AddHandler Btn_CategoryExpand.Click, AddressOf ExpandTreeClick

                AddHandler TSMI_CategoryModify.Click, AddressOf EditCategoryMenuClick
                AddHandler TSMI_CategoryCollapse.Click, AddressOf CollapseTreeMenuClick

                AddHandler TSMI_CategoryExpand.Click, AddressOf ExpandTreeMenuClick
                AddHandler TSMI_CategoryFirst.Click, AddressOf MoveCategoryFirstClick
                AddHandler TSMI_CategoryUp.Click, AddressOf MoveCategoryUpMenuClick
                AddHandler TSMI_CategoryDown.Click, AddressOf MoveCategoryDownMenuClick

                AddHandler TSMI_CategoryLast.Click, AddressOf MoveCategoryLastClick
                AddHandler PluginToolStripMenuItem.Click, AddressOf OpenPluginFormClick

                AddHandler TSMI_CategoryAdd.Click, AddressOf AddCategoryMenuClick
                AddHandler TSMI_CategorySubAdd.Click, AddressOf AddSubCategoryMenuClick
                AddHandler TSMI_CategoryDelete.Click, AddressOf DeleteCategoryClick
                AddHandler TSMI_CategoryMerge.Click, AddressOf MergeCategoryClick


                ' The marker tree is wired the same way as the category tree, but it also reacts
                ' to check changes and to node double clicks.
                AddHandler TV_Marker.KeyPress, AddressOf TabOnEnterKey
                AddHandler TV_Marker.AfterCheck, AddressOf OnMarkerAfterCheck
                AddHandler TV_Marker.AfterSelect, AddressOf ShowMarkerColor
                AddHandler TV_Marker.NodeMouseDoubleClick, AddressOf ToggleMarkerCheckOnClick
                AddHandler TV_Marker.NodeMouseClick, AddressOf SelectMarkerNodeOnRightClick

                AddHandler Tool_Marker.MouseHover, AddressOf FocusMarkerTree

                AddHandler Btn_MarkerAdd.Click, AddressOf AddMarkerClick
                AddHandler Btn_MarkerModify.Click, AddressOf ModifyMarkerClick
                AddHandler TSMI_MarkerModify.Click, AddressOf ModifyMarkerMenuClick
                AddHandler TSMI_MarkerAdd.Click, AddressOf AddMarkerMenuClick
                AddHandler TSMI_MarkerDelete.Click, AddressOf DeleteMarkerClick
                AddHandler TSMI_MarkerMerge.Click, AddressOf MergeMarkerClick


            End If
        Catch ex As Exception
            ' The exception is shown with its stack trace and is not rethrown. If one AddHandler
            ' fails, the handlers bound before it stay attached and the ones after it are never
            ' bound.
            oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, StringTable.Lookup(-1841029243), MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Writes every text onto target, not onto Me, so it can relabel any F_TCP instance. _toolTip,
    ''' however, belongs to this instance, so the tool tips are registered through this form's
    ''' component even when target is a different form. Returns True once every text is set.
    ''' </summary>
    Private Function RefreshCaptions(ByVal target As F_TCP, ByVal alternate As Boolean) As Boolean
        Try
            ' The title, both action buttons and L_Last depend on the form type. Every caption
            ' after the Select is the same for all types.
            Select Case target.eFormType
                ' Add and Modification share one title and one set of button texts, and alternate
                ' is ignored for both. A form type that is not listed in this Select keeps its
                ' current title and button texts.
                Case FormType.Add, FormType.Modification
                    target.Text = oRM.GetString(StringTable.Lookup(-1841024288))


                    ' Each button text joins one common looked-up prefix with a resource text. The
                    ' same prefix is used for both buttons in both branches.
                    target.OK.Text = StringTable.Lookup(-1841024507) + oRM.GetString(StringTable.Lookup(-1841024499))
                    target.Cancel.Text = StringTable.Lookup(-1841024507) + oRM.GetString(StringTable.Lookup(-1841024486))
                    target.L_Last.Text = oRM.GetString(StringTable.Lookup(-1841024467))
                Case FormType.Duplicate
                    ' When duplicating, alternate only chooses between two window titles. The
                    ' buttons and L_Last do not depend on it.
                    If Not alternate Then
                        target.Text = oRM.GetString(StringTable.Lookup(-1841024432))
                    Else
                        target.Text = oRM.GetString(StringTable.Lookup(-1841024392))
                    End If

                    target.OK.Text = StringTable.Lookup(-1841024507) + oRM.GetString(StringTable.Lookup(-1841024598))
                    target.Cancel.Text = StringTable.Lookup(-1841024507) + oRM.GetString(StringTable.Lookup(-1841024579))
                    ' L_Last is cleared while duplicating so that text left from a creation or
                    ' modification caption does not carry over.
                    target.L_Last.Text = String.Empty
            End Select

            ' ToUpper uses the current culture, so the upper-casing of these two captions follows
            ' the active language setting.
            target.ExpandTreeCheckBox.Text = oRM.GetString(StringTable.Lookup(-1841033979)).ToUpper
            target.AllTreeCheckBox.Text = oRM.GetString(StringTable.Lookup(-1841033750)).ToUpper
            target.L_Account.Text = oRM.GetString(StringTable.Lookup(-1841024560))


            target.L_Event.Text = oRM.GetString(StringTable.Lookup(-1841032906))
            target.L_Kind.Text = oRM.GetString(StringTable.Lookup(-1841032710))
            ' CB_WorkingDay receives a caption rather than items, so this sets the label shown on
            ' the control.
            target.CB_WorkingDay.Text = oRM.GetString(StringTable.Lookup(-1841024534))
            target.L_Date.Text = oRM.GetString(StringTable.Lookup(-1841024746))
            target.L_DateBegin.Text = oRM.GetString(StringTable.Lookup(-1841033725))

            target.L_DateEnd.Text = oRM.GetString(StringTable.Lookup(-1841024730))

            target.L_Amount.Text = oRM.GetString(StringTable.Lookup(-1841032852))
            target.L_ThirdParty.Text = oRM.GetString(StringTable.Lookup(-1841033633))

            target.L_Notes.Text = oRM.GetString(StringTable.Lookup(-1841024690))
            target.L_KindTC.Text = oRM.GetString(StringTable.Lookup(-1841033595))

            target.HeaderLabel1.Text = oRM.GetString(StringTable.Lookup(-1841033531))
            target.L_Link.Text = oRM.GetString(StringTable.Lookup(-1841033568))
            target.HeaderLabel2.Text = oRM.GetString(StringTable.Lookup(-1841033606))

            ' Each category button and its matching menu item below read the same lookup key.
            ' Changing one key therefore relabels both the button and the menu item.
            target.Btn_CategoryAdd.Text = oRM.GetString(StringTable.Lookup(-1841024653))


            target.Btn_CategorySubAdd.Text = oRM.GetString(StringTable.Lookup(-1841024892))
            target.Btn_CategoryModify.Text = oRM.GetString(StringTable.Lookup(-1841024870))

            target.Btn_CategoryUp.Text = oRM.GetString(StringTable.Lookup(-1841024848))
            target.Btn_CategoryDown.Text = oRM.GetString(StringTable.Lookup(-1841024834))

            target.Btn_CategoryExpand.Text = oRM.GetString(StringTable.Lookup(-1841024818))
            target.Btn_CategoryCollapse.Text = oRM.GetString(StringTable.Lookup(-1841024800))

            target.TSMI_CategoryModify.Text = oRM.GetString(StringTable.Lookup(-1841024870))
            target.TSMI_CategoryExpand.Text = oRM.GetString(StringTable.Lookup(-1841024818))

            target.TSMI_CategoryCollapse.Text = oRM.GetString(StringTable.Lookup(-1841024800))
            ' TSMI_CategoryFirst and TSMI_CategoryLast have their own keys, because no button
            ' corresponds to them.
            target.TSMI_CategoryFirst.Text = oRM.GetString(StringTable.Lookup(-1841024780))

            target.TSMI_CategoryUp.Text = oRM.GetString(StringTable.Lookup(-1841024848))
            target.TSMI_CategoryDown.Text = oRM.GetString(StringTable.Lookup(-1841024834))

            target.TSMI_CategoryLast.Text = oRM.GetString(StringTable.Lookup(-1841025017))
            target.PluginToolStripMenuItem.Text = oRM.GetString(StringTable.Lookup(-1841025001))

            target.TSMI_CategoryAdd.Text = oRM.GetString(StringTable.Lookup(-1841024653))
            target.TSMI_CategorySubAdd.Text = oRM.GetString(StringTable.Lookup(-1841024892))
            target.TSMI_CategoryDelete.Text = oRM.GetString(StringTable.Lookup(-1841024980))
            target.TSMI_CategoryMerge.Text = oRM.GetString(StringTable.Lookup(-1841024958))

            target.L_Marker.Text = oRM.GetString(StringTable.Lookup(-1841024935))
            target.Btn_MarkerAdd.Text = oRM.GetString(StringTable.Lookup(-1841024924))
            target.Btn_MarkerModify.Text = oRM.GetString(StringTable.Lookup(-1841024905))
            ' The marker menu items reuse the texts of Btn_MarkerModify and Btn_MarkerAdd, in
            ' swapped order, matching the handlers bound in BindEvents.
            target.TSMI_MarkerModify.Text = oRM.GetString(StringTable.Lookup(-1841024905))
            target.TSMI_MarkerAdd.Text = oRM.GetString(StringTable.Lookup(-1841024924))

            ' Delete and merge exist only as menu items for markers, so their keys are not shared
            ' with any button.
            target.TSMI_MarkerDelete.Text = oRM.GetString(StringTable.Lookup(-1841025141))
            target.TSMI_MarkerMerge.Text = oRM.GetString(StringTable.Lookup(-1841025121))


            ' AutoPopDelay is in milliseconds, so 10000 keeps a tip visible for 10 seconds. It is
            ' a setting of the whole ToolTip, so it applies to every tip set below.
            _toolTip.AutoPopDelay = 10000

            ' Only these seven buttons get a tip here. Btn_ADDefine, Btn_LinkDef, Btn_LinkOpen and
            ' Btn_EventDef get none from this method.
            _toolTip.SetToolTip(target.Btn_MaturityAmount, oRM.GetString(StringTable.Lookup(-1841025104)))
            _toolTip.SetToolTip(target.Btn_ADExist, oRM.GetString(StringTable.Lookup(-1841025061)))
            _toolTip.SetToolTip(target.Btn_ADDelete, oRM.GetString(StringTable.Lookup(-1841025032)))


            _toolTip.SetToolTip(target.Btn_CatSwap, oRM.GetString(StringTable.Lookup(-1841025256)))
            _toolTip.SetToolTip(target.Btn_Repart, oRM.GetString(StringTable.Lookup(-1841025223)))

            _toolTip.SetToolTip(target.Btn_LinkDelete, oRM.GetString(StringTable.Lookup(-1841025192)))
            _toolTip.SetToolTip(target.Btn_EventDelete, oRM.GetString(StringTable.Lookup(-1841025161)))


            Return True
        Catch oErr As Exception
            ' Any failure ends the method early, so the texts set before it stay in place and the
            ' rest keep their old values. The exception itself is dropped, and callers can see the
            ' failure only through the False result.
            Return False
        End Try

    End Function

End Class
