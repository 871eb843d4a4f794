''' <summary>
''' Borderless, non-top-level Form that docks an AddressBookForm2 inside itself and hands itself to
''' the host through IPlugin.
''' </summary>
Public Class PluginClass
    Implements PluginUIInterface.IPlugin

    ''' <summary>
    ''' Stays Nothing until ReturnPlugin is first called; until then every member that checks it
    ''' returns Nothing, an empty string, or does nothing.
    ''' </summary>
    Private F_AdBM As AddressBookForm2

    Public Sub New()
        MyBase.New()
    End Sub

    Private Sub InitializeForm()

        'Search if the object in xml already exists if no add it
        Dim stPath As String
        ' The path is a format string filled with the structure name and the key code, and is used
        ' to test whether a key already exists.
        stPath = GesFineBdd.BddMod.Get_PathXmlSearch

        If GesFineBdd.BddMod.XmlDocReference.SelectSingleNode(String.Format( _
                    stPath, _
                    AddressBDD.Address.ToString(), _
                    AddressVariable.ColumnHidden_ToInt32())) Is Nothing Then

            ' A missing ColumnHidden key is created empty; the column check below then decides
            ' whether to replace it with the default mask.
            GesFineBdd.BddMod.SetXml_KeyValue(AddressVariable.ColumnHidden_ToInt32(), String.Empty, AddressBDD.Address.ToString())
        End If

        If GesFineBdd.BddMod.XmlDocReference.SelectSingleNode(String.Format( _
                    stPath, _
                    AddressBDD.Address.ToString(), _
                    AddressVariable.HidePanel_ToInt32())) Is Nothing Then

            ' A missing HidePanel key defaults to True, so on first use Panel1 starts collapsed.
            GesFineBdd.BddMod.SetXml_KeyValue(AddressVariable.HidePanel_ToInt32(), True, AddressBDD.Address.ToString())
        End If

        'Création de la fenêtre principale
        F_AdBM = New AddressBookForm2()

        '-display on panel---------------------------------------------------------------------------
        Me.SuspendLayout()

        ' A Form must have TopLevel set to False before it can be added to another control's
        ' Controls collection; Windows Forms throws otherwise.
        F_AdBM.TopLevel = False
        F_AdBM.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        Me.Controls.Add(F_AdBM)
        F_AdBM.Dock = DockStyle.Fill

        Me.ResumeLayout(False)
        '-------------------------------------------------------------------------------display on panel-

        '-show/hide the panel divider---------------------------------------------------------------------------
        'Get params searching xml file
        Dim bHidePanelGenerality As Boolean = GesFineBdd.BddMod.GetXml_KeyBoolean(GesFineBdd.BddMod.XmlDocReference, AddressVariable.HidePanel_ToInt32(), AddressBDD.Address.ToString())

        ' The button state is the inverse of the hide flag: Checked means the panel is shown.
        F_AdBM.SplitContainer.Panel1Collapsed = bHidePanelGenerality
        If bHidePanelGenerality = True Then
            F_AdBM.Btn_Address_Search.CheckState = CheckState.Unchecked
        Else
            F_AdBM.Btn_Address_Search.CheckState = CheckState.Checked
        End If
        'End-------------------------------------------------------------------------------show/hide the panel divider-

        '-default column display---------------------------------------------------------------------------
        ' Regarde dans le fichier xml si la variable la variable MaskColumn existe
        ColumnDefault.Address = GesFineBdd.BddMod.DGV_Reset_DisplayColumn(F_AdBM.DataGridView.Columns, F_AdBM.DGV_AD_id.Index)
        ' Si MaskColumn existe alors control si le paramètrage est conforme, sinon False
        If GesFineBdd.BddMod.DGV_Ctrl_DisplayColumn(F_AdBM.DataGridView.Columns.Count, _
                                                    GesFineBdd.BddMod.GetXml_KeyString(GesFineBdd.BddMod.XmlDocReference, _
                                                                                       AddressVariable.ColumnHidden_ToInt32(), _
                                                                                       AddressBDD.Address.ToString())) = False Then
            ' Si N/C alors paramètrage par défaut
            GesFineBdd.BddMod.SetXml_KeyValue(AddressVariable.ColumnHidden_ToInt32(), ColumnDefault.Address, AddressBDD.Address.ToString())
        End If
        'Avec MaskColumn existe et conforme ou paramètrage par défaut alors applique le masque d'affichage des colonnes
        GesFineBdd.BddMod.DGV_Apply_DisplayColumn(F_AdBM.DataGridView.Columns, _
                                                  GesFineBdd.BddMod.GetXml_KeyString(GesFineBdd.BddMod.XmlDocReference, _
                                                                                     AddressVariable.ColumnHidden_ToInt32(), _
                                                                                     AddressBDD.Address.ToString()), _
                                                  AddressVariable.bGlobalInProgress)
        'End-------------------------------------------------------------------------------default column display-

        'Handler form
        F_AdBM.Handler_F_AdBM()

        'Load the translate
        F_AdBM.Translate_F_AdBM(F_AdBM)

        'display form
        F_AdBM.Presentation_F_AdBM(F_AdBM)

        'setup help link
        F_AdBM.HelpProvider.HelpNamespace = GesFineBdd.BddMod.GetXml_KeyString(GesFineBdd.BddMod.XmlDocReference, "Help", String.Empty)

        'display form
        F_AdBM.Show()

        'Put window screen un,displayed in the panel
        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        ' The plugin form itself is made borderless and non-top-level so the host can place it
        ' inside its own container.
        Me.ControlBox = False
        Me.ShowInTaskbar = False
        Me.TopLevel = False

        'Display window screen in  the panel
        Me.Visible = True

    End Sub

    Public Function ReturnPlugin() As System.Windows.Forms.Form Implements PluginUIInterface.IPlugin.ReturnPlugin
        ' The form is built only on the first call; later calls return the same instance without
        ' rebuilding it.
        If F_AdBM Is Nothing Then
            InitializeForm()
        End If
        Return Me
    End Function

    ''' <summary>
    ''' Invoke needs a created handle, so a call made before ReturnPlugin, or after the form is
    ''' disposed, does nothing. Invoke runs the load on the form's thread and blocks until it
    ''' finishes.
    ''' </summary>
    Public Sub LoadDataAll(ByVal oRefreshType As Integer) Implements PluginUIInterface.IPlugin.LoadDataAll
        'test if the window form is created and not disposed
        If F_AdBM IsNot Nothing AndAlso F_AdBM.IsHandleCreated AndAlso Not F_AdBM.Disposing AndAlso Not F_AdBM.IsDisposed Then
            'mettre le code ci après pour les plugins dans lequel il y a le datagridview accessible par le form.
            F_AdBM.Invoke(F_AdBM.LoadMainDelegate, CType(oRefreshType, GesFineBdd.BddMod.RefreshType))
        End If
    End Sub

    ''' <summary>
    ''' Same load as LoadDataAll.
    ''' </summary>
    Public Sub LoadData1(ByVal oRefreshType As Integer) Implements PluginUIInterface.IPlugin.LoadData1
        'test if the window form is created and not disposed
        If F_AdBM IsNot Nothing AndAlso F_AdBM.IsHandleCreated AndAlso Not F_AdBM.Disposing AndAlso Not F_AdBM.IsDisposed Then
            'mettre le code ci après pour les plugins dans lequel il y a le datagridview accessible par le form.
            F_AdBM.Invoke(F_AdBM.LoadMainDelegate, CType(oRefreshType, GesFineBdd.BddMod.RefreshType))
        End If
    End Sub

    ''' <summary>
    ''' Same load as LoadDataAll.
    ''' </summary>
    Public Sub LoadData2(ByVal oRefreshType As Integer) Implements PluginUIInterface.IPlugin.LoadData2
        'test if the window form is created and not disposed
        If F_AdBM IsNot Nothing AndAlso F_AdBM.IsHandleCreated AndAlso Not F_AdBM.Disposing AndAlso Not F_AdBM.IsDisposed Then
            'mettre le code ci après pour les plugins dans lequel il y a le datagridview accessible par le form.
            F_AdBM.Invoke(F_AdBM.LoadMainDelegate, CType(oRefreshType, GesFineBdd.BddMod.RefreshType))
        End If
    End Sub

    Public Sub LoadDataNo(ByVal oRefreshType As Integer) Implements PluginUIInterface.IPlugin.LoadDataNo
    End Sub

    Public Sub ReloadUserInterface() Implements PluginUIInterface.IPlugin.ReloadUserInterface
        'test if the window form is created and not disposed
        If F_AdBM IsNot Nothing AndAlso F_AdBM.IsHandleCreated AndAlso Not F_AdBM.Disposing AndAlso Not F_AdBM.IsDisposed Then
            'mettre le code ci après pour les plugins dans lequel il y a le datagridview accessible par le form.
            F_AdBM.Invoke(F_AdBM.Translate_F_AdBMDelegate, F_AdBM)

            'Load the translate and the presentation
            F_AdBM.Invoke(F_AdBM.Presentation_F_AdBMDelegate, F_AdBM)
        End If
    End Sub

    Public Sub ReloadDateToday() Implements PluginUIInterface.IPlugin.ReloadDateToday
        'test if the window form is created and not disposed
        If F_AdBM IsNot Nothing AndAlso F_AdBM.IsHandleCreated AndAlso Not F_AdBM.Disposing AndAlso Not F_AdBM.IsDisposed Then
            ' Unlike the other members, this does not go through Invoke, so it must be called on
            ' the form's own thread.
            F_AdBM.DateTimePicker.Value = Date.Today
        End If
    End Sub

    ''' <summary>
    ''' ResetData passes (True, False), while ApplyParameters passes (False, True) to the same erase
    ''' delegate.
    ''' </summary>
    Public Sub ResetData() Implements PluginUIInterface.IPlugin.ResetData
        'test if the window form is created and not disposed
        If F_AdBM IsNot Nothing AndAlso F_AdBM.IsHandleCreated AndAlso Not F_AdBM.Disposing AndAlso Not F_AdBM.IsDisposed Then
            'initialize position divider and all combobox search
            F_AdBM.Invoke(F_AdBM.AddressSearchEraseDelegate, True, False)
        End If
    End Sub

    Public Sub ApplyParameters(ByVal stParameters As String) Implements PluginUIInterface.IPlugin.ApplyParameters
        'mettre le code dans lequel il y a le datagridview accessible par le form.
        '"StructureName/KeyName1=KeyValue1A,KeyValue1B,KeyValue1C;KeyName2=KeyValue2A,KeyValue2B,KeyValue2C|Comment1;KeyName3=KeyValue3, KeyValue4,KeyValue5 | Comment2"
        Try
            'test if the window form is created and not disposed
            If F_AdBM IsNot Nothing AndAlso F_AdBM.IsHandleCreated AndAlso Not F_AdBM.Disposing AndAlso Not F_AdBM.IsDisposed Then
                ' A Nothing string compares equal to an empty string in Visual Basic, so this test
                ' skips both Nothing and empty input.
                If stParameters <> Nothing AndAlso stParameters <> String.Empty AndAlso stParameters <> String.Empty Then
                    Dim stColumnsName() As String
                    Dim stKeysValue() As String
                    Dim stDataValue() As String
                    Dim stValues() As String
                    Dim stData() As String

                    ' When the stored HidePanel flag is True, this search call runs before the
                    ' erase and before the new values are applied.
                    If GesFineBdd.BddMod.GetXml_KeyBoolean(GesFineBdd.BddMod.XmlDocReference, AddressVariable.HidePanel_ToInt32(), AddressBDD.Address.ToString()) Then
                        F_AdBM.Invoke(F_AdBM.AddressSearchDelegate, False)
                    End If

                    ' Search criteria are erased before the new values are applied, so any
                    ' criterion missing from stParameters stays cleared.
                    F_AdBM.Invoke(F_AdBM.AddressSearchEraseDelegate, False, True)

                    'part of structure and comments
                    'StructureName-1/StructureValue-1,StructureValue-2;StructureName-2/StructureValue-3,StructureValue-4|CommentA1;StructureName-3/StructureValue-5|CommentZ1
                    'StructureName-1/StructureValue-1,StructureValue-2
                    'StructureName-2/StructureValue-3,StructureValue-4|CommentA1
                    'StructureName-3/StructureValue-5|CommentZ1
                    stColumnsName = stParameters.Split(";"c)
                    ' Entries are separated by ";". Only the text before the first "/" and before
                    ' any "|" in it is matched as the structure name. The text after the "/" is
                    ' split on ",", and each piece must be "key=value".
                    For Each stParameter As String In stColumnsName

                        'StructureName-1
                        'StructureValue-1,StructureValue-2
                        stKeysValue = stParameter.Split("/"c)

                        'StructureName-1
                        '|CommentA1
                        stDataValue = stKeysValue(0).Trim.Split("|"c)

                        ' Entries whose structure name is not Address are ignored.
                        Select Case stDataValue(0).Trim

                            Case AddressBDD.Address.ToString
                                ' An entry with no "/" carries no values and changes nothing
                                ' beyond the erase above.
                                If stKeysValue.Length > 1 Then
                                    'part of column name and values
                                    'StructureValue-1
                                    'StructureValue-2
                                    stValues = stKeysValue(1).Trim.Split(","c)

                                    ' A value cannot contain a ",", and in a value that contains
                                    ' "=", only the text before the second "=" is kept.
                                    For Each stColumns As String In stValues

                                        'KeyName
                                        'KeyValue
                                        stData = stColumns.Split("="c)

                                        ' Pieces without "=" are skipped.
                                        If stData.Length > 1 Then
                                            ' Keys are matched against the numeric codes in
                                            ' AddressVariable. Unknown keys are ignored.
                                            Select Case stData(0).Trim
                                                Case AddressVariable.FirstName_ToInt32
                                                    ' The flag is True only while the control value is
                                                    ' being set.
                                                    AddressVariable.bGlobalInProgress = True
                                                    F_AdBM.TextBox.Text = stData(1).Trim
                                                    AddressVariable.bGlobalInProgress = False
                                                Case AddressVariable.SelectCriteri_ToInt32
                                                    AddressVariable.bGlobalInProgress = True
                                                    ' A non-numeric value makes this conversion throw;
                                                    ' the Catch below then shows the message and the
                                                    ' remaining entries are not applied.
                                                    F_AdBM.CB_Ticked.SelectedIndex = CType(stData(1).Trim, Integer)
                                                    AddressVariable.bGlobalInProgress = False
                                                ' This value is stored in AddressBookSetting without
                                                ' touching a control, so the flag is not raised.
                                                Case AddressVariable.iClassification
                                                    AddressBookSetting.iClassification = CType(stData(1).Trim, Integer)
                                                Case AddressVariable.Country_ToInt32
                                                    AddressBookSetting.stCountry = stData(1).Trim
                                                Case AddressVariable.Language_ToInt32
                                                    AddressVariable.bGlobalInProgress = True
                                                    F_AdBM.CB_MailingList.SelectedIndex = CType(stData(1).Trim, Integer)
                                                    AddressVariable.bGlobalInProgress = False
                                                Case AddressVariable.ItemGroup_ToInt32
                                                    AddressVariable.bGlobalInProgress = True
                                                    F_AdBM.CB_BirthDay.SelectedValue = CType(stData(1).Trim, Integer)
                                                    AddressVariable.bGlobalInProgress = False
                                            End Select
                                        End If
                                    Next
                                End If

                        End Select
                    Next
                End If

            End If
        Catch ex As Exception
            ' The flag is lowered here because an exception thrown while a control is being set
            ' would otherwise leave it True.
            AddressVariable.bGlobalInProgress = False
            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, _
                                              AddressBDD.Address.ToString, _
                                              MessageBoxButtons.OK, _
                                              MessageBoxIcon.None)
        End Try
    End Sub

    Public Function ReturnParametersSelected() As String Implements PluginUIInterface.IPlugin.ReturnParametersSelected
        'mettre le code dans lequel il y a le datagridview accessible par le form.
        'Object : AddressBDD.Address
        'key     : FirstName
        'values  : ALBERT
        'key     : SelectCriteri
        'values  : 1
        'key     : SiteAddress
        'values  : 1
        'key     : Country
        'values  : FR
        'key     : Language
        'values  : 1
        'key     : ItemGroup
        'values  : 1
        If F_AdBM IsNot Nothing AndAlso F_AdBM.IsHandleCreated AndAlso Not F_AdBM.Disposing AndAlso Not F_AdBM.IsDisposed Then
            ' The result starts with the structure name and "/", and the key=value pairs are
            ' joined with ",", as ApplyParameters reads them. If no item group is selected, SelectedValue is Nothing and converts
            ' to 0. With no selection in the combo boxes, SelectedIndex gives -1.
            Return "" & AddressBDD.Address.ToString & "/" & AddressVariable.FirstName_ToInt32 & _
                          "=" & F_AdBM.TextBox.Text & _
                         "," & AddressVariable.SelectCriteri_ToInt32 & "=" & F_AdBM.CB_Ticked.SelectedIndex & _
                         "," & AddressVariable.iClassification & "=" & AddressBookSetting.iClassification & _
                         "," & AddressVariable.Country_ToInt32 & "=" & AddressBookSetting.stCountry & _
                         "," & AddressVariable.Language_ToInt32 & "=" & F_AdBM.CB_MailingList.SelectedIndex & _
                         "," & AddressVariable.ItemGroup_ToInt32 & "=" & CType(F_AdBM.CB_BirthDay.SelectedValue, Integer)

        End If
        ' An empty string is returned while the form is not created or is disposed.
        Return String.Empty
    End Function

    Public Function ReturnParametersSaved(ByVal iIndexOfSubPlugin As Integer) As String Implements PluginUIInterface.IPlugin.ReturnParametersSaved
        'mettre le code dans lequel il y a le datagridview accessible par le form.

        Return String.Empty
    End Function

    Public Sub DefineParametersSaved(ByVal iIndexOfSubPlugin As Integer, ByVal stParameters As String) Implements PluginUIInterface.IPlugin.DefineParametersSaved
        'mettre le code dans lequel il y a le datagridview accessible par le form.
    End Sub

    Public Function ReturnSelectedItem() As Object Implements PluginUIInterface.IPlugin.ReturnSelectedItem
        'mettre le code dans lequel il y a le datagridview accessible par le form.
        'test if the window form is created and not disposed
        If F_AdBM IsNot Nothing AndAlso F_AdBM.IsHandleCreated AndAlso Not F_AdBM.Disposing AndAlso Not F_AdBM.IsDisposed Then
            ' Returns Nothing while the form is not created or is disposed.
            Return GesFineBdd.BddMod.DGV_Get_DataRowSelected(F_AdBM.DataGridView, GesFineBdd.BddMod.oDataSetMain.Tables(AddressBDD.Address.ToString).TableName, Nothing)
        End If
        Return Nothing
    End Function

    Public Function ReturnCheckedItem(ByRef stReturnDataInLevelChecked As String) As Object Implements PluginUIInterface.IPlugin.ReturnCheckedItem
        'mettre le code dans lequel il y a le datagridview accessible par le form.
        'returning list checked is doing in the sub plugin
        Return Nothing
    End Function

    Public Function ReturnAllItems() As Object Implements PluginUIInterface.IPlugin.ReturnAllItems
        'mettre le code dans lequel il y a le datagridview accessible par le form.
        'test if the window form is created and not disposed
        If F_AdBM IsNot Nothing AndAlso F_AdBM.IsHandleCreated AndAlso Not F_AdBM.Disposing AndAlso Not F_AdBM.IsDisposed Then
            ' Returns the rows of the Address_Searching table, which is the search result list and
            ' not the full Address table.
            Return GesFineBdd.BddMod.oDataSetMain.Tables(AddressBDD.Address.ToString & "_Searching").Rows
        End If
        Return Nothing
    End Function

    Public Function ReturnControlOfItems() As Object Implements PluginUIInterface.IPlugin.ReturnControlOfItems
        'mettre le code dans lequel il y a le datagridview accessible par le form.
        'test if the window form is created and not disposed
        If F_AdBM IsNot Nothing AndAlso F_AdBM.IsHandleCreated AndAlso Not F_AdBM.Disposing AndAlso Not F_AdBM.IsDisposed Then
            Return F_AdBM.DataGridView
        End If
        Return Nothing
    End Function

    Public Function ReturnNamesOfFormsDependingHolder() As String Implements PluginUIInterface.IPlugin.ReturnNamesOfFormsDependingHolder
        ' Form names are separated by ";".
        Return "F_AdB;F_AdBMM;F_AdBSet;F_AdBHelp"
    End Function

    Public Function ReturnIndexAndDisplayNamesOfSubPlugin() As String Implements PluginUIInterface.IPlugin.ReturnIndexAndDisplayNamesOfSubPlugin
        'No used. Mono plugin.
        Return String.Empty
    End Function

    Public Sub SelectSubMainPlugin(ByVal iIndexOfSubPlugin As Integer) Implements PluginUIInterface.IPlugin.SelectSubMainPlugin
        'No used. Mono plugin.
    End Sub

    Public Function ReturnRanking() As String Implements PluginUIInterface.IPlugin.ReturnRanking
        Return "GlobalCode"
    End Function

    Public Function ReturnPluginSelectToShow() As String Implements PluginUIInterface.IPlugin.ReturnPluginSelectToShow
        Return "ContactGlobalFrame"
    End Function

    Public Function ReturnMultiModeTicking() As Boolean Implements PluginUIInterface.IPlugin.ReturnMultiModeTicking
        Return False
    End Function

    Public Sub ApplyMultiModeTicking(ByVal oMultiOrSingleMode As Integer, ByVal oParameter As Object) Implements PluginUIInterface.IPlugin.ApplyMultiModeTicking

    End Sub

    Public Function ReturnTablesBddAssociated() As String Implements PluginUIInterface.IPlugin.ReturnTablesBddAssociated
        ' Table names are separated by ";" and match the tables read in ReturnSelectedItem and
        ' ReturnAllItems.
        Return "Address;Address_Searching"
    End Function

    Public Function OpenForm1(ByVal oOpeningType As Object, ByVal oHandleParent As System.IntPtr, ByVal Arg() As Object) As Object Implements PluginUIInterface.IPlugin.OpenForm1
        Try
            ' Arg must hold exactly two items: an Address and a value convertible to Boolean. Any
            ' other length opens nothing and returns Nothing.
            If Arg.Length = 2 Then
                Dim F_AdB As New AddressBookForm
                F_AdB.eFormType = CType(oOpeningType, GesFineBdd.BddMod.FormType)
                ' 015 names the two openings MAIN_FORM_CREATE / MAIN_FORM_MODIFY: the dialog knows them as Insert / Modify.
                If F_AdB.eFormType = GesFineBdd.BddMod.FormType.MAIN_FORM_CREATE Then F_AdB.eFormType = GesFineBdd.BddMod.FormType.Insert
                If F_AdB.eFormType = GesFineBdd.BddMod.FormType.MAIN_FORM_MODIFY Then F_AdB.eFormType = GesFineBdd.BddMod.FormType.Modify
                F_AdB.oHandleParent = oHandleParent
                Dim DataV As GesFineBdd.BddMod.Address = CType(Arg(0), GesFineBdd.BddMod.Address)

                ' A form type other than Insert, Modify or Copie opens no dialog, but DataV is still
                ' returned.
                Select Case F_AdB.eFormType
                    Case GesFineBdd.BddMod.FormType.Insert
                        F_AdB.Add(DataV, CBool(Arg(1)))

                    Case GesFineBdd.BddMod.FormType.Modify, GesFineBdd.BddMod.FormType.Copie
                        F_AdB.ModifyCopy(DataV, CBool(Arg(1)))
                End Select

                'On retourne l'adresse
                Return DataV
            End If
        Catch ex As Exception
            ' On error the message is shown and Nothing is returned.
            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, AddressBDD.Address.ToString, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
        Return Nothing
    End Function

    Public Function OpenForm2(ByVal oOpeningType As Object, ByVal oHandleParent As System.IntPtr, ByVal Arg() As Object) As Object Implements PluginUIInterface.IPlugin.OpenForm2
        Try
            ' Arg(0) is read as a string and Arg(1) as an ArrayList; any other length returns
            ' Nothing.
            If Arg.Length = 2 Then
                Dim F_AdBSet As New F_AdBSet
                F_AdBSet.oHandleParent = oHandleParent
                Dim davAdBSet As New GesFineBdd.BddMod.Address
                ' Open fills davAdBSet, which is then returned to the caller.
                F_AdBSet.Open(CType(Arg(0).ToString, String), CType(Arg(1), ArrayList), davAdBSet)
                Return davAdBSet
            End If
        Catch ex As Exception
            GesFineBdd.BddMod.oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, AddressBDD.Address.ToString, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
        Return Nothing
    End Function

    Public Function OpenForm3(ByVal oOpeningType As Object, ByVal oHandleParent As System.IntPtr, ByVal Arg() As Object) As Object Implements PluginUIInterface.IPlugin.OpenForm3
        Return Nothing
    End Function

    Public Sub ChangeCursor(ByVal bExistCursor As Boolean) Implements PluginUIInterface.IPlugin.ChangeCursor

    End Sub

    Public Function ReturnValue(Optional ByVal iCase As Integer = 0, Optional ByVal Arg() As Object = Nothing) As Object Implements PluginUIInterface.IPlugin.ReturnValue
        Return Nothing
    End Function

    Public Function ReturnControl(Optional ByVal iCase As Integer = 0) As Object Implements PluginUIInterface.IPlugin.ReturnControl
        Return Nothing
    End Function

    Public Function ReturnIndexOfColumnsCollectionToApply() As Integer() Implements PluginUIInterface.IPlugin.ReturnIndexOfColumnsCollectionToApply
        ' Only column collection index 1 is reported.
        Return New Integer() {1}
    End Function

End Class
