' The return-of-capital dialog that PluginClass.OpenForm3 opens (TypeInRTC, TypeInLTC) and F_TSOM.EditDelete names; no file
' holds it. Written from its callers: its opening type, its parent window, and Add / Modify of a transaction with the
' status it takes. It opens the coupon dialog (F_TSOAddCoupon), which records an amount received on a security.
Public Class F_TSOReturnCapital

    Public eFormType As FormType
    Public oHandleParent As IntPtr

    Public Sub Add(ByRef oTSO As TransactionSecurityOrigin, ByVal oStatus As TSStatus)
        oTSO.oStatus = oStatus
        Dim oDialog As New F_TSOAddCoupon With {.eFormType = eFormType, .oHandleParent = oHandleParent}
        oDialog.Add(oTSO)
    End Sub

    Public Sub Modify(ByRef oTSO As TransactionSecurityOrigin, ByVal oStatus As TSStatus)
        oTSO.oStatus = oStatus
        Dim oDialog As New F_TSOAddCoupon With {.eFormType = eFormType, .oHandleParent = oHandleParent}
        oDialog.Modify(oTSO)
    End Sub

End Class
