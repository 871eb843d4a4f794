''' <summary>The structure name of the address book: its settings section, and the data set's tables "Address" and
''' "Address_Searching" (PluginClass).</summary>
Friend Enum AddressBDD
    Address
End Enum

''' <summary>The list's shared flags: a filter control is being set by code (its handlers then do nothing), and the
''' grid's selection is dropped when it loses the focus (off while a dialog is open).</summary>
Partial Friend Module AddressVariable
    Friend bGlobalInProgress As Boolean = False
    Friend bDeSelectOnLostFocusMain As Boolean = True
End Module

''' <summary>The list's filter values kept outside the controls, and the "sort only" flag of ApplyFilterAndSort.</summary>
Friend Module AddressBookSetting
    Friend iClassification As Integer = 0
    Friend stCountry As String = String.Empty
    Friend bOnlySortData As Boolean = False
End Module

''' <summary>The state of an imported address (AddressImportForm's status column).</summary>
Partial Friend NotInheritable Class ComInfo
    Friend Enum ImportStatus
        Import
        Empty
        Doublon
    End Enum
End Class

''' <summary>The actions asked of the main program's progress bar and import helpers (AddressBookForm2.AutoImport).</summary>
Friend Enum enumAction
    GetFormatExportType
    GetStatus
    ShowProgress
    ImportComplete
    Open
    OpenFormatFile
    ShowWait
    GetForm
End Enum

''' <summary>The folder of the program and its plug-ins, which the forms ask for by several names.</summary>
Friend Module AppHost
    Friend Function ni() As Microsoft.VisualBasic.ApplicationServices.ApplicationBase
        Return My.Application
    End Function
    Friend ReadOnly Property Current_Plugin As Microsoft.VisualBasic.ApplicationServices.ApplicationBase
        Get
            Return My.Application
        End Get
    End Property
    Friend ReadOnly Property PluginVar As PluginVarInfo = New PluginVarInfo()
    Friend NotInheritable Class PluginVarInfo
        Public ReadOnly Property Info As Microsoft.VisualBasic.ApplicationServices.AssemblyInfo = My.Application.Info
        ''' <summary>The main program's namespace (its class that holds the functions FuncGF names).</summary>
        Public ReadOnly Property CurrentNamespace As String = "GesFine"
    End Class
End Module

Friend Module FenPrincipale
    Friend ReadOnly Property Info As Microsoft.VisualBasic.ApplicationServices.AssemblyInfo = My.Application.Info
End Module

''' <summary>The default column layout of the list, computed by DGV_Reset_DisplayColumn when the plug-in is built.</summary>
Friend NotInheritable Class ColumnDefault
    Friend Shared Address As String = String.Empty
End Class
