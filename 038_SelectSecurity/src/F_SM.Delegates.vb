' Part of the form class that passes changes of the single and multi mode check boxes to the mode
' selection routines, and declares delegate types for form operations such as loading portfolios,
' securities and alerts, ticking the selection mode, updating the label and setting default checks
' in the security tree.
Imports GesFineClass

Partial Public Class F_SM
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Neither sender nor e is read, so both checking and unchecking the single mode box lead to
    ''' SelectSingleMode.
    ''' </summary>
    Private Sub CBSingleMode_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SelectSingleMode()
    End Sub 'CBSingleMode_CheckedChanged

    ''' <summary>
    ''' Both checking and unchecking the multi mode box lead to SelectMultiMode in the same way.
    ''' </summary>
    Private Sub CBMultiMode_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SelectMultiMode()
    End Sub 'CBMultiMode_CheckedChanged

#Region "delegate"

    Public Delegate Sub LoadSelectPortfolioDelegateHandler(ByVal bResetCheckedDefaut As Boolean)

    Public Delegate Sub LoadSelectSecurityAlertDelegateHandler(ByVal bResetCheckedDefaut As Boolean)

    Public Delegate Sub LoadSelectSecurityDelegateHandler(ByVal bResetCheckedDefaut As Boolean, _
                                                          ByVal bResetCheckedPortfolioDefaut As Boolean, _
                                                          ByVal oSelectedNode As System.Windows.Forms.TreeNode, _
                                                          ByVal bTSReset As Boolean)

    Public Delegate Sub Presentation_F_SMDelegateHandler(ByVal oF_SM As F_SM)

    Public Delegate Sub SelectSecurityAllCheckDelegateHandler()

    Public Delegate Sub SelectSecurityModeTickingDelegateHandler(ByVal oMultiOrSingleMode As GesFineBdd.BddMod.MultiOrSingleMode, _
                                                                 ByVal bApplyParametersAfter As Boolean)

    Public Delegate Sub SelectSecurityUpdateLabelDelegateHandler()

    ''' <summary>
    ''' oTVRef is ByRef, so a method called through this delegate can replace the caller's tree view
    ''' reference itself, not only change the tree.
    ''' </summary>
    Public Delegate Sub TVSecuritySetCheckedDefaultDelegateHandler(ByRef oTVRef As BufferedTreeView, _
                                                                   ByVal strSecurityList As GesFineBdd.BddMod.SecurityList, _
                                                                   ByVal bResetDefault As Boolean, _
                                                                   ByVal bUpdateMultiMode As Boolean, _
                                                                   ByVal bUpdateSingleMode As Boolean, _
                                                                   ByVal iIdSecurityCheckedSingleMode As Integer)

    Public Delegate Sub Translate_F_SMDelegateHandler(ByVal oF_SM As F_SM)

#End Region 'delegate

End Class 'F_SM
