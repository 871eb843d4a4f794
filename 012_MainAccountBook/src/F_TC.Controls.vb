' The controls and fields of F_TC that no designer file declares, used by the parts of F_TC that still name
' controls their own way: these are not created (InitializeComponent of F_TC.Designer.vb creates the form) and stay
' Nothing. Add, ModifyCopy and the start of cDataTC_Save use the designer's controls.
Partial Public Class F_TC
    Inherits System.Windows.Forms.Form

    ''' <summary>The transaction edited (Add, ModifyCopy) and saved by cDataTC_Save.</summary>
    Private oTC As GesFineBdd.BddMod.Transaction
    ''' <summary>The account of the transaction and the account it is linked to (transfer).</summary>
    Private oAccount1 As GesFineBdd.BddMod.AccountHolder
    Private oAccount2 As GesFineBdd.BddMod.AccountHolder
    ''' <summary>The changes made in the form to the addresses, events, markers and category split, saved with it.</summary>
    Private aAddressUpd As New ArrayList
    ''' <summary>
    ''' These lists are created with each form instance, so they start empty rather than Nothing,
    ''' and because ArrayList stores Object, every item read back has to be cast to its real type.
    ''' </summary>
    Private aEventUpd As New ArrayList
    Private aMarkerUpd As New ArrayList
    Private aCategoryRepart As New ArrayList
    ''' <summary>
    ''' Unlike the four lists above, this reference is not created with the form and starts as
    ''' Nothing until something assigns it.
    ''' </summary>
    Private oEventCur As GesFineBdd.BddMod.EventNotification
    ''' <summary>
    ''' Both flags start False on every new instance, which is also the Boolean default, so removing
    ''' the initializers would not change the starting state.
    ''' </summary>
    Private bThirdPartyLocked As Boolean = False
    Private bUpdateMaturity As Boolean = False

    ''' <summary>
    ''' A WithEvents field connects the Handles clauses that name it only when a control is assigned
    ''' to it. While it holds Nothing, no handler runs and reading any of its members throws
    ''' NullReferenceException.
    ''' </summary>
    Friend WithEvents B_Apply As System.Windows.Forms.Button
    Friend WithEvents B_OK As System.Windows.Forms.Button
    Friend WithEvents B_Open As System.Windows.Forms.Button
    Friend WithEvents btn_CB_Address_Name_Assist As System.Windows.Forms.Button
    Friend WithEvents btn_CB_Address_Name_Cancel As System.Windows.Forms.Button
    Friend WithEvents BTN_CREATE_ADDRESS As System.Windows.Forms.Button
    Friend WithEvents btn_Ev_Add_Remove As System.Windows.Forms.Button
    Friend WithEvents btn_Ev_Add_Remove_Meta As System.Windows.Forms.Button
    Friend WithEvents btn_Link_Add As System.Windows.Forms.Button
    Friend WithEvents btn_Link_Open As System.Windows.Forms.Button
    Friend WithEvents Btn_NewBudgetPayee As System.Windows.Forms.Button
    Friend WithEvents Btn_NewMarker As System.Windows.Forms.Button
    Friend WithEvents Btn_NewTHP As System.Windows.Forms.Button
    ''' <summary>
    ''' Add_Control gives this button and Button_Add_FavAccount the same navigation image, and gives
    ''' the two Attach buttons a second shared image, so each pair changes together.
    ''' </summary>
    Friend WithEvents Button_Add_FavAcc As System.Windows.Forms.Button
    Friend WithEvents Button_Add_FavAccount As System.Windows.Forms.Button
    ''' <summary>
    ''' This button and Button_Cancel_MarkWithTotalImput read the same image key in Add_Control,
    ''' just as Button_Set_MrkTmp and Button_Cancel_MrkTmp share another.
    ''' </summary>
    Friend WithEvents Button_Add_MrkTmp As System.Windows.Forms.Button
    Friend WithEvents Button_Add_TreeMark As System.Windows.Forms.Button
    Friend WithEvents Button_Add_TreeSubCateAction As System.Windows.Forms.Button
    Friend WithEvents Button_Add_TreeSubMarkAction As System.Windows.Forms.Button
    Friend WithEvents Button_AddBeneficiary As System.Windows.Forms.Button
    Friend WithEvents Button_Attach_FavAcc As System.Windows.Forms.Button
    Friend WithEvents Button_Attach_FavAccount As System.Windows.Forms.Button
    Friend WithEvents Button_Cancel_Beneficiary As System.Windows.Forms.Button
    Friend WithEvents Button_Cancel_FavBeneficiary As System.Windows.Forms.Button
    Friend WithEvents Button_Cancel_FreeWithTotalAmount As System.Windows.Forms.Button
    Friend WithEvents Button_Cancel_MarkWithTotalImput As System.Windows.Forms.Button
    Friend WithEvents Button_Cancel_MrkTmp As System.Windows.Forms.Button
    Friend WithEvents Button_Manager_FavAcc As System.Windows.Forms.Button
    Friend WithEvents Button_Manager_FavAccount As System.Windows.Forms.Button
    Friend WithEvents Button_Manager_FavBeneficiary As System.Windows.Forms.Button
    Friend WithEvents Button_Manager_FavPayTo As System.Windows.Forms.Button
    Friend WithEvents Button_Set_MrkTmp As System.Windows.Forms.Button
    Friend WithEvents Button_TransRef_Save As System.Windows.Forms.Button
    Friend WithEvents CB_Address_Name As System.Windows.Forms.ComboBox
    Friend WithEvents CB_Category_Repart As System.Windows.Forms.ComboBox
    Friend WithEvents CB_TIERS As System.Windows.Forms.ComboBox
    Friend WithEvents cbKind As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_Account As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_CheckBook As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_TCType As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_ThirdParty As System.Windows.Forms.ComboBox
    Friend WithEvents cbPaymentMode As System.Windows.Forms.ComboBox
    Friend WithEvents cbThirdParty As System.Windows.Forms.ComboBox
    Friend WithEvents cbWording As System.Windows.Forms.ComboBox
    Friend WithEvents CBX_NumeroCheque As System.Windows.Forms.CheckBox
    Friend WithEvents CHCK_CREDIT As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Add_Control anchors this check box to the top and right only, so it keeps its distance from
    ''' the right edge but does not stretch when the form widens.
    ''' </summary>
    Friend WithEvents CheckBox_Div1 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_FreeAtAmount As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_IsPaye As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_IsTaxReduce As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' CheckBox_PayCard, CheckBox_PayOnline and CheckBox_TypeTrans all read the same generic image
    ''' key in Add_Control, so a new image for that key changes all three.
    ''' </summary>
    Friend WithEvents CheckBox_PayCard As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_PayOnline As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_SplitTransaction As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_Tiers As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' F_TC_Load clears this box only for the transaction form type and only when oTransaction's
    ''' real and value dates are equal. In every other case it keeps whatever Checked state it
    ''' already had.
    ''' </summary>
    Friend WithEvents CheckBox_TransRef As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_TypeTrans As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_WorkOn As System.Windows.Forms.CheckBox
    Friend WithEvents chk_LinkAssociate As System.Windows.Forms.CheckBox
    Friend WithEvents chk_ThirdParty As System.Windows.Forms.CheckBox
    Friend WithEvents Chk_Validated As System.Windows.Forms.CheckBox
    Friend WithEvents chkCreateOtherTC As System.Windows.Forms.CheckBox
    Friend WithEvents chkTickMark As System.Windows.Forms.CheckBox
    Friend WithEvents chkValueDate As System.Windows.Forms.CheckBox
    Friend WithEvents CMB_CB As System.Windows.Forms.ComboBox
    Friend WithEvents CMB_Currency As System.Windows.Forms.ComboBox
    Friend WithEvents CMB_ThirdParty As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Add_Control gives this combo and the session combo the same bold font, and F_TC_SizeChanged
    ''' always sets both to one computed width, so the two stay the same size.
    ''' </summary>
    Friend WithEvents ComboBox_Exer_Date_OfValue As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox_PayCard As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox_PayOnline As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox_Session_Date_OfValue As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox_TypeTrans As System.Windows.Forms.ComboBox
    Friend WithEvents CTV1 As System.Windows.Forms.SplitContainer
    Friend WithEvents DTP_Child As System.Windows.Forms.DateTimePicker
    Friend WithEvents DTP_Date As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtp_Event_Deadline As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpDateValue As System.Windows.Forms.DateTimePicker
    Friend WithEvents gb_CC_Filter As System.Windows.Forms.GroupBox
    Friend WithEvents GB_Repart As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' F_TC_SizeChanged takes this box's width and left padding to split its inner width between
    ''' the two date-of-value combos. Changing its size or padding therefore resizes both combos.
    ''' </summary>
    Friend WithEvents GroupBox_DateValue As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Add_Control anchors this label and the other account, amount, pay-to, beneficiary and flow
    ''' labels on the left, top and right so they stretch with the form, and sets the account and
    ''' amount labels bold.
    ''' </summary>
    Friend WithEvents Label_AccDestination As System.Windows.Forms.Label
    Friend WithEvents Label_AccReference As System.Windows.Forms.Label
    Friend WithEvents Label_AccSource As System.Windows.Forms.Label
    Friend WithEvents Label_Amount As System.Windows.Forms.Label
    Friend WithEvents Label_Beneficiary As System.Windows.Forms.Label
    Friend WithEvents Label_Div1 As System.Windows.Forms.Label
    Friend WithEvents Label_Flow As System.Windows.Forms.Label
    ''' <summary>
    ''' Add_Control gives this label a size one point below the main font. With a main font of size
    ''' 1 or less the size would be zero or negative, the Font constructor would throw, and
    ''' Add_Control would return False.
    ''' </summary>
    Friend WithEvents Label_Manager_Note As System.Windows.Forms.Label
    Friend WithEvents Label_PayTo As System.Windows.Forms.Label
    Friend WithEvents Label_Tiers As System.Windows.Forms.Label
    ''' <summary>
    ''' F_TC_Load looks only at this label's Enabled state, so whether the window shifts when it
    ''' opens depends on how this label was set before the form loaded.
    ''' </summary>
    Friend WithEvents LabelX_Sum_FreeAtAmount As System.Windows.Forms.Label
    Friend WithEvents LBL_Amount As System.Windows.Forms.Label
    Friend WithEvents lbl_AmountCurrencyAssociatedCategory As System.Windows.Forms.Label
    Friend WithEvents lbl_CheckBook As System.Windows.Forms.Label
    Friend WithEvents lbl_Cheque As System.Windows.Forms.Label
    Friend WithEvents LBL_ClosedCheck As System.Windows.Forms.Label
    Friend WithEvents LBL_DateValue As System.Windows.Forms.Label
    Friend WithEvents LBL_LinkTo As System.Windows.Forms.Label
    Friend WithEvents LBL_NumeroBordereau As System.Windows.Forms.Label
    Friend WithEvents LBL_ScriptChild As System.Windows.Forms.Label
    Friend WithEvents lblDateValue As System.Windows.Forms.Label
    Friend WithEvents lblLastAdd As System.Windows.Forms.Label
    Friend WithEvents NBUD_Bordereau As System.Windows.Forms.CheckBox
    Friend WithEvents NBUD_CARNET_CHEQUE As System.Windows.Forms.ComboBox
    Friend WithEvents NBUD_Montant As System.Windows.Forms.NumericUpDown
    Friend WithEvents numAmount As System.Windows.Forms.NumericUpDown
    ''' <summary>
    ''' F_TC_Load reads HelpNamespace from the XML reference document. If Load fails before reaching
    ''' that step, the provider keeps its earlier namespace.
    ''' </summary>
    Friend WithEvents oHelp As System.Windows.Forms.HelpProvider
    Friend WithEvents PB_File As System.Windows.Forms.PictureBox
    Friend WithEvents pict_Address_Name_Change As System.Windows.Forms.PictureBox
    Friend WithEvents pict_Link As System.Windows.Forms.PictureBox
    Friend WithEvents pnl_Category As System.Windows.Forms.Panel
    Friend WithEvents pnlDirection As System.Windows.Forms.Panel
    Friend WithEvents radExpense As System.Windows.Forms.RadioButton
    Friend WithEvents radIncome As System.Windows.Forms.RadioButton
    Friend WithEvents radio_Amount_Credit As System.Windows.Forms.RadioButton
    Friend WithEvents radio_Amount_Debit As System.Windows.Forms.RadioButton
    Friend WithEvents rb_CC_Filter_Credit As System.Windows.Forms.RadioButton
    Friend WithEvents RB_DEPENSE As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' Add_Control sets this splitter from the container's own width, and both the note box height
    ''' and the shape lines drawn by F_TC_Load depend on its Panel1. A change to Panel1's layout
    ''' affects all three.
    ''' </summary>
    Friend WithEvents SplitContainer_CateMark As System.Windows.Forms.SplitContainer
    ''' <summary>
    ''' Its splitter is set from the container's own height, so it depends on how tall the container
    ''' is when Add_Control runs, which comes after the form's creation.
    ''' </summary>
    Friend WithEvents SplitContainer_TextRemark As System.Windows.Forms.SplitContainer
    Friend WithEvents tab_Category As System.Windows.Forms.TabControl
    Friend WithEvents tb_ByPass As System.Windows.Forms.TextBox
    Friend WithEvents tb_CatFullPath As System.Windows.Forms.TextBox
    Friend WithEvents tb_Date As System.Windows.Forms.DateTimePicker
    Friend WithEvents TB_LinkTo As System.Windows.Forms.TextBox
    Friend WithEvents TB_MONTANT As System.Windows.Forms.TextBox
    Friend WithEvents TB_Note As System.Windows.Forms.TextBox
    Friend WithEvents TB_NumeroCheque As System.Windows.Forms.TextBox
    Friend WithEvents TB_TIERS As System.Windows.Forms.TextBox
    Friend WithEvents TBar_Symbol1 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Add_Control computes this box's height from its Location.Y, so moving it down shortens it by
    ''' the same amount. For example, a Panel1 height of 400, Y of 250 and auto-scale height 13 give
    ''' 400 - 250 - 6 = 144.
    ''' </summary>
    Friend WithEvents TextBox_Note As System.Windows.Forms.TextBox
    ''' <summary>
    ''' This menu item shares its image key with Button_Add_TreeMark, and ToolStripMenuItem_SubMark
    ''' shares one with Button_Add_TreeSubMarkAction, so each menu entry looks like its button.
    ''' </summary>
    Friend WithEvents ToolStripMenuItem_AddMark As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem_Mark As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem_SubMark As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Add_Control gives this tree the category image list and the shared background colour, and
    ''' F_TC_Shown switches LabelEdit on and then off after the window appears.
    ''' </summary>
    Friend WithEvents TreeView_Cate As GesFineClass.BufferedTreeView
    ''' <summary>
    ''' Node images come from the marker list while StateImageList uses the status list, so a node's
    ''' image index and its state index point into different lists.
    ''' </summary>
    Friend WithEvents TreeView_Mark As GesFineClass.BufferedTreeView
    Friend WithEvents trvCategories As GesFineClass.BufferedTreeView
    Friend WithEvents trvMarker As GesFineClass.BufferedTreeView
    Friend WithEvents tv_Mark As GesFineClass.BufferedTreeView
    Friend WithEvents TVM_Marker As GesFineClass.BufferedTreeView
    Friend WithEvents tvw_Category As GesFineClass.BufferedTreeView
    Friend WithEvents TVw_CatList As GesFineClass.BufferedTreeView
    Friend WithEvents TVW_MainTVWClassification As GesFineClass.BufferedTreeView
    Friend WithEvents txt_Amount As System.Windows.Forms.TextBox
    Friend WithEvents txt_Cheque As System.Windows.Forms.MaskedTextBox
    Friend WithEvents txt_Currency As System.Windows.Forms.TextBox
    Friend WithEvents txt_DateValue As System.Windows.Forms.TextBox
    Friend WithEvents txtNoCheck As System.Windows.Forms.TextBox
    Friend WithEvents txtNote As System.Windows.Forms.TextBox

End Class
