''' <summary>
''' Names and keys used by the loan panel and its dialog.
''' </summary>
Public Module LoanConstant

    ''' <summary>Key of this plug-in (its DLL's name; 019 asks for it as "LoanPlugin"); also the caption of its error messages.</summary>
    Public Const ModuleName As String = "SelectLoan"

    ''' <summary>File / class names given to Run_SubStaticFromPlugin and Run_FunctionStaticFromPlugin.</summary>
    Public Const STR_SelectLoan As String = "SelectLoan"
    Public Const STR_SelectHolder As String = "SelectHolder"

    ''' <summary>Caption of the loan dialog's error messages.</summary>
    Public Const STR_MsgCaption As String = "SelectLoan"

    ''' <summary>Data set table of the kinds of instalment (filled by Get_LoanKindInstalmentCombo).</summary>
    Public Const STR_LnKindIns As String = "LnKindIns"

    ''' <summary>Table Ln and its columns.</summary>
    Public Const STR_TbLn_Table As String = "Ln"
    Public Const STR_TbLn_IdLoan As String = "IdLoan"
    Public Const STR_TbLn_IsLoanClosed As String = "IsLoanClosed"
    Public Const STR_TbLn_DoUpdateBalance As String = "DoUpdateBalance"
    Public Const STR_TbLn_IdHolder As String = "IdHolder"
    Public Const STR_TbLn_NumberLoanFromSameHolder As String = "NumberLoanFromSameHolder"
    Public Const STR_TbLn_NameCrypted As String = "NameCrypted"
    Public Const STR_TbLn_AnnualRate As String = "AnnualRate"
    Public Const STR_TbLn_nPer As String = "nPer"
    Public Const STR_TbLn_PV As String = "PV"
    Public Const STR_TbLn_MonthCharges As String = "MonthCharges"
    Public Const STR_TbLn_InitialCharges As String = "InitialCharges"
    Public Const STR_TbLn_KindInstalment As String = "KindInstalment"
    Public Const STR_TbLn_FirstMonth As String = "FirstMonth"
    Public Const STR_TbLn_RedemptionFrom As String = "RedemptionFrom"
    Public Const STR_TbLn_NotesCrypted As String = "NotesCrypted"
    Public Const STR_TbLn_IsNewInsertedRecord As String = "IsNewInsertedRecord"

End Module

''' <summary>Settings keys of the loan panel.</summary>
Public Module M_Xml

    ''' <summary>Loan display mode (T_LoanMode.iMode) of the panel.</summary>
    Public Const ks_xmlSelectLoanNumberIntPath As String = "SelectLoanNumber"

End Module
