Imports System.Globalization

' The languages the user may choose (F_Setup 010, F_Setup 011).
Partial Public Module BddMod

    ''' <summary>The languages offered, as names of cultures.</summary>
    Public ReadOnly C_LANGUAGES As String() = {"en-US", "fr-FR", "de-DE", "es-ES", "it-IT"}

    ''' <summary>
    ''' Fills oComboBox (table stTable of oDataSetMain: LCID, Name) with the languages that have texts and selects
    ''' oCulture's language (else English). bInProgress is raised meanwhile.
    ''' </summary>
    Public Sub Get_LangueCombo(ByVal oComboBox As ComboBox, ByVal stTable As String, ByVal oCulture As CultureInfo, ByRef bInProgress As Boolean)
        If oDataSetMain.Tables.Contains(stTable) Then oDataSetMain.Tables.Remove(stTable)
        Dim oTable As DataTable = oDataSetMain.Tables.Add(stTable)
        oTable.Columns.Add("LCID", GetType(Integer))
        oTable.Columns.Add("Name", GetType(String))
        For Each stName As String In C_LANGUAGES
            Dim oLanguage As CultureInfo = CultureInfo.GetCultureInfo(stName)
            If stName = "en-US" OrElse Ctrl_Exist_Culture(oLanguage) Then oTable.Rows.Add(oLanguage.LCID, oLanguage.NativeName)
        Next
        Dim bBefore As Boolean = bInProgress
        bInProgress = True
        Try
            oComboBox.DataSource = Nothing
            oComboBox.DisplayMember = "Name"
            oComboBox.ValueMember = "LCID"
            oComboBox.DataSource = oTable
            oComboBox.SelectedIndex = 0
            For i As Integer = 0 To oTable.Rows.Count - 1
                If oCulture IsNot Nothing AndAlso CultureInfo.GetCultureInfo(CInt(oTable.Rows(i)("LCID"))).TwoLetterISOLanguageName = oCulture.TwoLetterISOLanguageName Then oComboBox.SelectedIndex = i : Exit For
            Next
        Finally
            bInProgress = bBefore
        End Try
    End Sub

End Module
