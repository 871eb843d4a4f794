' Printing profiles: the table of the profiles edited in F_Prt (010) and read by the parts that print (025 ...).
Partial Public Module BddMod

    ''' <summary>Table of the printing profiles and its columns.</summary>
    Public Const C_PrtProfile As String = "T_PrtProfile"
    Public Const C_Id As String = "iId"
    Public Const C_Table As String = "stTable"
    Public Const C_Label As String = "stLabel"
    Public Const C_Orientation As String = "iOrientation"
    Public Const C_Left As String = "iLeft"
    Public Const C_Right As String = "iRight"
    Public Const C_Top As String = "iTop"
    Public Const C_Bottom As String = "iBottom"
    Public Const C_Scale As String = "bScale"
    Public Const C_Column As String = "stColumn"
    Public Const C_RGBTitle As String = "iRGBTitle"
    Public Const C_RGBHeader As String = "iRGBHeader"
    Public Const C_RGBBack As String = "iRGBBack"
    ''' <summary>Name of the data table of the print contents (combo of F_Prt's printed columns).</summary>
    Public Const C_Print As String = "PrintContent"
    Public Const C_Apos As String = "'"
    Public Const C_SQLIsNull As String = "NULL"

    ''' <summary>Default colours of a new printing profile.</summary>
    Public oPrintColorTitle As Color = Color.Black
    Public oPrintColorHeader As Color = Color.Black
    Public oPrintColorHeaderBack As Color = Color.LightGray


    Public Structure PrintingProfile
        Public iIdProfile As Integer
        Public stName As String
        Public oOrientation As PrintOrientation
        Public oMargins As System.Drawing.Printing.Margins
        Public bScaling As Boolean
        ''' <summary>name;sort;content;width of each printed column, separated by |.</summary>
        Public stColumnsParameters As String
        Public oColorTitle As Color
        Public oColorHeader As Color
        Public oColorHeaderBack As Color
    End Structure

    Public Structure PrintingColumnParameters
        Public iWidth As Integer
        Public oPrintcontent As PrintContent
        Public stNameDisplay As String
        Public stNameColumn As String
        Public iIndexAvailable As Integer
        Public bEnable As Boolean
    End Structure

    ''' <summary>(Re)loads the table of the printing profiles into oDataSetMain.</summary>
    Public Sub PrintingProfiles_LoadData()
        If oConnection Is Nothing Then Exit Sub
        LoadTableBddInTableDts(C_PrtProfile, "SELECT * FROM " & C_PrtProfile & ";", oConnection, oDataSetMain)
    End Sub

    ''' <summary>Fills the data table stTable (columns C_Id, C_Label) with the print contents, for a combo column.</summary>
    Public Sub Get_PrintContentCombo(ByVal stTable As String)
        If oDataSetMain.Tables(stTable) IsNot Nothing Then oDataSetMain.Tables.Remove(stTable)
        Dim oTable As New DataTable(stTable)
        oTable.Columns.Add(C_Id, GetType(Integer))
        oTable.Columns.Add(C_Label, GetType(String))
        For Each oContent As PrintContent In [Enum].GetValues(GetType(PrintContent))
            Dim stText As String = oRM.GetString("PrintContent_" & oContent.ToString())
            oTable.Rows.Add(CInt(oContent), If(stText, oContent.ToString()))
        Next
        oDataSetMain.Tables.Add(oTable)
    End Sub

End Module
