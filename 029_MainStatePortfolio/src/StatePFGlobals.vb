' The names the portfolio state report (F_StatePF, PluginClass) uses unqualified: its XML section, the
' separators and keys of its parameters and settings, and the names of what it calls by reflection: the main
' program's class ForPlugin (status bar, column and printing-profile dialogs, the shown plug-in, the reference
' currency); a member it does not have (the history's Get_TypeTS) is not called.

''' <summary>The report's name: its XML section (the one PluginClass.CreateForm fills) and the title of its messages.</summary>
Public Module StatePFNames
    Public Const NameOfAssembly As String = GlobalVariablesTitles.TitleStatePortFolio
    Public Const PluginDir As String = GFExeName
    Public Const PluginFolderHistoPF As String = "HistoPF"
    Public Const NameOfDllPFToolStrip As String = GFForPluginClass
    Public Const NameOfDllPFColumn As String = GFForPluginClass
    Public Const NameOfDllTSToolStrip As String = "MainSecurityTS"
    Public Const NameOfDllPFSecuritySearch As String = "SelectSecurity"
    Public Const NameSubControlBase As String = "F_Main_TSReset"
    Public Const NameSubControlLoadMain As String = "F_Main_TSReset"
    Public Const NameSubControlOptionColumn As String = "F_Col_ShowDialog"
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
