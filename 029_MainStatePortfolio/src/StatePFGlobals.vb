' The names the portfolio state report (F_StatePF, PluginClass) uses unqualified: its XML section, the
' separators and keys of its parameters and settings, and the names of the add-ons it calls by reflection
' (not part of this program: Run_SubStaticFromPlugin / Run_FunctionStaticFromPlugin then make no call).

''' <summary>The report's name: its XML section and the title of its messages.</summary>
Public Module StatePFNames
    Public Const NameOfAssembly As String = "MainStatePortfolio"
    Public Const PluginDir As String = ""
    Public Const PluginFolderHistoPF As String = "HistoPF"
    Public Const NameOfDllPFToolStrip As String = "PFToolStrip"
    Public Const NameOfDllPFColumn As String = "PFColumn"
    Public Const NameOfDllTSToolStrip As String = "MainSecurityTS"
    Public Const NameOfDllPFSecuritySearch As String = "SelectSecurity"
    Public Const NameSubControlBase As String = "ControlBase"
    Public Const NameSubControlLoadMain As String = "ControlLoadMain"
    Public Const NameSubControlOptionColumn As String = "ControlOptionColumn"
    Public Const NameSelectionCriteriaEnd As String = ";"
    ''' <summary>The format of the percentages of the grid (two decimals).</summary>
    Public Const f2NbDecimal As String = "F2"
End Module

''' <summary>The one-character separators of the report's parameters.</summary>
Public Module GlobalVariablesStrings
    Public Const g_OneCharComma As Char = ","c
    Public Const g_OneCharDot As Char = "."c
    Public Const g_OneCharVertical As Char = "|"c
    Public Const g_OneCharSlash As Char = "/"c
    Public Const g_OneCharEqual As Char = "="c
End Module

''' <summary>The names in the report's parameters (ApplyParameters / ReturnParametersSelected).</summary>
Public Module GlobalVariablesTitles
    Public Const TitleStatePortFolio As String = "StatePortFolio"
    Public Const TitleListTable As String = "live"
    Public Const TitleDtpDateReference As String = "datereference"
End Module

''' <summary>The report's XML keys: its column settings, its size filter and the help file.</summary>
Public Module ColumnKey
    Public Const StatePortFolio As String = "pfcolumn"
    Public Const SizeFilterPortFolio As String = "SizeFilterPortFolio"
    Public Const LinkHelp As String = "LinkHelp"
End Module

''' <summary>The names of the portfolio grid's columns that the totals and percentages read, and the plug-ins it opens.</summary>
Public Module StatePFColumns
    Public Const Translate_PFGridMktValue As String = "PFGridMktValue"
    Public Const Translate_PFGridMktValueEval As String = "PFGridMktValueEval"
    Public Const Translate_PFGridPerfYTD As String = "PFGridPerfYTD"
    Public Const Translate_PFGridPercentOK As String = "PFGridPercentOK"
    Public Const Translate_PFGridPercentEval As String = "PFGridPercentEval"
    Public Const Translate_PFGridWeight As String = "PFGridWeight"
    ''' <summary>The securities' transactions plug-in a security line opens.</summary>
    Public Const Translate_TSToolStripPlugin As String = "MainSecurityTS"
    ''' <summary>The member of the history add-on giving the kind of transactions.</summary>
    Public Const NameOfFunctionGuId As String = "Get_TypeTS"
End Module
