Imports GesFineBdd
Imports GesFineBdd.BddMod

''' <summary>
''' Edits the import/export formats of one kind of data (T_Format, T_FormatColumn): their name, file extension,
''' header row, separators and the program's data in each column of the file. Opened from the main menu, from the
''' format choice (FormatSelectForm) and from the sources (SourceEditorForm).
''' </summary>
Public Class FormatDetailForm

    ''' <summary>The window to give the focus back to on closing.</summary>
    Public oHandleParent As IntPtr

    Private _eKind As FormatDataType
    ''' <summary>Raised while the fields are filled, so that their handlers do nothing.</summary>
    Private _bLoading As Boolean
    Private Const C_TABLE_FORMATS As String = "FormatDetail_Formats"
    Private Const C_TABLE_COLUMNS As String = "FormatDetail_Columns"

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>Shows the formats of the kind eKind with the format iIdFormat selected (the first one when 0).</summary>
    Public Sub Open(ByVal eKind As FormatDataType, ByVal iIdFormat As Integer)
        Try
            If SharedContext.MainForm IsNot Nothing Then TSEnter(SharedContext.MainForm, SharedContext.MainForm.StatusBar, oRM.GetString("FormatDetail_Title"), True)
            _eKind = eKind
            Me.Icon = oIconLogoGesFine
            Me.Font = oFontMain
            Me.Text = oRM.GetString("FormatDetail_Title")
            L_Format.Text = oRM.GetString("FormatDetail_Format")
            B_New.Text = CHAR_AND & oRM.GetString("FormatDetail_New")
            B_Delete.Text = CHAR_AND & oRM.GetString("FormatDetail_Delete")
            L_Name.Text = oRM.GetString("FormatDetail_Name")
            L_Extension.Text = oRM.GetString("FormatDetail_Extension")
            CB_StartRow.Text = oRM.GetString("FormatDetail_StartRow")
            L_FieldSeparator.Text = oRM.GetString("FormatDetail_FieldSeparator")
            L_TextSeparator.Text = oRM.GetString("FormatDetail_TextSeparator")
            L_Columns.Text = oRM.GetString("FormatDetail_Columns")
            DGV_Columns_Column.HeaderText = oRM.GetString("FormatDetail_Column")
            OK.Text = CHAR_AND & oRM.GetString("FormatDetail_OK")
            Cancel.Text = CHAR_AND & oRM.GetString("FormatDetail_Cancel")

            ' The lists of the field separators and of the program's data a column may hold.
            Dim oSeparators As New DataTable
            oSeparators.Columns.Add("Value", GetType(Integer))
            oSeparators.Columns.Add("Name", GetType(String))
            For Each oSeparator As FormatFieldSeparator In [Enum].GetValues(GetType(FormatFieldSeparator))
                oSeparators.Rows.Add(CInt(oSeparator), If(oRM.GetString("FormatFieldSeparator_" & oSeparator.ToString()), oSeparator.ToString()))
            Next
            CB_FieldSeparator.DisplayMember = "Name"
            CB_FieldSeparator.ValueMember = "Value"
            CB_FieldSeparator.DataSource = oSeparators
            If oDataSetMain.Tables.Contains(C_TABLE_COLUMNS) Then oDataSetMain.Tables.Remove(C_TABLE_COLUMNS)
            Dim oColumns As DataTable = oDataSetMain.Tables.Add(C_TABLE_COLUMNS)
            oColumns.Columns.Add("Value", GetType(Integer))
            oColumns.Columns.Add("Name", GetType(String))
            For Each oColumn As FormatColumn In [Enum].GetValues(GetType(FormatColumn))
                If oColumn <> FormatColumn.None Then oColumns.Rows.Add(CInt(oColumn), If(oRM.GetString("FormatColumn_" & oColumn.ToString()), oColumn.ToString()))
            Next
            DGV_Columns_Column.DisplayMember = "Name"
            DGV_Columns_Column.ValueMember = "Value"
            DGV_Columns_Column.DataSource = oColumns
            DGV_Columns_Column.DropDownWidth = Get_ComboWidthFromColumn(C_TABLE_COLUMNS, "Name")
            DGV_ComboCellConvert(DGV_Columns)

            AddHandler CB_Format.SelectedIndexChanged, AddressOf CB_Format_SelectedIndexChanged
            AddHandler B_New.Click, AddressOf B_New_Click
            AddHandler B_Delete.Click, AddressOf B_Delete_Click
            AddHandler OK.Click, AddressOf OK_Click
            AddHandler Cancel.Click, AddressOf Cancel_Click
            AddHandler FormClosing, AddressOf Form_Closing
            AddHandler FormClosed, AddressOf Form_Closed

            Load_Formats(iIdFormat)
            Me.ShowDialog()
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StMsgBoxErrorTitle, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>The id of the format shown (0 for a new one).</summary>
    Friend ReadOnly Property IdFormatShown As Integer
        Get
            If CB_Format.SelectedValue Is Nothing Then Return 0
            Return CInt(CB_Format.SelectedValue)
        End Get
    End Property

    ' Fills the list of the formats of the kind and shows iIdFormat (else the first one, else an empty new format).
    Private Sub Load_Formats(ByVal iIdFormat As Integer)
        _bLoading = True
        Get_FormatListCombo(CB_Format, C_TABLE_FORMATS, iIdFormat, _eKind, _bLoading)
        _bLoading = False
        Show_Format(IdFormatShown)
    End Sub

    ' Shows the format iIdFormat in the fields (empty fields when 0).
    Private Sub Show_Format(ByVal iIdFormat As Integer)
        _bLoading = True
        Try
            Dim oFormat As FormatImport = Get_FormatImportFromId(oConnection, Nothing, iIdFormat, True, False, String.Empty, True)
            TB_Name.Text = If(oFormat.stName, String.Empty)
            TB_Extension.Text = If(oFormat.stExtension, String.Empty)
            CB_StartRow.Checked = oFormat.bStartRow
            CB_FieldSeparator.SelectedValue = CInt(oFormat.oFieldSeparator)
            TB_TextSeparator.Text = If(oFormat.stTextSeparator, String.Empty)
            DGV_Columns.Rows.Clear()
            If oFormat.oListOfColumns IsNot Nothing Then
                For Each oColumn As FormatColumn In oFormat.oListOfColumns
                    DGV_Columns.Rows.Add(New Object() {CInt(oColumn)})
                Next
            End If
        Finally
            _bLoading = False
        End Try
    End Sub

    ''' <summary>Writes the fields into the format shown (a new one when none is). True when it is stored.</summary>
    Friend Function Save_Format() As Boolean
        If TB_Name.Text.Trim() = String.Empty Then
            oMsg.ShowDialog(oRM.GetString("FormatDetail_NameRequired"), StTitrePgrm, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End If
        DGV_Columns.EndEdit()
        Dim oFormat As New FormatImport
        oFormat.iIdFormat = IdFormatShown
        oFormat.stName = TB_Name.Text.Trim()
        oFormat.oKind = _eKind
        oFormat.stExtension = TB_Extension.Text.Trim().TrimStart("."c)
        oFormat.bStartRow = CB_StartRow.Checked
        oFormat.oFieldSeparator = CType(If(CB_FieldSeparator.SelectedValue, 0), FormatFieldSeparator)
        oFormat.stTextSeparator = TB_TextSeparator.Text
        Dim oColumns As New List(Of FormatColumn)
        For Each oRow As DataGridViewRow In DGV_Columns.Rows
            If Not oRow.IsNewRow AndAlso oRow.Cells(0).Value IsNot Nothing Then oColumns.Add(CType(CInt(oRow.Cells(0).Value), FormatColumn))
        Next
        oFormat.oListOfColumns = oColumns.ToArray()
        ' A name already used by another format of the same kind would make the formats indistinguishable.
        Dim iIdSameName As Integer = Get_FormatIdFromName(_eKind, oFormat.stName)
        If iIdSameName > 0 AndAlso iIdSameName <> oFormat.iIdFormat Then
            oMsg.ShowDialog(oRM.GetString("FormatDetail_NameExists"), StTitrePgrm, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End If
        AddModify_FormatImport(oFormat, True)
        Load_Formats(oFormat.iIdFormat)
        Return True
    End Function

    Private Sub CB_Format_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        If Not _bLoading Then Show_Format(IdFormatShown)
    End Sub

    ' A new format: the list shows no format and the fields are emptied; OK stores it.
    Private Sub B_New_Click(ByVal sender As Object, ByVal e As EventArgs)
        _bLoading = True
        CB_Format.SelectedIndex = -1
        _bLoading = False
        Show_Format(0)
        TB_Name.Select()
    End Sub

    Private Sub B_Delete_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim iIdFormat As Integer = IdFormatShown
            If iIdFormat <= 0 Then Exit Sub
            If oMsg.ShowDialog(oRM.GetString("FormatDetail_DeleteConfirm"), StTitrePgrm, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then Exit Sub
            Dim oParameters As New ParametersSQL
            oParameters.Add("@Id", iIdFormat, DbType.Int32)
            ExecuteSQLNonQuery("DELETE FROM T_FormatColumn WHERE iIdFormat=@Id; DELETE FROM T_Format WHERE iIdFormat=@Id;", oConnection, True, True, True, oParameters)
            Load_Formats(0)
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StMsgBoxErrorTitle, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub OK_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If Save_Format() Then Me.Close()
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, StMsgBoxErrorTitle, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub Cancel_Click(ByVal sender As Object, ByVal e As EventArgs)
        Me.Close()
    End Sub

    Private Sub Form_Closing(ByVal sender As Object, ByVal e As FormClosingEventArgs)
        CloseFormTopMost(sender, oHandleParent, True)
    End Sub

    Private Sub Form_Closed(ByVal sender As Object, ByVal e As FormClosedEventArgs)
        CloseFormTopMost(sender, oHandleParent, False)
        If oDataSetMain.Tables.Contains(C_TABLE_COLUMNS) Then oDataSetMain.Tables.Remove(C_TABLE_COLUMNS)
        If SharedContext.MainForm IsNot Nothing Then TSReset(SharedContext.MainForm, SharedContext.MainForm.StatusBar, True)
    End Sub

End Class
