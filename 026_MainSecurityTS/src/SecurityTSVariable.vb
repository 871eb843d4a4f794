' The plug-in's shared state and settings (026_MainSecurityTS), written from their users: PluginClass, the F_TSOM
' parts and the dialogs. Folders 021, 023 and 024 hold the same kind of file for their own plug-ins.

Public Module SecurityTSVariable

    ''' <summary>True while controls are set from code, so that their change handlers do nothing.</summary>
    Public bGlobalInProgress As Boolean = False
    Public bDeSelectOnLostFocusMain As Boolean = False

    ''' <summary>Shows the result of an import of security transactions: iNb lines imported, or -2 when the database refused them.</summary>
    Public Sub ImportTSOMsg(ByVal iNb As Integer)
        If iNb = -2 Then
            GesFineBdd.BddMod.oMsg.ShowDialog(If(GesFineBdd.BddMod.oRM.GetString("TSO_ImportError"), "TSO_ImportError"), "Import", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            GesFineBdd.BddMod.oMsg.ShowDialog(String.Format(If(GesFineBdd.BddMod.oRM.GetString("TSO_ImportDone"), "{0}"), iNb), "Import", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

End Module

''' <summary>The settings of the security transactions' screen.</summary>
Public Class SecurityTSSetting

    ''' <summary>The screen shows the transactions of all the ticked securities (True) or of the selected one.</summary>
    Public Shared Property EnableMultiSecurity As Boolean = False
    Public Shared Property bOnlySortData As Boolean = False
    Public Shared Property A_NbDecimalMax As Integer = 2
    Public Shared Property A_NbDecimalDisplay As Integer = 2

End Class

''' <summary>The default column layouts of the main and synthesis grids, set by PluginClass from the grids.</summary>
Public Module ColumnDefault
    Public TSO As String = String.Empty
    Public TSOSynthesis As String = String.Empty
End Module
