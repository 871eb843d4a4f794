' Sets up and shows a modal dialog for choosing security parameters, opened from an F_SM parent
' for one selected SecurityList. Open first initialises the catalog plugin and stores the selected
' list and parent in fields. It then turns on grid double buffering, loads the database into the
' grid and combo boxes, and works out the checked list id that drives which columns and tool strip
' menus appear. Next it collects classification list ids from the top-level nodes of the CLA
' plugin's tree. Finally it sizes the form and blocks in ShowDialog until the user closes it.
Imports GesFineBdd.BddMod
Imports GesFineClass
Imports GesFineIcon
Imports GesFineMsg
Imports PluginUIInterface
Imports System.IO

Partial Public Class F_SBoard
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Controls declared WithEvents, so event handlers elsewhere in the class can bind to them with
    ''' Handles clauses.
    ''' </summary>
    Friend WithEvents SplitContainer_Bdd As System.Windows.Forms.SplitContainer
    Friend WithEvents Button_Ok As System.Windows.Forms.Button
    Friend WithEvents SplitContainer_2 As System.Windows.Forms.SplitContainer
    Friend WithEvents Label_Bdd As System.Windows.Forms.Label
    Friend WithEvents DataGridView As System.Windows.Forms.DataGridView
    Friend WithEvents ToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButton_NewSecurityParameter As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton_CopySecurityParameter As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton_RemoveSecurityParameter As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripDropDownButton7 As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents ToolStripMenuItemGuide As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemLink As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ContextMenuStrip_Classification As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem_OpenSubmitterStorageFolder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TextBox_Name As System.Windows.Forms.TextBox
    Friend WithEvents Label_Name As System.Windows.Forms.Label
    Friend WithEvents ComboBox_Confidentiality As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ComboBox_Integrity As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox_Availability As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ComboBox_ConfidentialityCLA As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents ComboBox_IntegrityCLA As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents ComboBox_AvailabilityCLA As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents ToolStripComboBox_Confidentiality As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripComboBox_Integrity As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripComboBox_Availability As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripComboBox_ConfidentialityCLA As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripComboBox_IntegrityCLA As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripComboBox_AvailabilityCLA As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripTextBox_Name As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Column_IsChecked As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DataGridViewImageColumn_Level As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents DataGridViewImageColumn_State As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents DataGridViewImageColumn_Results As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents DataGridViewTextBoxColumn_Node As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn_NodeId As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn_ConfidentialSelected As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn_IntegritySelected As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn_AvailabilitySelected As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn_ConfidentialVariationCriteria As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn_IntegrityVariationCriteria As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn_AvailabilityVariationCriteria As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn_ConfidentialCLA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn_IntegrityCLA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn_AvailabilityCLA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn_ConfidentialityDisaLink As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn_IntegrityDisaLink As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn_AvailabilityDisaLink As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn_Description As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ToolStripSeparator14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem_SecurityParameterUser As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem_ShowDatabase As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripComboBox_DocId As System.Windows.Forms.ComboBox
    Friend WithEvents ToolStripComboBox_DocVersion As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents ToolStripNumericUpDown_Id As System.Windows.Forms.NumericUpDown
    Friend WithEvents ToolStripNumericUpDown_Version As System.Windows.Forms.NumericUpDown
    Friend WithEvents ToolStripMenuItem_ReplaceText As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' Open does not return until the dialog closes, because it ends with ShowDialog. oF_SMSelected
    ''' must have a ParentForm that itself has a ParentForm, because the window width is taken from
    ''' that grandparent form.
    ''' </summary>
    Public Sub Open(ByVal oF_SMSelected As F_SM, ByVal strSecurityListSelected As GesFineBdd.BddMod.SecurityList)

        ' Any exception raised during setup or while the dialog is open is caught below and shown
        ' to the user. It is not rethrown, so the caller cannot tell that Open failed.
        Try

            'Init the CLA plugin for others plugin
            Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, sPluginFileCatalog), sPluginDeclarationInterfaceCatalog, sSub_InitPlugin, oRM.GetString("BddMod_DefaultLanguageOfModel"), True)

            ' These fields must be set before the lookups below, because the checked-list query
            ' reads _F_SMParent.ToolStrip_TreeViewClassification and
            ' _SecurityListSelected.iIdList.
            _SecurityListSelected = strSecurityListSelected
            _F_SMParent = oF_SMSelected

            ' DoubleBuffered is not public on DataGridView, so reflection with the NonPublic and
            ' Instance flags is needed to reach it and set it to True, which reduces redraw
            ' flicker. If no property with the name held in sBddProperty_DoubleBuffered is found,
            ' propert is Nothing and SetValue throws, which ends up in the Catch.
            With DataGridView
                Dim oType As Type = .GetType
                Dim propert As System.Reflection.PropertyInfo = oType.GetProperty(sBddProperty_DoubleBuffered, System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic)
                propert.SetValue(DataGridView, True, Nothing)
            End With

            'Affichage bdd
            ImportDataBase()
            'Affiche les données courantes
            ExportDataBase(Me)

            'Initialisation de la liste des niveau
            LoadComboClassification(Me)

            'Gere le menu check list des critére
            _iIdSecurityListIdChecked = Get_SecurityListIdCheckedFromIdList(_F_SMParent.ToolStrip_TreeViewClassification, _SecurityListSelected.iIdList, False)
            'Gere l affichage en colonne des menu dropdownbutton
            ExportControlBetweenDgvAndToolStrip(_iIdSecurityListIdChecked)

            'Collect from Classification Plugin the list of the Classification List Id SubClass
            Dim oCLAPlugin = Get_Plugin(sBddGenericIdCLA, True)

            ' When no CLA plugin is returned, _CLAPluginTreeView and _aiClassificationListId keep
            ' whatever values they held before.
            If (oCLAPlugin IsNot Nothing) Then
                _CLAPluginTreeView = CType(oCLAPlugin, PluginUIInterface.IPlugin).ReturnControlOfItems
                ' The array gets one slot per top-level tree node. For example, 3 nodes give
                ' ReDim(2), which holds indices 0 to 2, and 0 nodes give ReDim(-1), which makes an
                ' empty array.
                ReDim _aiClassificationListId(_CLAPluginTreeView.Nodes.Count - 1)

                If (_CLAPluginTreeView IsNot Nothing) Then

                    ' index advances in step with the For Each, so slot i always matches top-level
                    ' node i. The node is read through Nodes(index) rather than through the loop
                    ' variable.
                    Dim index As Integer = 0
                    For Each oTreeNodeCLA As TreeNode In _CLAPluginTreeView.Nodes
                        ' Each node's Tag must hold a Classification, otherwise CType throws
                        ' InvalidCastException and setup stops in the Catch. The slot stores the
                        ' sub-class list id looked up from that node's iClassification.
                        _aiClassificationListId(index) = Get_ClassificationListIdSubClassFromClass(_CLAPluginTreeView, CType(_CLAPluginTreeView.Nodes(index).Tag, Classification).iClassification)
                        index += 1
                    Next

                End If

            End If

            'Open size
            Size = New Size(_F_SMParent.ParentForm.ParentForm.Width - 100, _iHeightMax)
            ' The size set just above is the grandparent form's width less 100 pixels (a
            ' 1400-pixel-wide form gives 1300) by _iHeightMax. The OK button then receives the
            ' initial selection.
            Button_Ok.Select()

            ' TopMost is set before ShowDialog so the dialog stays above other windows. ShowDialog
            ' then blocks this method until the form is closed.
            Me.TopMost = True
            Me.ShowDialog()

        Catch ex As Exception
            ' The error text and stack trace are shown together in one dialog, with an empty
            ' caption and a single OK button.
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "", MessageBoxButtons.OK, MessageBoxIcon.None)

        End Try

    End Sub

End Class
