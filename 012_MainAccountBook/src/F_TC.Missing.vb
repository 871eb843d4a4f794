' The members of F_TC that its code calls and no other file holds. Where the callers, their names
' and the code beside them tell what a member does, it does that; the others are marked "not known": they keep
' the form of their calls and do nothing (reported in the README).
Partial Public Class F_TC
    Inherits System.Windows.Forms.Form

    ''' <summary>The address of the third party when the form was loaded.</summary>
    Private oThirdPartyInit As GesFineBdd.BddMod.Address

#Region "Known from the callers"

    ''' <summary>Loads the category tree again (after a save), for the kind of the amount.</summary>
    Private Sub Get_Categories()
        If trvCategories IsNot Nothing Then GesFineBdd.BddMod.TVCategoryLoad(trvCategories, radio_Amount_Credit IsNot Nothing AndAlso radio_Amount_Credit.Checked)
    End Sub

    ''' <summary>Selects the category node in the category tree.</summary>
    Private Sub EnterCategory(ByVal oNode As TreeNode)
        If oNode IsNot Nothing AndAlso oNode.TreeView IsNot Nothing Then oNode.TreeView.SelectedNode = oNode
    End Sub

    ''' <summary>Enter in the category or the comment goes on to the next field.</summary>
    Private Sub KeyEnter_Category()
        Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
    End Sub

    Private Sub KeyEnter_Comment()
        Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
    End Sub

    ''' <summary>The call with the node of the category list (F_TC.AddressLinks): its category, in import mode.</summary>
    Private Sub Move_Category_DataData(ByVal oNode As TreeNode)
        If oNode IsNot Nothing Then Move_Category_DataData(CInt(oNode.Name), True)
    End Sub

    ''' <summary>Ticks a marker of the transaction in the marker tree.</summary>
    Private Sub Tvm_AfterCheck(ByVal oNode As TreeNode)
        If oNode IsNot Nothing Then oNode.Checked = True
    End Sub

#End Region

#Region "Not known from the code"

    ''' <summary>Not known (events, bank, payment mode, marker selection after a save): nothing.</summary>
    Private Sub Get_Events()
    End Sub

    Private Sub GetBank()
    End Sub

    Private Sub GetPaymentMode()
    End Sub

    Private Sub Select_Marker()
    End Sub

    ''' <summary>Not known (obfuscated names; called after the account or the category changes): nothing.</summary>
    Private Sub qq()
    End Sub

    Private Sub qr()
    End Sub

    Private Sub qw()
    End Sub

    Private Sub qx()
    End Sub

    Private Sub Changed_KindReturn(ByVal bCredit As Boolean, ByVal bOption1 As Boolean, ByVal bOption2 As Boolean, ByVal bOption3 As Boolean, ByVal iIdCategory As Integer, ByVal iIdSubCategory As Integer)
    End Sub

    Private Sub ReturnToGetCategory(ByVal oForm As Form, ByVal oOption As Object)
    End Sub

    Private Sub Switch_Display_Category()
    End Sub

    Private Sub cDataTC_RadioChanged(ByVal sender As Object, ByVal e As EventArgs)
    End Sub

    ''' <summary>Not known: the loading of the form for Add / ModifyCopy (_F_TC) names only controls that are never created: nothing.</summary>
    Private Sub Add_LoadForm()
    End Sub

    Private Sub Add_LoadFormClear(ByVal sender As Object, ByVal e As EventArgs)
    End Sub

    Private Sub Add_LoadFormControls(ByVal oForm As F_TC, ByVal bLoadAssociated As Boolean)
    End Sub

    Private Sub Add_GetJournal(ByVal oForm As F_TC)
    End Sub

    Private Sub Add_CheckKind(ByVal bDebit As Boolean, ByVal bCategoryKind As Boolean, ByVal eKind As GesFineBdd.BddMod.TCType)
    End Sub

    Private Sub Add_LoadCombo(ByVal bDebit As Boolean, ByVal iIdThirdParty As Integer)
    End Sub

    Private Sub Add_LoadComboLook(ByVal bDebit As Boolean, ByVal bOption1 As Boolean, ByVal bOption2 As Boolean, ByVal bOption3 As Boolean, ByVal iIdCB As Integer, ByVal iIdCH As Integer)
    End Sub

    Private Sub Add_GetValues(ByVal iIdTransaction As Integer, ByVal bDebit As Boolean)
    End Sub

    Private Sub Add_LoadFormOptionComplete()
    End Sub

    Private Sub Add_LoadFormBatch()
    End Sub

    Private Sub Add_LoadFormSingle()
    End Sub

#End Region

End Class
