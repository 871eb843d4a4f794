<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class F_Icon
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(F_Icon))
        Me.ImageList_graphmenu = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageList_growth = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageList_status = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageList_flag = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageList_a = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageList_h = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageList_nav = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageList_cat = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageList_generic = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageList_growthalert = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageList_item = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageList_ln = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageList_s = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageList_graphtool = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageList_connection = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageList_mrk = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageList_edit = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageList_tp = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageList_b = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageList_class = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageList_sourceformat = New System.Windows.Forms.ImageList(Me.components)
        Me.SuspendLayout()
        '
        'ImageList_graphmenu
        '
        Me.ImageList_graphmenu.ImageStream = CType(resources.GetObject("ImageList_graphmenu.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList_graphmenu.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList_graphmenu.Images.SetKeyName(0, "icon_copyimage.ico")
        Me.ImageList_graphmenu.Images.SetKeyName(1, "icon_graphstepcurve.ico")
        Me.ImageList_graphmenu.Images.SetKeyName(2, "icon_pagesetup.ico")
        Me.ImageList_graphmenu.Images.SetKeyName(3, "icon_print.ico")
        Me.ImageList_graphmenu.Images.SetKeyName(4, "icon_printpreview.ico")
        Me.ImageList_graphmenu.Images.SetKeyName(5, "icon_reticule.ico")
        Me.ImageList_graphmenu.Images.SetKeyName(6, "icon_saveimage.ico")
        Me.ImageList_graphmenu.Images.SetKeyName(7, "icon_scalereset.ico")
        Me.ImageList_graphmenu.Images.SetKeyName(8, "icon_showtips.ico")
        Me.ImageList_graphmenu.Images.SetKeyName(9, "icon_zoomreset.ico")
        Me.ImageList_graphmenu.Images.SetKeyName(10, "icon_zoomundo.ico")
        '
        'ImageList_growth
        '
        Me.ImageList_growth.ImageStream = CType(resources.GetObject("ImageList_growth.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList_growth.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList_growth.Images.SetKeyName(0, "icon_decrease.ico")
        Me.ImageList_growth.Images.SetKeyName(1, "icon_decreaseD.ico")
        Me.ImageList_growth.Images.SetKeyName(2, "icon_decreaseI.ico")
        Me.ImageList_growth.Images.SetKeyName(3, "icon_egal.ico")
        Me.ImageList_growth.Images.SetKeyName(4, "icon_egalD.ico")
        Me.ImageList_growth.Images.SetKeyName(5, "icon_egalI.ico")
        Me.ImageList_growth.Images.SetKeyName(6, "icon_increase.ico")
        Me.ImageList_growth.Images.SetKeyName(7, "icon_increaseD.ico")
        Me.ImageList_growth.Images.SetKeyName(8, "icon_increaseI.ico")
        '
        'ImageList_status
        '
        Me.ImageList_status.ImageStream = CType(resources.GetObject("ImageList_status.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList_status.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList_status.Images.SetKeyName(0, "icon_nochecked.ico")
        Me.ImageList_status.Images.SetKeyName(1, "icon_checked.ico")
        '
        'ImageList_flag
        '
        Me.ImageList_flag.ImageStream = CType(resources.GetObject("ImageList_flag.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList_flag.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList_flag.Images.SetKeyName(0, "icon_blank.ico")
        Me.ImageList_flag.Images.SetKeyName(1, "icon_flaggreen.ico")
        Me.ImageList_flag.Images.SetKeyName(2, "icon_flaggrey.ico")
        Me.ImageList_flag.Images.SetKeyName(3, "icon_flagred.ico")
        Me.ImageList_flag.Images.SetKeyName(4, "icon_flagviolet.ico")
        Me.ImageList_flag.Images.SetKeyName(5, "icon_flagyellow.ico")
        '
        'ImageList_a
        '
        Me.ImageList_a.ImageStream = CType(resources.GetObject("ImageList_a.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList_a.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList_a.Images.SetKeyName(0, "icon_account.ico")
        Me.ImageList_a.Images.SetKeyName(1, "icon_accountarchived.ico")
        Me.ImageList_a.Images.SetKeyName(2, "icon_accountclassification.ico")
        Me.ImageList_a.Images.SetKeyName(3, "icon_accountpaid.ico")
        Me.ImageList_a.Images.SetKeyName(4, "icon_accountpaidarchived.ico")
        Me.ImageList_a.Images.SetKeyName(5, "icon_accountsecurity.ico")
        Me.ImageList_a.Images.SetKeyName(6, "icon_accountsecurityarchived.ico")
        Me.ImageList_a.Images.SetKeyName(7, "icon_accountsecuritypaid.ico")
        Me.ImageList_a.Images.SetKeyName(8, "icon_accountsecuritypaidarchived.ico")
        '
        'ImageList_h
        '
        Me.ImageList_h.ImageStream = CType(resources.GetObject("ImageList_h.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList_h.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList_h.Images.SetKeyName(0, "icon_holderarchivedwithoutpass.ico")
        Me.ImageList_h.Images.SetKeyName(1, "icon_holderarchivedwithpass.ico")
        Me.ImageList_h.Images.SetKeyName(2, "icon_holderwithoutpass.ico")
        Me.ImageList_h.Images.SetKeyName(3, "icon_holderwithpass.ico")
        '
        'ImageList_nav
        '
        Me.ImageList_nav.ImageStream = CType(resources.GetObject("ImageList_nav.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList_nav.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList_nav.Images.SetKeyName(0, "icon_down.ico")
        Me.ImageList_nav.Images.SetKeyName(1, "icon_first.ico")
        Me.ImageList_nav.Images.SetKeyName(2, "icon_last.ico")
        Me.ImageList_nav.Images.SetKeyName(3, "icon_left.ico")
        Me.ImageList_nav.Images.SetKeyName(4, "icon_next.ico")
        Me.ImageList_nav.Images.SetKeyName(5, "icon_previous.ico")
        Me.ImageList_nav.Images.SetKeyName(6, "icon_right.ico")
        Me.ImageList_nav.Images.SetKeyName(7, "icon_up.ico")
        '
        'ImageList_cat
        '
        Me.ImageList_cat.ImageStream = CType(resources.GetObject("ImageList_cat.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList_cat.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList_cat.Images.SetKeyName(0, "icon_categorylevel0.ico")
        Me.ImageList_cat.Images.SetKeyName(1, "icon_categorylevel1.ico")
        Me.ImageList_cat.Images.SetKeyName(2, "icon_categorylevel2.ico")
        '
        'ImageList_generic
        '
        Me.ImageList_generic.ImageStream = CType(resources.GetObject("ImageList_generic.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList_generic.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList_generic.Images.SetKeyName(0, "icon_1zone.ico")
        Me.ImageList_generic.Images.SetKeyName(1, "icon_2zone.ico")
        Me.ImageList_generic.Images.SetKeyName(2, "icon_accountadd.ico")
        Me.ImageList_generic.Images.SetKeyName(3, "icon_accountassociate.ico")
        Me.ImageList_generic.Images.SetKeyName(4, "icon_accountdelete.ico")
        Me.ImageList_generic.Images.SetKeyName(5, "icon_accountmodify.ico")
        Me.ImageList_generic.Images.SetKeyName(6, "icon_actionadd.ico")
        Me.ImageList_generic.Images.SetKeyName(7, "icon_actiondel.ico")
        Me.ImageList_generic.Images.SetKeyName(8, "icon_add.ico")
        Me.ImageList_generic.Images.SetKeyName(9, "icon_address.ico")
        Me.ImageList_generic.Images.SetKeyName(10, "icon_addressadd.ico")
        Me.ImageList_generic.Images.SetKeyName(11, "icon_addressdel.ico")
        Me.ImageList_generic.Images.SetKeyName(12, "icon_addressexist.ico")
        Me.ImageList_generic.Images.SetKeyName(13, "icon_addressmodify.ico")
        Me.ImageList_generic.Images.SetKeyName(14, "icon_advanced.ico")
        Me.ImageList_generic.Images.SetKeyName(15, "icon_alert.ico")
        Me.ImageList_generic.Images.SetKeyName(16, "icon_alertadd.ico")
        Me.ImageList_generic.Images.SetKeyName(17, "icon_alertdelete.ico")
        Me.ImageList_generic.Images.SetKeyName(18, "icon_alertmodify.ico")
        Me.ImageList_generic.Images.SetKeyName(19, "icon_board.ico")
        Me.ImageList_generic.Images.SetKeyName(20, "icon_bookmarkadd.ico")
        Me.ImageList_generic.Images.SetKeyName(21, "icon_bookmarkdelete.ico")
        Me.ImageList_generic.Images.SetKeyName(22, "icon_bookmarkmodify.ico")
        Me.ImageList_generic.Images.SetKeyName(23, "icon_bycategory.ico")
        Me.ImageList_generic.Images.SetKeyName(24, "icon_bycategoryperiod.ico")
        Me.ImageList_generic.Images.SetKeyName(25, "icon_byperiod.ico")
        Me.ImageList_generic.Images.SetKeyName(26, "icon_calc.ico")
        Me.ImageList_generic.Images.SetKeyName(27, "icon_calendar.ico")
        Me.ImageList_generic.Images.SetKeyName(28, "icon_casechecked.ico")
        Me.ImageList_generic.Images.SetKeyName(29, "icon_casencheckedonlynew.ico")
        Me.ImageList_generic.Images.SetKeyName(30, "icon_casenochecked.ico")
        Me.ImageList_generic.Images.SetKeyName(31, "icon_categoryadd.ico")
        Me.ImageList_generic.Images.SetKeyName(32, "icon_categorydelete.ico")
        Me.ImageList_generic.Images.SetKeyName(33, "icon_categorymerge.ico")
        Me.ImageList_generic.Images.SetKeyName(34, "icon_categorymodify.ico")
        Me.ImageList_generic.Images.SetKeyName(35, "icon_categoryselect.ico")
        Me.ImageList_generic.Images.SetKeyName(36, "icon_categorysubadd.ico")
        Me.ImageList_generic.Images.SetKeyName(37, "icon_categoryswap.ico")
        Me.ImageList_generic.Images.SetKeyName(38, "icon_cb.ico")
        Me.ImageList_generic.Images.SetKeyName(39, "icon_cbadd.ico")
        Me.ImageList_generic.Images.SetKeyName(40, "icon_cbdelete.ico")
        Me.ImageList_generic.Images.SetKeyName(41, "icon_cbmodify.ico")
        Me.ImageList_generic.Images.SetKeyName(42, "icon_cheque.ico")
        Me.ImageList_generic.Images.SetKeyName(43, "icon_chequeadd.ico")
        Me.ImageList_generic.Images.SetKeyName(44, "icon_chequedelete.ico")
        Me.ImageList_generic.Images.SetKeyName(45, "icon_chequemodify.ico")
        Me.ImageList_generic.Images.SetKeyName(46, "icon_classification.ico")
        Me.ImageList_generic.Images.SetKeyName(47, "icon_classificationadd.ico")
        Me.ImageList_generic.Images.SetKeyName(48, "icon_classificationdel.ico")
        Me.ImageList_generic.Images.SetKeyName(49, "icon_classificationmerge.ico")
        Me.ImageList_generic.Images.SetKeyName(50, "icon_classificationmodify.ico")
        Me.ImageList_generic.Images.SetKeyName(51, "icon_classificationsubadd.ico")
        Me.ImageList_generic.Images.SetKeyName(52, "icon_classsecurityadd.ico")
        Me.ImageList_generic.Images.SetKeyName(53, "icon_classsecuritydel.ico")
        Me.ImageList_generic.Images.SetKeyName(54, "icon_columnadd.ico")
        Me.ImageList_generic.Images.SetKeyName(55, "icon_columndel.ico")
        Me.ImageList_generic.Images.SetKeyName(56, "icon_columns.ico")
        Me.ImageList_generic.Images.SetKeyName(57, "icon_comp.ico")
        Me.ImageList_generic.Images.SetKeyName(58, "icon_compareinput.ico")
        Me.ImageList_generic.Images.SetKeyName(59, "icon_compareko.ico")
        Me.ImageList_generic.Images.SetKeyName(60, "icon_compareok.ico")
        Me.ImageList_generic.Images.SetKeyName(61, "icon_connection.ico")
        Me.ImageList_generic.Images.SetKeyName(62, "icon_convertamount.ico")
        Me.ImageList_generic.Images.SetKeyName(63, "icon_coupon.ico")
        Me.ImageList_generic.Images.SetKeyName(64, "icon_couponadd.ico")
        Me.ImageList_generic.Images.SetKeyName(65, "icon_coupondelete.ico")
        Me.ImageList_generic.Images.SetKeyName(66, "icon_couponmodify.ico")
        Me.ImageList_generic.Images.SetKeyName(67, "icon_currency.ico")
        Me.ImageList_generic.Images.SetKeyName(68, "icon_currenttransaction.ico")
        Me.ImageList_generic.Images.SetKeyName(69, "icon_database.ico")
        Me.ImageList_generic.Images.SetKeyName(70, "icon_decomp.ico")
        Me.ImageList_generic.Images.SetKeyName(71, "icon_delete.ico")
        Me.ImageList_generic.Images.SetKeyName(72, "icon_document.ico")
        Me.ImageList_generic.Images.SetKeyName(73, "icon_erase.ico")
        Me.ImageList_generic.Images.SetKeyName(74, "icon_event.ico")
        Me.ImageList_generic.Images.SetKeyName(75, "icon_eventadd.ico")
        Me.ImageList_generic.Images.SetKeyName(76, "icon_eventdelete.ico")
        Me.ImageList_generic.Images.SetKeyName(77, "icon_eventmodify.ico")
        Me.ImageList_generic.Images.SetKeyName(78, "icon_exportext.ico")
        Me.ImageList_generic.Images.SetKeyName(79, "icon_format.ico")
        Me.ImageList_generic.Images.SetKeyName(80, "icon_formatadd.ico")
        Me.ImageList_generic.Images.SetKeyName(81, "icon_formatdel.ico")
        Me.ImageList_generic.Images.SetKeyName(82, "icon_frequencyhigh.ico")
        Me.ImageList_generic.Images.SetKeyName(83, "icon_frequencylow.ico")
        Me.ImageList_generic.Images.SetKeyName(84, "icon_frequencymedium.ico")
        Me.ImageList_generic.Images.SetKeyName(85, "icon_graph.ico")
        Me.ImageList_generic.Images.SetKeyName(86, "icon_grid.ico")
        Me.ImageList_generic.Images.SetKeyName(87, "icon_gridadd.ico")
        Me.ImageList_generic.Images.SetKeyName(88, "icon_gridajust.ico")
        Me.ImageList_generic.Images.SetKeyName(89, "icon_griddel.ico")
        Me.ImageList_generic.Images.SetKeyName(90, "icon_gridinit.ico")
        Me.ImageList_generic.Images.SetKeyName(91, "icon_gridmodify.ico")
        Me.ImageList_generic.Images.SetKeyName(92, "icon_growth.ico")
        Me.ImageList_generic.Images.SetKeyName(93, "icon_growthgraph.ico")
        Me.ImageList_generic.Images.SetKeyName(94, "icon_help.ico")
        Me.ImageList_generic.Images.SetKeyName(95, "icon_holder.ico")
        Me.ImageList_generic.Images.SetKeyName(96, "icon_holderadd.ico")
        Me.ImageList_generic.Images.SetKeyName(97, "icon_holderdelete.ico")
        Me.ImageList_generic.Images.SetKeyName(98, "icon_holdermodify.ico")
        Me.ImageList_generic.Images.SetKeyName(99, "icon_importcurrency.ico")
        Me.ImageList_generic.Images.SetKeyName(100, "icon_importext.ico")
        Me.ImageList_generic.Images.SetKeyName(101, "icon_importprice.ico")
        Me.ImageList_generic.Images.SetKeyName(102, "icon_info.ico")
        Me.ImageList_generic.Images.SetKeyName(103, "icon_joinedfileadd.ico")
        Me.ImageList_generic.Images.SetKeyName(104, "icon_joinedfilebroken.ico")
        Me.ImageList_generic.Images.SetKeyName(105, "icon_joinedfilemodify.ico")
        Me.ImageList_generic.Images.SetKeyName(106, "icon_joinedfileOk.ico")
        Me.ImageList_generic.Images.SetKeyName(107, "icon_kindadd.ico")
        Me.ImageList_generic.Images.SetKeyName(108, "icon_kinddel.ico")
        Me.ImageList_generic.Images.SetKeyName(109, "icon_kindmodify.ico")
        Me.ImageList_generic.Images.SetKeyName(110, "icon_language.ico")
        Me.ImageList_generic.Images.SetKeyName(111, "icon_listitemsearch.ico")
        Me.ImageList_generic.Images.SetKeyName(112, "icon_loadin.ico")
        Me.ImageList_generic.Images.SetKeyName(113, "icon_loanadd.ico")
        Me.ImageList_generic.Images.SetKeyName(114, "icon_loandelete.ico")
        Me.ImageList_generic.Images.SetKeyName(115, "icon_loanmodify.ico")
        Me.ImageList_generic.Images.SetKeyName(116, "icon_markeradd.ico")
        Me.ImageList_generic.Images.SetKeyName(117, "icon_markerdelete.ico")
        Me.ImageList_generic.Images.SetKeyName(118, "icon_markermodify.ico")
        Me.ImageList_generic.Images.SetKeyName(119, "icon_menuchecked.ico")
        Me.ImageList_generic.Images.SetKeyName(120, "icon_multiwindows.ico")
        Me.ImageList_generic.Images.SetKeyName(121, "icon_notepad.ico")
        Me.ImageList_generic.Images.SetKeyName(122, "icon_passadd.ico")
        Me.ImageList_generic.Images.SetKeyName(123, "icon_passdel.ico")
        Me.ImageList_generic.Images.SetKeyName(124, "icon_passdisplay.ico")
        Me.ImageList_generic.Images.SetKeyName(125, "icon_passmodify.ico")
        Me.ImageList_generic.Images.SetKeyName(126, "icon_price.ico")
        Me.ImageList_generic.Images.SetKeyName(127, "icon_profile.ico")
        Me.ImageList_generic.Images.SetKeyName(128, "icon_profileadd.ico")
        Me.ImageList_generic.Images.SetKeyName(129, "icon_profiledel.ico")
        Me.ImageList_generic.Images.SetKeyName(130, "icon_properties.ico")
        Me.ImageList_generic.Images.SetKeyName(131, "icon_quit.ico")
        Me.ImageList_generic.Images.SetKeyName(132, "icon_rateadd.ico")
        Me.ImageList_generic.Images.SetKeyName(133, "icon_ratedelete.ico")
        Me.ImageList_generic.Images.SetKeyName(134, "icon_refresh.ico")
        Me.ImageList_generic.Images.SetKeyName(135, "icon_reset.ico")
        Me.ImageList_generic.Images.SetKeyName(136, "icon_ruleadd.ico")
        Me.ImageList_generic.Images.SetKeyName(137, "icon_rulecond.ico")
        Me.ImageList_generic.Images.SetKeyName(138, "icon_rulecondadd.ico")
        Me.ImageList_generic.Images.SetKeyName(139, "icon_ruleconddel.ico")
        Me.ImageList_generic.Images.SetKeyName(140, "icon_ruledel.ico")
        Me.ImageList_generic.Images.SetKeyName(141, "icon_saveall.ico")
        Me.ImageList_generic.Images.SetKeyName(142, "icon_savein.ico")
        Me.ImageList_generic.Images.SetKeyName(143, "icon_search.ico")
        Me.ImageList_generic.Images.SetKeyName(144, "icon_securitiesyield.ico")
        Me.ImageList_generic.Images.SetKeyName(145, "icon_securityadd.ico")
        Me.ImageList_generic.Images.SetKeyName(146, "icon_securitydelete.ico")
        Me.ImageList_generic.Images.SetKeyName(147, "icon_securitygroup.ico")
        Me.ImageList_generic.Images.SetKeyName(148, "icon_securitygroupadd.ico")
        Me.ImageList_generic.Images.SetKeyName(149, "icon_securitygroupassociate.ico")
        Me.ImageList_generic.Images.SetKeyName(150, "icon_securitygroupdelete.ico")
        Me.ImageList_generic.Images.SetKeyName(151, "icon_securitymarket.ico")
        Me.ImageList_generic.Images.SetKeyName(152, "icon_securitymodify.ico")
        Me.ImageList_generic.Images.SetKeyName(153, "icon_securitymodifyboard.ico")
        Me.ImageList_generic.Images.SetKeyName(154, "icon_simulation.ico")
        Me.ImageList_generic.Images.SetKeyName(155, "icon_source.ico")
        Me.ImageList_generic.Images.SetKeyName(156, "icon_sourceadd.ico")
        Me.ImageList_generic.Images.SetKeyName(157, "icon_sourcedelete.ico")
        Me.ImageList_generic.Images.SetKeyName(158, "icon_split.ico")
        Me.ImageList_generic.Images.SetKeyName(159, "icon_splitadd.ico")
        Me.ImageList_generic.Images.SetKeyName(160, "icon_splitdelete.ico")
        Me.ImageList_generic.Images.SetKeyName(161, "icon_splitmodify.ico")
        Me.ImageList_generic.Images.SetKeyName(162, "icon_swap.ico")
        Me.ImageList_generic.Images.SetKeyName(163, "icon_synthesis.ico")
        Me.ImageList_generic.Images.SetKeyName(164, "icon_thirdpartymodify.ico")
        Me.ImageList_generic.Images.SetKeyName(165, "icon_tools.ico")
        Me.ImageList_generic.Images.SetKeyName(166, "icon_transactionadd.ico")
        Me.ImageList_generic.Images.SetKeyName(167, "icon_transactionarchive.ico")
        Me.ImageList_generic.Images.SetKeyName(168, "icon_transactiondelete.ico")
        Me.ImageList_generic.Images.SetKeyName(169, "icon_transactionmaturityadd.ico")
        Me.ImageList_generic.Images.SetKeyName(170, "icon_transactionmaturitymodify.ico")
        Me.ImageList_generic.Images.SetKeyName(171, "icon_transactionmodify.ico")
        Me.ImageList_generic.Images.SetKeyName(172, "icon_transactionperiodicadd.ico")
        Me.ImageList_generic.Images.SetKeyName(173, "icon_transactionperiodicdelete.ico")
        Me.ImageList_generic.Images.SetKeyName(174, "icon_transactionperiodicmodify.ico")
        Me.ImageList_generic.Images.SetKeyName(175, "icon_transactionperiodictransfers.ico")
        Me.ImageList_generic.Images.SetKeyName(176, "icon_transactionrepart.ico")
        Me.ImageList_generic.Images.SetKeyName(177, "icon_transactionrepartadd.ico")
        Me.ImageList_generic.Images.SetKeyName(178, "icon_transactionrepartdel.ico")
        Me.ImageList_generic.Images.SetKeyName(179, "icon_transactionsecurity.ico")
        Me.ImageList_generic.Images.SetKeyName(180, "icon_transactionsecurityadddelshare.ico")
        Me.ImageList_generic.Images.SetKeyName(181, "icon_transactionsecuritybuysell.ico")
        Me.ImageList_generic.Images.SetKeyName(182, "icon_transactionsecuritydelete.ico")
        Me.ImageList_generic.Images.SetKeyName(183, "icon_transactionsecuritymodify.ico")
        Me.ImageList_generic.Images.SetKeyName(184, "icon_transactiontransfers.ico")
        Me.ImageList_generic.Images.SetKeyName(185, "icon_variableandgraph.ico")
        '
        'ImageList_growthalert
        '
        Me.ImageList_growthalert.ImageStream = CType(resources.GetObject("ImageList_growthalert.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList_growthalert.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList_growthalert.Images.SetKeyName(0, "icon_blank.ico")
        Me.ImageList_growthalert.Images.SetKeyName(1, "icon_flagbuydecrease.ico")
        Me.ImageList_growthalert.Images.SetKeyName(2, "icon_flagbuyincrease.ico")
        Me.ImageList_growthalert.Images.SetKeyName(3, "icon_flagbuyindeterminate.ico")
        Me.ImageList_growthalert.Images.SetKeyName(4, "icon_flagmultialert.ico")
        Me.ImageList_growthalert.Images.SetKeyName(5, "icon_flagsaledecrease.ico")
        Me.ImageList_growthalert.Images.SetKeyName(6, "icon_flagsaleincrease.ico")
        Me.ImageList_growthalert.Images.SetKeyName(7, "icon_flagsaleindeterminate.ico")
        '
        'ImageList_item
        '
        Me.ImageList_item.ImageStream = CType(resources.GetObject("ImageList_item.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList_item.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList_item.Images.SetKeyName(0, "icon_activeend.ico")
        Me.ImageList_item.Images.SetKeyName(1, "icon_activeoff.ico")
        Me.ImageList_item.Images.SetKeyName(2, "icon_activeoffLK.ico")
        Me.ImageList_item.Images.SetKeyName(3, "icon_activeoffTR.ico")
        Me.ImageList_item.Images.SetKeyName(4, "icon_activeoffTS.ico")
        Me.ImageList_item.Images.SetKeyName(5, "icon_activeon.ico")
        Me.ImageList_item.Images.SetKeyName(6, "icon_activeonLK.ico")
        Me.ImageList_item.Images.SetKeyName(7, "icon_activeonTR.ico")
        Me.ImageList_item.Images.SetKeyName(8, "icon_activeonTS.ico")
        Me.ImageList_item.Images.SetKeyName(9, "icon_blank.ico")
        Me.ImageList_item.Images.SetKeyName(10, "icon_coupon.ico")
        Me.ImageList_item.Images.SetKeyName(11, "icon_creation.ico")
        Me.ImageList_item.Images.SetKeyName(12, "icon_delayedsettlement.ico")
        Me.ImageList_item.Images.SetKeyName(13, "icon_egal.ico")
        Me.ImageList_item.Images.SetKeyName(14, "icon_equivalent.ico")
        Me.ImageList_item.Images.SetKeyName(15, "icon_event.ico")
        Me.ImageList_item.Images.SetKeyName(16, "icon_eventdisable.ico")
        Me.ImageList_item.Images.SetKeyName(17, "icon_joinedfileKO.ico")
        Me.ImageList_item.Images.SetKeyName(18, "icon_joinedfileOK.ico")
        Me.ImageList_item.Images.SetKeyName(19, "icon_liquidation.ico")
        Me.ImageList_item.Images.SetKeyName(20, "icon_listitem.ico")
        Me.ImageList_item.Images.SetKeyName(21, "icon_listitemarchived.ico")
        Me.ImageList_item.Images.SetKeyName(22, "icon_locked.ico")
        Me.ImageList_item.Images.SetKeyName(23, "icon_marker.ico")
        Me.ImageList_item.Images.SetKeyName(24, "icon_note.ico")
        Me.ImageList_item.Images.SetKeyName(25, "icon_selloptiondispatch.ico")
        Me.ImageList_item.Images.SetKeyName(26, "icon_selloptionregroup.ico")
        Me.ImageList_item.Images.SetKeyName(27, "icon_split.ico")
        Me.ImageList_item.Images.SetKeyName(28, "icon_target.ico")
        Me.ImageList_item.Images.SetKeyName(29, "icon_transferin.ico")
        Me.ImageList_item.Images.SetKeyName(30, "icon_transferout.ico")
        Me.ImageList_item.Images.SetKeyName(31, "icon_unlocked.ico")
        Me.ImageList_item.Images.SetKeyName(32, "icon_warning.ico")
        '
        'ImageList_ln
        '
        Me.ImageList_ln.ImageStream = CType(resources.GetObject("ImageList_ln.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList_ln.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList_ln.Images.SetKeyName(0, "icon_loan.ico")
        '
        'ImageList_s
        '
        Me.ImageList_s.ImageStream = CType(resources.GetObject("ImageList_s.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList_s.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList_s.Images.SetKeyName(0, "icon_capitalization.ico")
        Me.ImageList_s.Images.SetKeyName(1, "icon_distribution.ico")
        Me.ImageList_s.Images.SetKeyName(2, "icon_security.ico")
        Me.ImageList_s.Images.SetKeyName(3, "icon_securitygroup.ico")
        Me.ImageList_s.Images.SetKeyName(4, "icon_securitygroupalert.ico")
        Me.ImageList_s.Images.SetKeyName(5, "icon_securitygroupall.ico")
        Me.ImageList_s.Images.SetKeyName(6, "icon_securitygroupindice.ico")
        Me.ImageList_s.Images.SetKeyName(7, "icon_securitygroupnolist.ico")
        Me.ImageList_s.Images.SetKeyName(8, "icon_securitygroupportfolio.ico")
        Me.ImageList_s.Images.SetKeyName(9, "icon_securityL.ico")
        Me.ImageList_s.Images.SetKeyName(10, "icon_securitynosource.ico")
        Me.ImageList_s.Images.SetKeyName(11, "icon_securityS.ico")
        Me.ImageList_s.Images.SetKeyName(12, "icon_securitySL.ico")
        '
        'ImageList_graphtool
        '
        Me.ImageList_graphtool.ImageStream = CType(resources.GetObject("ImageList_graphtool.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList_graphtool.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList_graphtool.Images.SetKeyName(0, "icon_arrow.ico")
        Me.ImageList_graphtool.Images.SetKeyName(1, "icon_channelraff.ico")
        Me.ImageList_graphtool.Images.SetKeyName(2, "icon_channeltrend.ico")
        Me.ImageList_graphtool.Images.SetKeyName(3, "icon_color.ico")
        Me.ImageList_graphtool.Images.SetKeyName(4, "icon_ellipse.ico")
        Me.ImageList_graphtool.Images.SetKeyName(5, "icon_font.ico")
        Me.ImageList_graphtool.Images.SetKeyName(6, "icon_graphdelete.ico")
        Me.ImageList_graphtool.Images.SetKeyName(7, "icon_graphmodify.ico")
        Me.ImageList_graphtool.Images.SetKeyName(8, "icon_graphmove.ico")
        Me.ImageList_graphtool.Images.SetKeyName(9, "icon_linedash.ico")
        Me.ImageList_graphtool.Images.SetKeyName(10, "icon_linedashdot.ico")
        Me.ImageList_graphtool.Images.SetKeyName(11, "icon_linedashdotdot.ico")
        Me.ImageList_graphtool.Images.SetKeyName(12, "icon_linedot.ico")
        Me.ImageList_graphtool.Images.SetKeyName(13, "icon_lineh.ico")
        Me.ImageList_graphtool.Images.SetKeyName(14, "icon_lineo.ico")
        Me.ImageList_graphtool.Images.SetKeyName(15, "icon_linesolid.ico")
        Me.ImageList_graphtool.Images.SetKeyName(16, "icon_linetype.ico")
        Me.ImageList_graphtool.Images.SetKeyName(17, "icon_linev.ico")
        Me.ImageList_graphtool.Images.SetKeyName(18, "icon_linewidth.ico")
        Me.ImageList_graphtool.Images.SetKeyName(19, "icon_rectangle.ico")
        Me.ImageList_graphtool.Images.SetKeyName(20, "icon_reticuleh.ico")
        Me.ImageList_graphtool.Images.SetKeyName(21, "icon_reticulev.ico")
        Me.ImageList_graphtool.Images.SetKeyName(22, "icon_text.ico")
        '
        'ImageList_connection
        '
        Me.ImageList_connection.ImageStream = CType(resources.GetObject("ImageList_connection.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList_connection.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList_connection.Images.SetKeyName(0, "icon_netoff.ico")
        Me.ImageList_connection.Images.SetKeyName(1, "icon_neton.ico")
        '
        'ImageList_mrk
        '
        Me.ImageList_mrk.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ImageList_mrk.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList_mrk.TransparentColor = System.Drawing.Color.Transparent
        '
        'ImageList_edit
        '
        Me.ImageList_edit.ImageStream = CType(resources.GetObject("ImageList_edit.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList_edit.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList_edit.Images.SetKeyName(0, "icon_alignmentcenter.ico")
        Me.ImageList_edit.Images.SetKeyName(1, "icon_alignmentleft.ico")
        Me.ImageList_edit.Images.SetKeyName(2, "icon_alignmentright.ico")
        Me.ImageList_edit.Images.SetKeyName(3, "icon_bold.ico")
        Me.ImageList_edit.Images.SetKeyName(4, "icon_bullet.ico")
        Me.ImageList_edit.Images.SetKeyName(5, "icon_copy.ico")
        Me.ImageList_edit.Images.SetKeyName(6, "icon_cut.ico")
        Me.ImageList_edit.Images.SetKeyName(7, "icon_font.ico")
        Me.ImageList_edit.Images.SetKeyName(8, "icon_indentdecrease.ico")
        Me.ImageList_edit.Images.SetKeyName(9, "icon_indentincrease.ico")
        Me.ImageList_edit.Images.SetKeyName(10, "icon_italic.ico")
        Me.ImageList_edit.Images.SetKeyName(11, "icon_palette.ico")
        Me.ImageList_edit.Images.SetKeyName(12, "icon_paste.ico")
        Me.ImageList_edit.Images.SetKeyName(13, "icon_redo.ico")
        Me.ImageList_edit.Images.SetKeyName(14, "icon_text.ico")
        Me.ImageList_edit.Images.SetKeyName(15, "icon_underline.ico")
        Me.ImageList_edit.Images.SetKeyName(16, "icon_undo.ico")
        '
        'ImageList_tp
        '
        Me.ImageList_tp.ImageStream = CType(resources.GetObject("ImageList_tp.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList_tp.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList_tp.Images.SetKeyName(0, "icon_addresslevel1.ico")
        Me.ImageList_tp.Images.SetKeyName(1, "icon_thirdpartylevel0.ico")
        Me.ImageList_tp.Images.SetKeyName(2, "icon_thirdpartylevel1.ico")
        '
        'ImageList_b
        '
        Me.ImageList_b.ImageStream = CType(resources.GetObject("ImageList_b.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList_b.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList_b.Images.SetKeyName(0, "icon_bookmarklevel0.ico")
        Me.ImageList_b.Images.SetKeyName(1, "icon_bookmarklevel1.ico")
        '
        'ImageList_class
        '
        Me.ImageList_class.ImageStream = CType(resources.GetObject("ImageList_class.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList_class.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList_class.Images.SetKeyName(0, "icon_classification.ico")
        Me.ImageList_class.Images.SetKeyName(1, "icon_classificationsub.ico")
        '
        'ImageList_sourceformat
        '
        Me.ImageList_sourceformat.ImageStream = CType(resources.GetObject("ImageList_sourceformat.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList_sourceformat.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList_sourceformat.Images.SetKeyName(0, "icon_address.ico")
        Me.ImageList_sourceformat.Images.SetKeyName(1, "icon_code.ico")
        Me.ImageList_sourceformat.Images.SetKeyName(2, "icon_country.ico")
        Me.ImageList_sourceformat.Images.SetKeyName(3, "icon_currency.ico")
        Me.ImageList_sourceformat.Images.SetKeyName(4, "icon_currenttransaction.ico")
        Me.ImageList_sourceformat.Images.SetKeyName(5, "icon_price.ico")
        Me.ImageList_sourceformat.Images.SetKeyName(6, "icon_security.ico")
        Me.ImageList_sourceformat.Images.SetKeyName(7, "icon_securitygroupindice.ico")
        Me.ImageList_sourceformat.Images.SetKeyName(8, "icon_sourceformat.ico")
        Me.ImageList_sourceformat.Images.SetKeyName(9, "icon_transactionsecurity.ico")
        '
        'F_Icon
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(284, 262)
        Me.Name = "F_Icon"
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents ImageList_growth As System.Windows.Forms.ImageList
    Public WithEvents ImageList_graphmenu As System.Windows.Forms.ImageList
    Public WithEvents ImageList_status As System.Windows.Forms.ImageList
    Public WithEvents ImageList_a As System.Windows.Forms.ImageList
    Public WithEvents ImageList_nav As System.Windows.Forms.ImageList
    Public WithEvents ImageList_cat As System.Windows.Forms.ImageList
    Public WithEvents ImageList_generic As System.Windows.Forms.ImageList
    Public WithEvents ImageList_flag As System.Windows.Forms.ImageList
    Public WithEvents ImageList_h As System.Windows.Forms.ImageList
    Public WithEvents ImageList_growthalert As System.Windows.Forms.ImageList
    Public WithEvents ImageList_item As System.Windows.Forms.ImageList
    Public WithEvents ImageList_ln As System.Windows.Forms.ImageList
    Public WithEvents ImageList_s As System.Windows.Forms.ImageList
    Public WithEvents ImageList_graphtool As System.Windows.Forms.ImageList
    Public WithEvents ImageList_connection As System.Windows.Forms.ImageList
    Public WithEvents ImageList_mrk As System.Windows.Forms.ImageList
    Public WithEvents ImageList_edit As System.Windows.Forms.ImageList
    Public WithEvents ImageList_tp As System.Windows.Forms.ImageList
    Public WithEvents ImageList_b As System.Windows.Forms.ImageList
    Public WithEvents ImageList_class As System.Windows.Forms.ImageList
    Public WithEvents ImageList_sourceformat As System.Windows.Forms.ImageList
End Class
