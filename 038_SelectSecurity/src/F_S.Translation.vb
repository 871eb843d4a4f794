' Applies localized text to an F_S form. The function lf builds the form's navigation tree with
' translated, icon-tagged entries and sets the window caption from the form's mode. It then fills
' the labels, column headers and tooltips from BddMod.oRM.GetString lookups by key, so changing
' wording means changing the key or the resource entry, not the control code. The target's
' controls and the le tooltip component must already exist before lf runs, because any Nothing
' member raises an exception. lf reports that failure through its Boolean result rather than
' throwing, so callers have to check what it returns.
Imports GesFineBdd

Partial Public Class F_S
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared ToolTip component that lf uses to attach hover text to the target's controls. It is
    ''' accessed through Me, not through target, so tooltips are registered on this instance's
    ''' component even when target is a different F_S.
    ''' </summary>
    Private le As System.Windows.Forms.ToolTip

#Region "Traduction"
    ''' <summary>
    ''' Returns True once every assignment has run, and False as soon as any step throws. groupName
    ''' is used only to build the caption in update mode, so it may be anything in the add and
    ''' delete modes.
    ''' </summary>
    Private Function lf(ByVal target As F_S, ByVal groupName As String) As Boolean
        Try
            ' The tree's ImageList must be set before nodes are added, so that the image keys
            ' given to Nodes.Add ("group", "user", "table" and so on) resolve to icons from the
            ' shared generic list.
            target.__nbd6a793126ad2e7b41c998a7.ImageList = BddMod.oIcon.ImageList_generic
            ' Clearing first keeps repeated calls, such as re-applying the language, from
            ' appending a second set of seven nodes.
            target.__nbd6a793126ad2e7b41c998a7.Nodes.Clear()
            ' Nodes.Add(key, text, imageKey) uses another control's Name as the node key, so a
            ' selected node's Name matches that control's Name and can be used to find it. The
            ' visible text is the translated menu label.
            target.__nbd6a793126ad2e7b41c998a7.Nodes.Add(target.__n8f83cd52e60c8327d865bef5.Name, BddMod.oRM.GetString("menugroup"), "group")
            target.__nbd6a793126ad2e7b41c998a7.Nodes.Add(target.__nf5c427d44ab715515c4a66e7.Name, BddMod.oRM.GetString("menuuser"), "user")
            target.__nbd6a793126ad2e7b41c998a7.Nodes.Add(target.__nb1a2faa7a10da137fb121355.Name, BddMod.oRM.GetString("menutable"), "table")
            target.__nbd6a793126ad2e7b41c998a7.Nodes.Add(target.__n27638a4cf3b5a396830b9dc2.Name, BddMod.oRM.GetString("menuprocess"), "process")
            target.__nbd6a793126ad2e7b41c998a7.Nodes.Add(target.__n772050703239c1a60607ad97.Name, BddMod.oRM.GetString("ModuleCom"), "Command")
            target.__nbd6a793126ad2e7b41c998a7.Nodes.Add(target.__n734958a299eef76f3b3245e6.Name, BddMod.oRM.GetString("Moduletrait"), "Treatment")
            target.__nbd6a793126ad2e7b41c998a7.Nodes.Add(target.__n550426a859cefc9b25dbb593.Name, BddMod.oRM.GetString("ModuleMail"), "mail")
            ' The caption depends on the form's mode. A mode value outside these three cases
            ' leaves Text unchanged.
            Select Case target.eFormType
                Case BddMod.FormType.add
                    target.Text = BddMod.oRM.GetString("addgroup")
                Case BddMod.FormType.update
                    ' The resource string is used as a format pattern, and the trimmed,
                    ' upper-cased group name fills its placeholder. For example, "  admins "
                    ' becomes "ADMINS". A Nothing groupName throws here, and lf then returns
                    ' False.
                    target.Text = String.Format(BddMod.oRM.GetString("updategroup"), groupName.Trim.ToUpper)
                Case BddMod.FormType.delete
                    target.Text = BddMod.oRM.GetString("addgroup")
            End Select
            ' A fixed prefix is written first and the translated suffix is appended in the next
            ' step, so the label reads as the prefix followed by the localized text.
            target.__nf7f73deee716a0727b75ade3.Text = "GesFine "
            target.__nf7f73deee716a0727b75ade3.Text &= BddMod.oRM.GetString("Sensiblefrench")
            ' AutoPopDelay is in milliseconds, so every tooltip set through this component stays
            ' visible for 10 seconds.
            Me.le.AutoPopDelay = 10000
            Me.le.SetToolTip(target.__n89b4c019e1c52b632f6c60f1, BddMod.oRM.GetString("tooltipgroup"))
            Me.le.SetToolTip(target.__nd9b4deeea7e39549a77a6f75, BddMod.oRM.GetString("tooltipsecgrouptreat"))
            Me.le.SetToolTip(target.__n36951fdb78739b7d80c7ed0f, BddMod.oRM.GetString("tooltipsecgroupcomm"))
            target.__n19463ad31c4caebcf2975422.Text = BddMod.oRM.GetString("menutreat")
            target.__n96419b64ae452ed25637d831.Text = BddMod.oRM.GetString("menutreat")
            target.__ncbfb849264b635e966d952fd.Text = BddMod.oRM.GetString("menutreat")
            target.__n79d777a1f4376355a653440c.Text = BddMod.oRM.GetString("hashtable")
            target.__n8b630719b401e1c45c4eea11.Text = BddMod.oRM.GetString("desac")
            target.__nad091072e579d3bd278c50d0.Text = BddMod.oRM.GetString("nom")
            target.__n03bf2da92b90e6f2c261156c.Text = BddMod.oRM.GetString("type")
            target.__n8901bb0bcf47cabd9d3d3255.Text = BddMod.oRM.GetString("alert")
            target.__nd5856ca29033e8c588baa3f3.Text = BddMod.oRM.GetString("ModifPara")
            target.__n085899c49653c84b4b3220a8.Text = BddMod.oRM.GetString("menutreat")
            target.__n58353e16a99bf77f70ad2c1a.Text = BddMod.oRM.GetString("hashtable")
            target.__nfa9ef41e56d570f0d45c5e90.Text = BddMod.oRM.GetString("HashReco")
            ' The same three tooltip keys are reused below for the matching controls in other
            ' sections, so those controls show identical hints.
            Me.le.SetToolTip(target.__ne33f828717155465e8500dd6, BddMod.oRM.GetString("tipseccouplax"))
            Me.le.SetToolTip(target.__n1942dc545a62943d07649181, BddMod.oRM.GetString("Tipsectraitecouppro"))
            Me.le.SetToolTip(target.__nc254fe171ce68c15c8f280f8, BddMod.oRM.GetString("tipseccoupcourrriel"))
            target.__n1e3e01efd377c9bbe60186a7.Text = BddMod.oRM.GetString("Menuprocess")
            target.__n3b1a9b37951d9d8ef7fe1c7c.Text = BddMod.oRM.GetString("Menuprocess")
            target.__nc68e116c71afabeea96e3d13.Text = BddMod.oRM.GetString("HashReco")
            Me.le.SetToolTip(target.__n24f15ac3b7457938e8838099, BddMod.oRM.GetString("tipseccouplax"))
            Me.le.SetToolTip(target.__nce5c5822618fb936cb35fc50, BddMod.oRM.GetString("Tipsectraitecouppro"))
            Me.le.SetToolTip(target.__n5dd207c044376694dfd008a0, BddMod.oRM.GetString("tipseccoupcourrriel"))
            target.__n8ec78c1a7b396c9a1cfc3893.Text = BddMod.oRM.GetString("security")
            target.__na1ff127c3657d192265bb993.Text = BddMod.oRM.GetString("order")
            target.__n5eb301767fd4475e993db7fc.Text = BddMod.oRM.GetString("order")
            target.__nb472da88ce39bb256161cd83.Text = BddMod.oRM.GetString("HashReco")
            Me.le.SetToolTip(target.__n1f6d27fa5f5a7693cf2d4022, BddMod.oRM.GetString("tipseccoupcourrriel"))
            Me.le.SetToolTip(target.__nbf462788b8ef861a7e82d84d, BddMod.oRM.GetString("dosier"))
            target.__nf55dce910b987fd498029fc1.Text = BddMod.oRM.GetString("nom")
            target.__n383a854ea73ef717440c4ab0.Text = BddMod.oRM.GetString("order")
            target.__n625a14c136908d3b1f5d7d3e.Text = BddMod.oRM.GetString("ModifPara")
            target.__nbfa2198534bfd82b50a1ad9e.Text = BddMod.oRM.GetString("Auteur")
            target.__n171f24ab7b74da9ebf85ece2.Text = BddMod.oRM.GetString("Recepteur")
            target.__n2eb3463338b761fd7433b502.Text = BddMod.oRM.GetString("Recepteur")
            target.__ndd61d4a947f3458f82a75a7f.Text = BddMod.oRM.GetString("Auteur")
            target.__n51f5ca59b21229b9048c99f0.Text = BddMod.oRM.GetString("Courriercomment")
            ' Grid columns take HeaderText instead of Text. These four headers reuse the keys
            ' already used for labels above, which keeps column titles consistent with the field
            ' captions.
            target.__nf994fe93e8e109f0b59c886d.HeaderText = BddMod.oRM.GetString("nom")
            target.__n48126da994734a1b2fc123a8.HeaderText = BddMod.oRM.GetString("hashtable")
            target.__n2dd85aacbbb4172446901846.HeaderText = BddMod.oRM.GetString("order")
            target.__n967850bd92d5c19eb3400bc6.HeaderText = BddMod.oRM.GetString("security")
            target.__ndd6b4b1392b1e3a071554e3f.Text = BddMod.oRM.GetString("ExempleVraiePortee")
            target.__nd2e27d8bd768200ba64a8d26.Text = BddMod.oRM.GetString("monovaleur")
            target.__nb9657269117ff13943af0816.Text = BddMod.oRM.GetString("monovaleur")
            target.__na0b2896922881dc48a7c492b.Text = BddMod.oRM.GetString("ExempleVraiePortee")
            target.__n0c4c09523933daddc855efc2.Text = BddMod.oRM.GetString("multiselect")
            target.__n0d39c0621a4081fb5ccd1d92.Text = BddMod.oRM.GetString("aucune")
            ' This column's header is deliberately left blank. Its hint is shown only as the
            ' column tooltip on the next step.
            target.__nc81932333fb612a092dda827.HeaderText = String.Empty
            target.__nc81932333fb612a092dda827.ToolTipText = BddMod.oRM.GetString("selectone")
            target.__nc1b1c057245ea91397432764.HeaderText = BddMod.oRM.GetString("nouvelle_valeur")
            target.__n5b346d06c684e58854bed5db.HeaderText = BddMod.oRM.GetString("table")
            target.__n9a56eb27f13096d94dd2b550.HeaderText = BddMod.oRM.GetString("tabledescription")
            target.__nc1be7caa9c0fc5e621da4996.HeaderText = BddMod.oRM.GetString("operation")
            target.__nfda7d25248a803b76778ed8b.HeaderText = BddMod.oRM.GetString("hashtable")
            target.__n319201a9ba8c712651d5f1ff.Text = BddMod.oRM.GetString("NomProcess")
            target.__nf68de4b2f7fdbc084d868ab2.Text = BddMod.oRM.GetString("NomProcess")
            target.__n86ff6ccf10005cf88751a0ef.Text = BddMod.oRM.GetString("NomProcess")
            target.__n79b62ffddf34c33dc338fcf7.Text = BddMod.oRM.GetString("horloge")
            target.__n1a85abc2cf078500ad31f5ee.Text = BddMod.oRM.GetString("description")
            target.__ne5fdd8c9fb7d075928081e05.HeaderText = BddMod.oRM.GetString("Options")
            target.__n245028a90b5934871bb82f51.Text = BddMod.oRM.GetString("category")
            target.__ne23615c546f4e4e86fb71885.Text = BddMod.oRM.GetString("interval")
            target.__nef8e684a54ff93ddda37ecf8.Text = BddMod.oRM.GetString("interval")
            target.__n9e62a227f5c72448fb8f7d45.Text = BddMod.oRM.GetString("jour")
            target.__n3d67da3f9d6b7bec4be97f04.Text = BddMod.oRM.GetString("mois")
            target.__nfbf9be20082112bc8ad7f108.Text = BddMod.oRM.GetString("interval")
            target.__ne1f53e481570678915922a1b.Text = BddMod.oRM.GetString("jour")
            target.__n10efabda61a89ad0ce42acb2.Text = BddMod.oRM.GetString("mois")
            target.__n9f860f90aa66e4e48ee2faa5.Text = BddMod.oRM.GetString("category")
            target.__n5185d8289292370d9d7f7d25.Text = BddMod.oRM.GetString("interval")
            target.__na03c54dcbdff91dd83e579f5.Text = BddMod.oRM.GetString("Cmdoptions")
            target.__n596247881974f4e81907618a.Text = BddMod.oRM.GetString("commande")
            target.__n28698168e12dc84aaba5b7fb.Text = BddMod.oRM.GetString("type")
            target.__n5a3ff7bce7a9660cd62330b2.Text = BddMod.oRM.GetString("parametres")
            target.__n10026c15184fa6be4ee18377.Text = BddMod.oRM.GetString("defaultvalue")
            target.__n43573df4f8e5f1f0eed42190.Text = BddMod.oRM.GetString("Alias")
            ' Assigning to the function name sets the return value. It is reached only when every
            ' earlier assignment succeeded.
            lf = True
        Catch ex As Exception
            ' Any failure, such as a missing control or a failed lookup, stops the remaining
            ' assignments. Controls already updated keep their new text, so the form may be only
            ' partly translated when False is returned.
            lf = False
        End Try
    End Function

#End Region
End Class
