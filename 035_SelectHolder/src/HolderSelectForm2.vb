' Shows the holders stored in the Holder table as a checkable TreeView. The user can check one of
' them as the active holder for the current session, and can add, modify, delete, show archived
' holders and reorder them. Handler_F_HM wires the events before the control is created,
' Presentation_F_HM and Translate_F_HM style and label it, and LoadSelectHolder fills the tree and
' restores the checked holder from the database and the session id kept in XmlDocReference.
' Checking or unchecking a node runs TV_H_AfterCheck and then Checked_Enable, which binds or frees
' the holder, reloads the holder-dependent lists and notifies the SelectHolder plugin.
' HolderSetting carries the active holder shared with the rest of the program,
' HolderVariable.bGlobalInProgress is raised around programmatic checks so AfterCheck does
' nothing, and query results pass through oDataSetMain as named tables.
Imports GesFineBdd
Imports GesFineBdd.BddMod
Imports GesFineClass

Imports System.IO
Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.Globalization

Public Class HolderSelectForm2

#Region " Event "
   ''' <summary>
   ''' Sub delegates over Presentation_F_HM and Translate_F_HM, each taking the form to act on;
   ''' because they are Subs, the Boolean result of the bound function is dropped when called
   ''' through them, so a styling or translation failure is not visible to the caller.
   ''' </summary>
   Public Delegate Sub Presentation_F_HMDelegateHandler(ByVal oF_HM As HolderSelectForm2)
   Public Presentation_F_HMDelegate As New Presentation_F_HMDelegateHandler(AddressOf Presentation_F_HM)

   Public Delegate Sub Translate_F_HMDelegateHandler(ByVal oF_HM As HolderSelectForm2)
   Public Translate_F_HMDelegate As New Translate_F_HMDelegateHandler(AddressOf Translate_F_HM)

#End Region

#Region " Constructeur "
   Public Sub New()

      ' Cet appel est requis par le concepteur.
      InitializeComponent()

   End Sub
#End Region

#Region " Handler "
   ''' <summary>
   ''' Attaches every UI event handler of this panel; it has to run before the control is shown,
   ''' since the Created check below turns any later call into a no-op.
   ''' </summary>
   Public Sub Handler_F_HM()
      Try
         ' Once the control exists the call returns at once; two calls before creation would still
         ' attach each handler twice and make every event run twice.
         If Me.Created Then Exit Sub

         AddHandler Me.TV_H.AfterCheck, AddressOf Me.TV_H_AfterCheck
         AddHandler Me.TV_H.AfterSelect, AddressOf Me.TV_H_AfterSelect
         AddHandler Me.TV_H.NodeMouseDoubleClick, AddressOf Me.TV_H_NodeMouseDoubleClick
         AddHandler Me.TV_H.NodeMouseClick, AddressOf Me.TV_H_NodeMouseClick

         AddHandler Me.L_H.Click, AddressOf Me.L_H_Click
         AddHandler Me.L_Check.Click, AddressOf Me.L_Check_Click

         AddHandler Me.Split_SelectHolder.Panel1.Click, AddressOf Me.Split_SelectHolder_Panel1_Click

         'Button  --------------------------------------------------------------------------------
         AddHandler Me.Btn_H_Add.Click, AddressOf Me.Btn_H_Add_Click
         AddHandler Me.Btn_H_Modify.Click, AddressOf Me.Btn_H_Modify_Click
         AddHandler Me.Btn_H_Up.Click, AddressOf Me.Btn_H_Up_Click
         AddHandler Me.Btn_H_Down.Click, AddressOf Me.Btn_H_Down_Click
         AddHandler Me.Tool_H.MouseHover, AddressOf Me.Tool_H_MouseHover

         'ContextMenu --------------------------------------------------------------------------------
         AddHandler Me.TSMI_H_First.Click, AddressOf Me.TSMI_H_First_Click
         AddHandler Me.TSMI_H_Up.Click, AddressOf Me.TSMI_H_Up_Click
         AddHandler Me.TSMI_H_Down.Click, AddressOf Me.TSMI_H_Down_Click
         AddHandler Me.TSMI_H_Last.Click, AddressOf Me.TSMI_H_Last_Click
         AddHandler Me.TSMI_H_Add.Click, AddressOf Me.TSMI_H_Add_Click
         AddHandler Me.TSMI_H_Delete.Click, AddressOf Me.TSMI_H_Delete_Click
         AddHandler Me.TSMI_H_Modify.Click, AddressOf Me.TSMI_H_Modify_Click
         AddHandler Me.TSMI_H_ShowArchived.Click, AddressOf Me.TSMI_H_ShowArchived_Click
         AddHandler Me.ContextMenu_H.Opening, AddressOf Me.ContextMenu_H_Opening
         AddHandler Me.ContextMenu_H.Closed, AddressOf Me.ContextMenu_H_Closed

      Catch ex As Exception
         ' Wiring stops at the failing AddHandler, so the handlers after it stay unattached.
         oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "SelectHolder", MessageBoxButtons.OK, MessageBoxIcon.None)
      End Try
   End Sub
#End Region

#Region " Translate "
   ''' <summary>
   ''' Sets every caption from the oRM resource strings; one key can feed a button and its
   ''' context-menu twin, such as Add for Btn_H_Add and TSMI_H_Add. Returns False on any failure,
   ''' leaving the captions set before it in place.
   ''' </summary>
   Public Function Translate_F_HM(ByVal oF_HM As HolderSelectForm2) As Boolean
      Try
         'Button ------------------------------------------------------------------------------------
         oF_HM.L_H.Text = oRM.GetString("Holder")
         oF_HM.Btn_H_Add.Text = oRM.GetString("Add")
         oF_HM.Btn_H_Modify.Text = oRM.GetString("Modify")
         oF_HM.Btn_H_Up.Text = oRM.GetString("Up")
         oF_HM.Btn_H_Down.Text = oRM.GetString("Down")

         'TSMI ------------------------------------------------------------------------------------
         oF_HM.TSMI_H_Modify.Text = oRM.GetString("Modify")
         oF_HM.TSMI_H_ShowArchived.Text = oRM.GetString("ShowArchivedBookmark")
         oF_HM.TSMI_H_First.Text = oRM.GetString("First")
         oF_HM.TSMI_H_Up.Text = oRM.GetString("Up")
         oF_HM.TSMI_H_Down.Text = oRM.GetString("Down")
         oF_HM.TSMI_H_Last.Text = oRM.GetString("Last")
         oF_HM.TSMI_H_Add.Text = oRM.GetString("Add")
         oF_HM.TSMI_H_Delete.Text = oRM.GetString("Delete")

         ' L_Check is only touched once the handle exists. An iIdHolder of 0 in the tag returned
         ' for the checked node counts as no active holder and shows the NoHolder text; with a
         ' holder checked, the name written by LoadSelectHolder or Checked_Enable stays.
         If oF_HM.IsHandleCreated Then
            Dim oHolderSelected As Holder = CType(Get_TagCheckedFromTreeview(oF_HM.TV_H), Holder)
            If oHolderSelected.iIdHolder = 0 Then
               ' The width limit is the room to the right of the title label: with Panel1 300 wide
               ' and L_H 80 wide at X 10, L_Check may take 300 - 80 - 10 = 210 pixels. Every
               ' resize of L_Check in this class uses the same expression.
               Set_SizeControlFromText(Me.L_Check, oRM.GetString("NoHolder"), True, False, Me.Split_SelectHolder.Panel1.Width - Me.L_H.Width - Me.L_H.Location.X)
            End If
         End If

         Return True
      Catch ex As Exception
         Return False
      End Try
   End Function
#End Region

#Region " Besoin Spécifique "
   ''' <summary>
   ''' Applies fonts, images and colours to the passed form; it returns False at the first failure
   ''' and skips the remaining steps, so a partly styled form is possible.
   ''' </summary>
   Public Function Presentation_F_HM(ByVal oF_HM As HolderSelectForm2) As Boolean
      Try
         oF_HM.Font = oFontMain

         'Icon -------------------------------------------------------------------------------------
         Set_ScalePanel(oF_HM, oF_HM.Controls, CType(oF_HM.ParentForm.Parent, TableLayoutPanel))

         ' The tree and the active-holder label reuse the main font's family and size, with Bold
         ' added to its existing style rather than replacing it.
         oF_HM.TV_H.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
         oF_HM.L_Check.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))

         ' ImageList_h has to contain the four holder image keys used by LoadSelectHolder and
         ' TV_H_AfterSelect, because node images are set by key.
         oF_HM.TV_H.ImageList = oIcon.ImageList_h
         ' StateImageList supplies the images drawn for the checked and unchecked state of each
         ' node.
         oF_HM.TV_H.StateImageList = oIcon.ImageList_status

         oF_HM.Btn_H_Add.Image = oIcon.ImageList_generic.Images("Add_16x16.ico")
         oF_HM.Btn_H_Modify.Image = oIcon.ImageList_generic.Images("FileOption_16x16.ico")
         oF_HM.Btn_H_Up.Image = oIcon.ImageList_nav.Images("ArrowUp_16x16.ico")
         oF_HM.Btn_H_Down.Image = oIcon.ImageList_nav.Images("ArrowDown_16x16.ico")

         oF_HM.TSMI_H_Add.Image = oIcon.ImageList_generic.Images("Add_16x16.ico")
         oF_HM.TSMI_H_Delete.Image = oIcon.ImageList_generic.Images("Delete_16x16.ico")
         oF_HM.TSMI_H_Modify.Image = oIcon.ImageList_generic.Images("FileOption_16x16.ico")
         oF_HM.TSMI_H_First.Image = oIcon.ImageList_nav.Images("ArrowFirst_16x16.ico")
         oF_HM.TSMI_H_Up.Image = oIcon.ImageList_nav.Images("ArrowUp_16x16.ico")
         oF_HM.TSMI_H_Down.Image = oIcon.ImageList_nav.Images("ArrowDown_16x16.ico")
         oF_HM.TSMI_H_Last.Image = oIcon.ImageList_nav.Images("ArrowLast_16x16.ico")

         'Color ------------------------------------------------------------------------------------
         Color_PluginSelect(oF_HM.Split_SelectHolder, GesFineColor.ColorBackHolder)

         oF_HM.TV_H.BackColor = GesFineColor.ColorBack
         oF_HM.L_H.ForeColor = GesFineColor.ColorTextTitle
         oF_HM.TV_H.ForeColor = GesFineColor.ColorText
         oF_HM.L_Check.ForeColor = GesFineColor.ColorTextTitleSelect

         Return True
      Catch ex As Exception
         Return False
      End Try
   End Function

   ''' <summary>
   ''' Lets outside code run the private LoadSelectHolder, for example through Control.Invoke,
   ''' without exposing the method itself.
   ''' </summary>
   Public Delegate Sub LoadSelectHolderDelegateHandler()
   Public LoadSelectHolderDelegate As New LoadSelectHolderDelegateHandler(AddressOf LoadSelectHolder)

   ''' <summary>
   ''' Rebuilds TV_H from the Holder table in SortOrder order. On a run with bUseSecureCryptage
   ''' False it first re-encrypts the stored names. Each visible holder becomes a root node keyed by
   ''' its NameCrypted with a Holder value in Tag, and the holder bound to this session is checked
   ''' again without running Checked_Enable. It ends by refreshing the plugin tables and telling the
   ''' SelectHolder plugin the active holder id.
   ''' </summary>
   Private Sub LoadSelectHolder()

      Dim bEnableHolder As Boolean
      Dim stPrimaryKeyValue As String
      Dim oRowHolder As DataRow
      Dim IdPossessor As Integer
      Dim oStringFunction1 As EncryptData
      Dim oStringFunction2 As EncryptData
      Dim oStringFunction3 As EncryptData
      Dim stPasswordStart, stPasswordCrypted_Source, stPasswordCrypted_Destination, stNameCrypted As String
      Dim oStringFunction4 As EncryptData
      Dim stNameCrypted_Supp As String
      Dim oRowHolder_Supp As DataRow
      Dim stQuery_Supp, stSQLWhere_Supp As String
      Dim oHolderDef As Holder
      Dim bNameDecrypted As Boolean
      Dim oStringFunction5 As EncryptData
      Dim oException1 As Exception
      Dim stTagSearch As String

      Try
         '------------------------------------------------------------------------------------------------------
         'Object : Load holder in Treeview
         '------------------------------------------------------------------------------------------------------
         stPrimaryKeyValue = "SELECT * FROM Holder Order by SortOrder"
         ' Loads the rows into oDataSetMain as the table Holder; Tables.Remove("Holder") after the
         ' loop throws if that table is missing.
         LoadTableBddInTableDts("Holder", stPrimaryKeyValue, oConnection, oDataSetMain, Nothing)

         ' Migration of stored encryption: each holder with a password gets its password and name
         ' re-encrypted, and each of its relationships gets a new NameCrypted. All UPDATE
         ' statements are gathered in stQuery_Supp and run as one batch, and the table is then
         ' re-read so the tree uses the new values. Holders without a password are left untouched.
         If bUseSecureCryptage = False Then
            'Crypt again the name of each holder and of its relationships with the secure password
            stQuery_Supp = String.Empty

            For Each oRowHolder In oDataSetMain.Tables("Holder").Rows
               If oRowHolder("PasswordCrypted").ToString <> String.Empty Then
                  IdPossessor = CInt(oRowHolder("IdHolder"))
                  ' The stored password is decrypted first; the name is then decrypted with an
                  ' EncryptData built on the stored PasswordCrypted, which is why this has to
                  ' happen before the row is updated.
                  oStringFunction1 = New EncryptData(Get_StringId(0, Integer.MaxValue), Get_StringId(0, Integer.MaxValue))
                  stPasswordStart = oStringFunction1.DecryptData(oRowHolder("PasswordCrypted").ToString)

                  oStringFunction2 = New EncryptData(Get_StringId(0, Integer.MaxValue), oRowHolder("PasswordCrypted").ToString)
                  stPasswordCrypted_Source = oStringFunction2.DecryptData(oRowHolder("NameCrypted").ToString)

                  ' stPasswordCrypted_Destination becomes the new PasswordCrypted and also keys
                  ' the new name encryption, so both values are written together in the same
                  ' UPDATE.
                  stPasswordCrypted_Destination = Get_EncryptPassword(stPasswordStart)
                  oStringFunction3 = New EncryptData(Get_StringId(0, Integer.MaxValue), stPasswordCrypted_Destination)
                  stNameCrypted = oStringFunction3.EncryptData(stPasswordCrypted_Source)

                  stQuery_Supp = stQuery_Supp & Environment.NewLine & _
                                 "UPDATE Holder SET NameCrypted = '" & stNameCrypted & _
                                 "', PasswordCrypted = '" & stPasswordCrypted_Destination & _
                                 "' WHERE IdHolder = '" & IdPossessor & "'"

                  ' Relationship rows are read per holder into a temporary HolderRelationship
                  ' table, removed after use so each holder starts without that table in
                  ' oDataSetMain.
                  stSQLWhere_Supp = "SELECT * FROM HolderRelationship WHERE IdHolder = '" & IdPossessor & "'"

                  LoadTableBddInTableDts("HolderRelationship", stSQLWhere_Supp, oConnection, oDataSetMain, Nothing)

                  For Each oRowHolder_Supp In oDataSetMain.Tables("HolderRelationship").Rows
                     ' The key joins the holder id, the first 9 characters of the new encrypted
                     ' name, the child id and the first 9 characters of the child name, and it
                     ' encrypts the fixed text CryptedElement. Substring(0, 9) throws on a value
                     ' shorter than 9 characters, which sends the whole load to the Catch before
                     ' any UPDATE runs and leaves bUseSecureCryptage False.
                     oStringFunction4 = New EncryptData(Get_StringId(0, Integer.MaxValue), IdPossessor & stNameCrypted.Substring(0, 9) & oRowHolder_Supp("IdHolderChild").ToString & oRowHolder_Supp("NameHolderChild").ToString.Substring(0, 9))
                     stNameCrypted_Supp = oStringFunction4.EncryptData("CryptedElement")
                     stQuery_Supp = stQuery_Supp & Environment.NewLine & _
                                    "UPDATE HolderRelationship SET NameCrypted = '" & stNameCrypted_Supp & _
                                    "' WHERE IdHolder = '" & IdPossessor & _
                                    "' AND IdHolderChild = '" & oRowHolder_Supp("IdHolderChild").ToString & "'"
                  Next

                  oDataSetMain.Tables.Remove("HolderRelationship")
               End If
            Next

            ' The batch runs only if at least one holder had a password; bUseSecureCryptage
            ' becomes True either way, so later calls skip the migration while it stays True.
            If stQuery_Supp <> String.Empty Then
               ExecuteSQLNonQuery(stQuery_Supp, oConnection, True, True, False, Nothing, String.Empty)

               '----------------------------------------------
               ' Re-Lecture
               LoadTableBddInTableDts("Holder", stPrimaryKeyValue, oConnection, oDataSetMain, Nothing)
            End If

            bUseSecureCryptage = True
         End If

         ' Repainting is suspended while nodes are cleared and added; the Catch also calls
         ' EndUpdate and ResumeLayout, so a failure does not leave the tree frozen.
         Me.TV_H.SuspendLayout()
         Me.TV_H.BeginUpdate()
         Me.TV_H.Nodes.Clear()
         ' Only the first qualifying holder is restored as checked, because once bEnableHolder is
         ' True any later match is skipped.
         bEnableHolder = False '.. Bool to check if one holder is enable
         For Each oRowHolder In oDataSetMain.Tables("Holder").Rows
            ' oHolderDef is filled field by field without New, which works only when Holder is a
            ' value type, so each node's Tag stores its own copy; stNameDecrypted is set on both
            ' decrypt outcomes, so no name carries over from the previous row.
            oHolderDef.iIdHolder = CInt(oRowHolder("IdHolder"))
            oHolderDef.stNameCrypted = oRowHolder("NameCrypted").ToString
            oHolderDef.stPassCrypted = oRowHolder("PasswordCrypted").ToString
            oHolderDef.bArchived = CBool(oRowHolder("Archived"))

            ' Archived holders are skipped unless DisplayArchivedHolder is on.
            If HolderSetting.DisplayArchivedHolder OrElse (HolderSetting.DisplayArchivedHolder = False AndAlso oHolderDef.bArchived = False) Then
               'To know if enter correct password
               bNameDecrypted = False
               ' A name that fails to decrypt with its own password gives one
               ' PBConnectionHolderNeedReset message per holder and no node, so that holder can be
               ' neither seen nor checked here.
               Try
                  oStringFunction5 = New EncryptData(Get_StringId(0, Integer.MaxValue), oHolderDef.stPassCrypted)
                  oHolderDef.stNameDecrypted = oStringFunction5.DecryptData(oHolderDef.stNameCrypted)
                  bNameDecrypted = True
               Catch oException1
                  oHolderDef.stNameDecrypted = String.Empty
                  oMsg.ShowDialog(oRM.GetString("PBConnectionHolderNeedReset"), oRM.GetString("Holder"), MessageBoxButtons.OK, MessageBoxIcon.Error)
               End Try

               If bNameDecrypted Then
                  'Add Node with Fill
                  If oHolderDef.bArchived Then
                     If oHolderDef.stPassCrypted <> String.Empty Then
                        ' NameCrypted is the node key that Nodes.Item, Checked_Enable and
                        ' TSMI_H_ShowArchived_Click use to find the node again, so it has to be
                        ' unique per holder; Item returns the first node whose key matches. The
                        ' image key encodes archived (HolderA) and password-protected (Locked)
                        ' state.
                        Me.TV_H.Nodes.Add(oHolderDef.stNameCrypted, oHolderDef.stNameDecrypted, "HolderA_Locked_16x16.ico")
                     Else
                        Me.TV_H.Nodes.Add(oHolderDef.stNameCrypted, oHolderDef.stNameDecrypted, "HolderA_16x16.ico")
                     End If
                  Else
                     If oHolderDef.stPassCrypted <> String.Empty Then
                        Me.TV_H.Nodes.Add(oHolderDef.stNameCrypted, oHolderDef.stNameDecrypted, "Holder_Locked_16x16.ico")
                     Else
                        Me.TV_H.Nodes.Add(oHolderDef.stNameCrypted, oHolderDef.stNameDecrypted, "Holder_16x16.ico")
                     End If
                  End If

                  Me.TV_H.Nodes.Item(oHolderDef.stNameCrypted).Tag = oHolderDef

                  'To check
                  If CInt(oRowHolder("IdSessionLoginNotify")) = GetXml_KeyInteger(XmlDocReference, "IdSessionNotify", String.Empty) Then
                     ' A holder is restored as checked when its IdSessionLoginNotify equals this
                     ' session's id and it is either the stored default holder, or the program is
                     ' loading and no default is stored yet. Example: at startup with
                     ' HolderDefaultCrypted empty, the first row in SortOrder bound to this
                     ' session wins.
                     If HolderSetting.HolderDefaultCrypted = oHolderDef.stNameCrypted OrElse (bLoadingGesFine AndAlso HolderSetting.HolderDefaultCrypted = String.Empty) Then
                        If bEnableHolder = False Then
                           bEnableHolder = True
                           HolderSetting.IdHolderDefault = oHolderDef.iIdHolder
                           HolderSetting.HolderDefaultCrypted = oHolderDef.stNameCrypted
                           If oHolderDef.stPassCrypted <> String.Empty Then
                              HolderSetting.PasswordDefaultCrypted = oHolderDef.stPassCrypted
                           Else
                              HolderSetting.PasswordDefaultCrypted = String.Empty
                           End If

                           ' Writes back the session id just read, so the stored value stays the
                           ' same.
                           SetXml_IdSessionNotify(GetXml_KeyInteger(XmlDocReference, "IdSessionNotify", String.Empty))
                           'Select
                           HolderVariable.bGlobalInProgress = True
                           Me.TV_H.Nodes.Item(oHolderDef.stNameCrypted).Checked = True
                           HolderVariable.bGlobalInProgress = False
                           Me.TV_H.Nodes.Item(oHolderDef.stNameCrypted).ForeColor = GesFineColor.ColorTextSelect
                           Me.TV_H.SelectedNode = Me.TV_H.Nodes.Item(oHolderDef.stNameCrypted)
                           Set_SizeControlFromText(Me.L_Check, oHolderDef.stNameDecrypted, True, False, Me.Split_SelectHolder.Panel1.Width - Me.L_H.Width - Me.L_H.Location.X)
                           ' Continue For skips the reset below, which would otherwise undo the
                           ' holder just restored.
                           Continue For
                        End If
                     End If
                  End If

                  ' Any other visible row bound to this session, such as a second one or one that
                  ' is not the default, triggers Reset_DefaultHolder. That clears HolderSetting,
                  ' unbinds every row of this session in the database and unchecks all nodes. It
                  ' also writes 0 as the session id, and the id is read again for each row, so the
                  ' rows that follow are compared against whatever XmlDocReference then holds.
                  If CInt(oRowHolder("IdSessionLoginNotify")) = GetXml_KeyInteger(XmlDocReference, "IdSessionNotify", String.Empty) Then
                     'Reset login/password default
                     Reset_DefaultHolder()
                  End If
               End If
            End If
         Next

         ' The rows are no longer needed, since every node keeps its own Holder value in Tag.
         oDataSetMain.Tables.Remove("Holder")

         ' With no holder restored, the settings and the stored session id are cleared; unlike
         ' Reset_DefaultHolder, no database row is updated here.
         If bEnableHolder = False Then
            HolderSetting.IdHolderDefault = 0
            HolderSetting.HolderDefaultCrypted = String.Empty
            HolderSetting.PasswordDefaultCrypted = String.Empty
            SetXml_IdSessionNotify(0)
            Set_SizeControlFromText(Me.L_Check, oRM.GetString("NoHolder"), True, False, Me.Split_SelectHolder.Panel1.Width - Me.L_H.Width - Me.L_H.Location.X)
         End If

         'Display/Select  a node-----------------------
         If Me.TV_H.SelectedNode Is Nothing Then
            ' Falls back to the first node when nothing was restored, and an empty tree keeps no
            ' selection; a restored node is only scrolled into view.
            If Me.TV_H.Nodes.Count > 0 Then
               Me.TV_H.SelectedNode = Me.TV_H.Nodes.Item(0)
            End If
         Else
            Me.TV_H.SelectedNode.EnsureVisible()
         End If

         Me.TV_H.EndUpdate()
         Me.TV_H.ResumeLayout()

         ' The SelectHolder plugin is then told the active holder id, 0 meaning none, and asked
         ' for its current tag, which is passed back to SelectPlugin; Checked_Enable ends with the
         ' same calls.
         Update_PluginTables("PropertySelectHolder", False, MultiOrSingleMode.Multi)

         Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, "SelectHolder.dll"), "SelectHolder.SelectHolderPlugin", "CheckChange", New Object() {HolderSetting.IdHolderDefault, Nothing})

         ' ToString throws if GetTagCheck returns Nothing, which ends in the Catch.
         stTagSearch = Run_FunctionStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, "SelectHolder.dll"), "PluginMain", "GetTagCheck", Nothing).ToString
         Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, "SelectHolder.dll"), "SelectHolder.SelectHolderPlugin", "SelectPlugin", New Object() {stTagSearch, False})

      Catch ex As Exception
         HolderVariable.bGlobalInProgress = False
         Me.TV_H.EndUpdate()
         Me.TV_H.ResumeLayout()
         oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "SelectHolder", MessageBoxButtons.OK, MessageBoxIcon.None)
      End Try
   End Sub

   ''' <summary>
   ''' Clears the active holder everywhere: HolderSetting, the Holder rows bound to this session,
   ''' the stored session id, the tree checks and the L_Check label. LoadSelectHolder calls it, and
   ''' so does Checked_Enable on an uncheck, on a refused takeover and in its Catch.
   ''' </summary>
   Public Sub Reset_DefaultHolder()
      Dim stQuery As String

      Try
         '------------------------------------------------------------------------------------------------------
         'Object : Reset_DefaultHolder
         '------------------------------------------------------------------------------------------------------
         HolderSetting.IdHolderDefault = 0
         HolderSetting.HolderDefaultCrypted = String.Empty
         HolderSetting.PasswordDefaultCrypted = String.Empty

         'Mettre le login à deconnecter
         'Update Database
         stQuery = "UPDATE Holder SET IdSessionLoginNotify = 0 WHERE IdSessionLoginNotify = '" & GetXml_KeyInteger(XmlDocReference, "IdSessionNotify", String.Empty) & "'"
         ' The UPDATE text is built from the session id before SetXml_IdSessionNotify(0) runs; in
         ' the reverse order the WHERE clause would match rows bound to 0 instead of this
         ' session's rows.
         ExecuteSQLNonQuery(stQuery, oConnection, True, True, True, Nothing, String.Empty)
         'Update instance variable
         SetXml_IdSessionNotify(0)
         Treeview_CheckUnCheck(False, Me.TV_H, True, GesFineColor.ColorText, HolderVariable.bGlobalInProgress, 0)
         Set_SizeControlFromText(Me.L_Check, oRM.GetString("NoHolder"), True, False, Me.Split_SelectHolder.Panel1.Width - Me.L_H.Width - Me.L_H.Location.X)

      Catch ex As Exception
         oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "SelectHolder", MessageBoxButtons.OK, MessageBoxIcon.None)
      End Try
   End Sub
#End Region

#Region " Users Event "

#Region " Event Individual Holder "
   ''' <summary>
   ''' Every check change not made under bGlobalInProgress goes to Checked_Enable, whether the node
   ''' was checked or unchecked. A change made by a double-click, marked DoubleClic by
   ''' TV_H_NodeMouseDoubleClick, starts no tempo thread; any other change marks CheckClick and
   ''' starts it.
   ''' </summary>
   Private Sub TV_H_AfterCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs)
      Try
         If HolderVariable.bGlobalInProgress Then Exit Sub

         Me.Checked_Enable(e.Node)

         'Here because Check management is managing on AfterCheck()
         If HolderSetting.eInCheck <> CheckStatus.DoubleClic Then
            HolderSetting.eInCheck = CheckStatus.CheckClick
            SelectStartTempoThread(HolderSetting.eInCheck)
         End If
      Catch ex As Exception
         oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "SelectHolder", MessageBoxButtons.OK, MessageBoxIcon.None)
      End Try
   End Sub

   ''' <summary>
   ''' Sets the selected-state icon to the same key LoadSelectHolder chose for the node image, so a
   ''' selected node keeps its archived and locked look.
   ''' </summary>
   Private Sub TV_H_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs)
      Dim oTagSelected As Holder

      Try
         oTagSelected = CType(e.Node.Tag, Holder)

         If oTagSelected.bArchived Then
            If oTagSelected.stPassCrypted = String.Empty Then
               e.Node.SelectedImageKey = "HolderA_16x16.ico"
            Else
               e.Node.SelectedImageKey = "HolderA_Locked_16x16.ico"
            End If
         Else
            If oTagSelected.stPassCrypted = String.Empty Then
               e.Node.SelectedImageKey = "Holder_16x16.ico"
            Else
               e.Node.SelectedImageKey = "Holder_Locked_16x16.ico"
            End If
         End If

      Catch ex As Exception
         oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "SelectHolder", MessageBoxButtons.OK, MessageBoxIcon.None)
      End Try
   End Sub

   ''' <summary>
   ''' Toggles the node's check on a double-click only while eInCheck is NoCheckClick. Example: if a
   ''' first click has already toggled the box and set CheckClick through AfterCheck, a double-click
   ''' while that is still set leaves the check alone instead of flipping it back. Unless an
   ''' exception occurs, eInCheck ends as NoCheckClick.
   ''' </summary>
   Private Sub TV_H_NodeMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs)
      Try
         If HolderSetting.eInCheck = CheckStatus.NoCheckClick Then
            HolderSetting.eInCheck = CheckStatus.DoubleClic
            If e.Node.Checked Then
               e.Node.Checked = False
            Else
               e.Node.Checked = True
            End If
         End If

         HolderSetting.eInCheck = CheckStatus.NoCheckClick
      Catch ex As Exception
         oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "SelectHolder", MessageBoxButtons.OK, MessageBoxIcon.None)
      End Try
   End Sub

   ''' <summary>
   ''' A right click moves the selection to the clicked node first, because every context-menu
   ''' action works on TV_H.SelectedNode.
   ''' </summary>
   Private Sub TV_H_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs)
      Try
         If e.Button = MouseButtons.Right Then
            'Contextual --------------------------------------------------------------------------------------------------------------------
            Me.TV_H.SelectedNode = e.Node
         End If
      Catch ex As Exception
         oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "SelectHolder", MessageBoxButtons.OK, MessageBoxIcon.None)
      End Try
   End Sub

#End Region

   ''' <summary>
   ''' Clicks on the title, on the active-holder label or on the panel background all expand the
   ''' SelectHolder plugin panel.
   ''' </summary>
   Private Sub L_H_Click(ByVal sender As Object, ByVal e As System.EventArgs)
      Expand_PluginSelect("SelectHolder", True)
   End Sub

   Private Sub L_Check_Click(ByVal sender As Object, ByVal e As System.EventArgs)
      Expand_PluginSelect("SelectHolder", True)
   End Sub

   Private Sub Split_SelectHolder_Panel1_Click(ByVal sender As Object, ByVal e As System.EventArgs)
      Expand_PluginSelect("SelectHolder", True)
   End Sub

   ''' <summary>
   ''' Refreshed on each opening, so the Show archived item's image and check state match
   ''' DisplayArchivedHolder at that moment.
   ''' </summary>
   Private Sub ContextMenu_H_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
      Try
         'Change behaviour Display Archived Holder button
         If HolderSetting.DisplayArchivedHolder Then
            TSMI_H_ShowArchived.Image = oIcon.ImageList_generic.Images("Archived_16x16.ico")
            TSMI_H_ShowArchived.CheckState = CheckState.Checked
         Else
            TSMI_H_ShowArchived.Image = Nothing
            TSMI_H_ShowArchived.CheckState = CheckState.Unchecked
         End If

      Catch ex As Exception
         oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "SelectHolder", MessageBoxButtons.OK, MessageBoxIcon.None)
      End Try
   End Sub

   Private Sub ContextMenu_H_Closed(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripDropDownClosedEventArgs)
      System.Windows.Forms.Application.DoEvents()
   End Sub

#End Region

#Region " Function/Sub handle User Actions "

   ''' <summary>
   ''' Applies a check change of oNode. Checking binds the holder to this session in the database,
   ''' asks for its password when needed, takes it over from another session after confirmation,
   ''' reloads the holder-dependent lists and opens the holder's default bookmark. Unchecking goes
   ''' through Reset_DefaultHolder, and both paths end by reselecting the node and notifying the
   ''' SelectHolder plugin.
   ''' </summary>
   Private Sub Checked_Enable(ByVal oNode As TreeNode)
      Dim stTagSearch As String
      Dim iIdSession, iIdSessionHolder As Integer
      Dim stPasswordCrypted As String
      Dim oTagSelected As Holder
      Dim stQuery As String
      Dim bRefresh As Boolean
      Dim bResult As Boolean
      Dim stQuerySession As String
      Dim oOpenOpTemp As Bookmark 'Index where begin default operation temp
      Dim oParams As Object()
      Dim bSwitchInProgress As Boolean = False

      Try
         ' ModifySaveAllowed and SaveTreeview of the plugin run first, on both check and uncheck,
         ' before any holder state changes.
         Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, "SelectHolder.dll"), "SelectHolder.SelectHolderPlugin", "ModifySaveAllowed", New Object() {oRM.GetString("CheckHolder"), True})
         Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, "SelectHolder.dll"), "SelectHolder.SelectHolderPlugin", "SaveTreeview", Nothing)

         If oNode.Checked Then
            'Holder enable
            HolderSetting.TimerSessionEnable = False
            ' The session timer stays off during the switch; bSwitchInProgress tells the Catch to
            ' reset the holder and turn the timer back on if anything fails before the switch
            ' completes.
            bSwitchInProgress = True

            iIdSession = GetXml_KeyInteger(XmlDocReference, "IdSessionNotify", String.Empty)
            'Update Database
            stQuery = "UPDATE Holder SET IdSessionLoginNotify = 0 WHERE IdSessionLoginNotify = '" & iIdSession & "'"
            ' Unbinds whichever holder this session held before, then unchecks every other node
            ' and colours the new one.
            ExecuteSQLNonQuery(stQuery, oConnection, True, True, True, Nothing, String.Empty)
            'Update instance variable
            Treeview_NoCheckAllExceptOne(Me.TV_H, oNode, True, GesFineColor.ColorTextSelect, HolderVariable.bGlobalInProgress, 0)

            ' Keeps the previous active password to decide below whether the user has to type the
            ' new holder's password.
            stPasswordCrypted = HolderSetting.PasswordDefaultCrypted

            'Put default login/password volatiles on Bddvariables-------------------------------------
            HolderSetting.HolderDefaultCrypted = oNode.Name
            oTagSelected = CType(oNode.Tag, Holder)
            HolderSetting.IdHolderDefault = oTagSelected.iIdHolder
            HolderSetting.PasswordDefaultCrypted = oTagSelected.stPassCrypted

            SetXml_IdSessionNotify(iIdSession)

            'Find the session which uses the selected holder
            stQuery = "SELECT * FROM Holder WHERE IdHolder = '" & oTagSelected.iIdHolder & "'"
            LoadTableBddInTableDts("HolderSelected", stQuery, oConnection, oDataSetMain, Nothing)
            ' Reads the session the new holder is bound to, 0 meaning free; Rows(0) throws if the
            ' holder row no longer exists, which lands in the Catch and resets the holder.
            iIdSessionHolder = CInt(oDataSetMain.Tables("HolderSelected").Rows(0).Item("IdSessionLoginNotify"))
            oDataSetMain.Tables.Remove("HolderSelected")

            'If New password validate
            If HolderSetting.PasswordDefaultCrypted <> String.Empty AndAlso HolderSetting.PasswordDefaultCrypted <> stPasswordCrypted Then
               ' A prompt appears only when the new holder has a password different from the
               ' previous active one. Example: moving from a holder without password (previous
               ' value empty) to a locked one prompts; moving between two holders with the same
               ' stored password does not.
               oParams = New Object() {LoginType.SelectedPassword, Me.Handle}
               Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, "SelectHolder.dll"), "SelectHolder.SelectHolderPlugin", "GetLoginFromUser", oParams)
               System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
               Application.DoEvents()
            End If

            'Set Visual Setting
            If HolderSetting.HolderDefaultCrypted <> String.Empty Then
               ' HolderDefaultCrypted was set to oNode.Name above, so it is empty here only if the
               ' node key is empty or GetLoginFromUser cleared it; that case unchecks everything
               ' and shows NoHolder.
               stQuery = "UPDATE Holder SET IdSessionLoginNotify = '" & iIdSession & "' WHERE NameCrypted = '" & HolderSetting.HolderDefaultCrypted & "';"

               ' The holder is bound at once when no session holds it or this session already
               ' does; otherwise the other session's row decides below.
               If iIdSessionHolder = 0 OrElse iIdSessionHolder = iIdSession Then
                  'connection
                  ExecuteSQLNonQuery(stQuery, oConnection, True, True, True, Nothing, String.Empty)

                  ' CanConnect of the Accountant plugin gives the bRefresh flag passed to the list
                  ' loaders, and every list is reloaded for the new IdHolderDefault.
                  bRefresh = CBool(Run_FunctionStaticFromPlugin(Path.Combine(Path.Combine(My.Application.Info.DirectoryPath, "Accountant"), "Accountant.dll"), "PluginMain", "CanConnect", Nothing))

                  Get_ThirdPartyList(bRefresh, HolderSetting.IdHolderDefault)
                  Get_AddressList(HolderSetting.IdHolderDefault)
                  Get_TC_ChequeNoteList(bRefresh, HolderSetting.IdHolderDefault)
                  Get_TCP_NoteList(bRefresh, HolderSetting.IdHolderDefault)
                  Get_TSO_NoteList(bRefresh, HolderSetting.IdHolderDefault)
                  UpdateTransactionPeriodic(iIdSession, HolderSetting.IdHolderDefault, CultureInfo.CurrentCulture, bLoadingGesFine)
                  UpdatePaidAccount(iIdSession, HolderSetting.IdHolderDefault, CultureInfo.CurrentCulture, bLoadingGesFine, False)
                  ' The schedule is built up to one minute before the next midnight: with Today at
                  ' 00:00, AddDays(1) gives the next 00:00 and AddMinutes(-1) gives 23:59 today.
                  SecurityTSBuild(iIdSession, HolderSetting.IdHolderDefault, "Security", "TransactionSchedule", System.DateTime.Today.AddDays(1).AddMinutes(-1), True, False, True, Nothing, True, Nothing, True)

                  Set_SizeControlFromText(Me.L_Check, oTagSelected.stNameDecrypted, True, False, Me.Split_SelectHolder.Panel1.Width - Me.L_H.Width - Me.L_H.Location.X)
               Else
                  ' The holder is bound to another session. If that Session row still exists the
                  ' user confirms the takeover, with No as default button; if the row is gone the
                  ' takeover goes ahead without asking.
                  stQuerySession = "SELECT * FROM Session WHERE IdSession = '" & iIdSessionHolder & "'"
                  LoadTableBddInTableDts("Session", stQuerySession, oConnection, oDataSetMain, Nothing)
                  bResult = False
                  If oDataSetMain.Tables.Item("Session").Rows.Count > 0 Then
                     If oMsg.ShowDialog(oRM.GetString("QuestionUnselectHolder"), oRM.GetString("Holder"), _
                                        MessageBoxButtons.YesNo, MessageBoxIcon.Warning, _
                                        MessageBoxDefaultButton.Button2) = DialogResult.Yes Then

                        bResult = True
                        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                        Application.DoEvents()
                     End If
                  Else
                     bResult = True
                  End If

                  oDataSetMain.Tables.Remove("Session")

                  If bResult Then
                     ExecuteSQLNonQuery(stQuery, oConnection, True, True, True, Nothing, String.Empty)

                     'Run plugin
                     bRefresh = CBool(Run_FunctionStaticFromPlugin(Path.Combine(Path.Combine(My.Application.Info.DirectoryPath, "Accountant"), "Accountant.dll"), "PluginMain", "CanConnect", Nothing))

                     Get_ThirdPartyList(bRefresh, HolderSetting.IdHolderDefault)
                     Get_AddressList(HolderSetting.IdHolderDefault)
                     Get_TC_ChequeNoteList(bRefresh, HolderSetting.IdHolderDefault)
                     Get_TCP_NoteList(bRefresh, HolderSetting.IdHolderDefault)
                     Get_TSO_NoteList(bRefresh, HolderSetting.IdHolderDefault)
                     UpdateTransactionPeriodic(iIdSession, HolderSetting.IdHolderDefault, CultureInfo.CurrentCulture, bLoadingGesFine)
                     UpdatePaidAccount(iIdSession, HolderSetting.IdHolderDefault, CultureInfo.CurrentCulture, bLoadingGesFine, False)
                     SecurityTSBuild(iIdSession, HolderSetting.IdHolderDefault, "Security", "TransactionSchedule", System.DateTime.Today.AddDays(1).AddMinutes(-1), True, False, True, Nothing, True, Nothing, True)

                     Set_SizeControlFromText(Me.L_Check, oTagSelected.stNameDecrypted, True, False, Me.Split_SelectHolder.Panel1.Width - Me.L_H.Width - Me.L_H.Location.X)
                  Else
                     ' Declining the takeover clears the active holder, so nothing stays checked.
                     Reset_DefaultHolder()
                  End If
               End If
            Else
               Treeview_CheckUnCheck(False, Me.TV_H, True, GesFineColor.ColorText, HolderVariable.bGlobalInProgress, 0) 'No select if no default login/password
               Set_SizeControlFromText(Me.L_Check, oRM.GetString("NoHolder"), True, False, Me.Split_SelectHolder.Panel1.Width - Me.L_H.Width - Me.L_H.Location.X)
            End If

            ' Reached only without an exception; otherwise the Catch turns the timer back on.
            HolderSetting.TimerSessionEnable = True
            bSwitchInProgress = False
         Else
            Reset_DefaultHolder()
         End If

         ' With an active holder, its default bookmark, when one exists with an id above 0, opens
         ' its plugin with the stored parameters; otherwise Update_PluginData runs with
         ' RefreshType.NoRefresh.
         If HolderSetting.IdHolderDefault > 0 Then
            oOpenOpTemp = Get_BookmarkFromId(Get_BookmarkDefaultFromHolder(HolderSetting.IdHolderDefault), HolderSetting.IdHolderDefault)

            If oOpenOpTemp.iIdBookmark > 0 Then
               Select_PluginMain(oOpenOpTemp.stKeyPlugin, True, oOpenOpTemp.stParameters)
            Else
               Update_PluginData(RefreshType.NoRefresh, String.Empty)
            End If
         Else
            Update_PluginData(RefreshType.NoRefresh, String.Empty)
         End If

         ' A node that is no longer in a tree has TreeView Nothing; it is looked up again by its
         ' key, and Nodes(name) gives Nothing when that holder is no longer shown.
         If oNode.TreeView Is Nothing Then
            oNode = Me.TV_H.Nodes(oNode.Name)
         End If
         If Not oNode Is Nothing Then
            oNode.TreeView.SelectedNode = oNode
         End If

         Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, "SelectHolder.dll"), "SelectHolder.SelectHolderPlugin", "CheckChange", New Object() {HolderSetting.IdHolderDefault, Nothing})

         stTagSearch = Run_FunctionStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, "SelectHolder.dll"), "PluginMain", "GetTagCheck", Nothing).ToString
         Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, "SelectHolder.dll"), "SelectHolder.SelectHolderPlugin", "SelectPlugin", New Object() {stTagSearch, False})

      Catch ex As Exception
         ' Only a failure during a check switch resets the holder; a failure after an uncheck or
         ' after the switch completed just shows the message.
         If bSwitchInProgress Then
            Reset_DefaultHolder()
            HolderSetting.TimerSessionEnable = True
         End If
         oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "SelectHolder", MessageBoxButtons.OK, MessageBoxIcon.None)
      End Try
   End Sub
#End Region

#Region " ContextMenu User Actions "

   Private Sub Holder_Add()
      Try
         Dim oF_H_Value As New HolderSelectForm
         oF_H_Value.eFormType = FormType.Add
         oF_H_Value.oHandleParent = Me.Handle
         oF_H_Value.Add(Me)
      Catch ex As Exception
         oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "SelectHolder", MessageBoxButtons.OK, MessageBoxIcon.None)
      End Try
   End Sub

   ''' <summary>
   ''' Deletes the selected holder after Control_Holder's password check and a confirmation
   ''' defaulting to No, removing first the relationship rows where it is parent or child and then
   ''' the Holder row. The tree is then rebuilt and the lists reloaded for whatever holder is active
   ''' afterwards. Example: deleting the active holder leaves no row bound to this session, so
   ''' LoadSelectHolder sets IdHolderDefault to 0 and the lists reload for 0.
   ''' </summary>
   Private Sub Holder_Delete()
      Dim bRefresh As Boolean
      Dim oHolderSelected As Holder
      Dim stQuery, stSQLWhere As String
      Dim oParams As Object()

      Try
         ' HideSelection False keeps the selected node highlighted while the dialogs have focus;
         ' it is set back to True on both the normal and the failure path.
         Me.TV_H.HideSelection = False
         If Control_Holder() Then
            If oMsg.ShowDialog(oRM.GetString("QuestionDeleteHolder") & Environment.NewLine & _
                               String.Format(oRM.GetString("HolderToDelete"), Me.TV_H.SelectedNode.Text.ToUpper()) & Environment.NewLine & Environment.NewLine & _
                               oRM.GetString("WarningDeleteHolder"), oRM.GetString("Holder"), _
                               MessageBoxButtons.YesNo, MessageBoxIcon.Warning, _
                               MessageBoxDefaultButton.Button2) = DialogResult.Yes Then

               oParams = New Object() {oRM.GetString("CheckHolder"), True}
               Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, "SelectHolder.dll"), "SelectHolder.SelectHolderPlugin", "ModifySaveAllowed", oParams)

               oHolderSelected = CType(Me.TV_H.SelectedNode.Tag, Holder)

               'Delete the relationships of the holder
               stQuery = "SELECT * FROM HolderRelationship WHERE IdHolder = '" & oHolderSelected.iIdHolder & "' OR IdHolderChild = '" & oHolderSelected.iIdHolder & "';"
               LoadTableBddInTableDts("HolderRelationship", stQuery, oConnection, oDataSetMain, Nothing)
               ' The WHERE clause is built from the IdHolderRelationship values of the rows just
               ' loaded; an empty result means there is nothing to delete.
               stSQLWhere = Get_SQLWhereFromDataTable("IdHolderRelationship", "HolderRelationship", oDataSetMain, True)
               If stSQLWhere <> String.Empty Then
                  stQuery = "DELETE FROM HolderRelationship WHERE " & stSQLWhere & ";"
                  ExecuteSQLNonQuery(stQuery, oConnection, True, True, False, Nothing, String.Empty)
               End If

               'Delete the holder
               stQuery = "DELETE FROM Holder WHERE IdHolder = '" & oHolderSelected.iIdHolder & "'"
               ExecuteSQLNonQuery(stQuery, oConnection, True, True, False, Nothing, String.Empty)

               stQuery = "SELECT * FROM Holder"
               LoadTableBddInTableDts("Holder", stQuery, oConnection, oDataSetMain, Nothing)
               ' Set_SortDelete works on the Holder table just reloaded with the remaining rows,
               ' after the deleted row is gone.
               Set_SortDelete("SortOrder", 0, String.Empty, "Holder", "Holder", True, True)

               LoadSelectHolder()

               bRefresh = CBool(Run_FunctionStaticFromPlugin(Path.Combine(Path.Combine(My.Application.Info.DirectoryPath, "Accountant"), "Accountant.dll"), "PluginMain", "CanConnect", Nothing))
               Get_ThirdPartyList(bRefresh, HolderSetting.IdHolderDefault)
               Get_AddressList(HolderSetting.IdHolderDefault)
               Get_TC_ChequeNoteList(bRefresh, HolderSetting.IdHolderDefault)
               Get_TCP_NoteList(bRefresh, HolderSetting.IdHolderDefault)
               Get_TSO_NoteList(bRefresh, HolderSetting.IdHolderDefault)
               Update_PluginData(RefreshType.NoRefresh, String.Empty)
            End If
         End If
         Me.TV_H.HideSelection = True

      Catch ex As Exception
         Me.TV_H.HideSelection = True
         oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "SelectHolder", MessageBoxButtons.OK, MessageBoxIcon.None)
      End Try
   End Sub

   ''' <summary>
   ''' Opens HolderSelectForm in Modify mode only after Control_Holder accepts the selected holder,
   ''' then gives focus back to the parent form.
   ''' </summary>
   Private Sub Holder_Modify()
      Try
         Me.TV_H.HideSelection = False
         If Control_Holder() Then
            Dim oF_H_Value As New HolderSelectForm
            oF_H_Value.eFormType = FormType.Modify
            oF_H_Value.oHandleParent = Me.Handle
            oF_H_Value.Modify(Me)
         End If
         Me.TV_H.HideSelection = True

         'Return focus to Form
         Me.ParentForm.Select()
         Me.ParentForm.Focus()

      Catch ex As Exception
         Me.TV_H.HideSelection = True
         oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "SelectHolder", MessageBoxButtons.OK, MessageBoxIcon.None)
      End Try
   End Sub

   ''' <summary>
   ''' Moves the selected holder to the top: Set_SortFirst works on a Holder table holding every
   ''' holder, archived ones included, and the node is moved to index 0 without rebuilding the tree.
   ''' </summary>
   Private Sub Holder_First()
      Dim stQuery As String
      Dim oHolderSelected As Holder

      Try
         If Me.TV_H.SelectedNode IsNot Nothing Then
            oHolderSelected = CType(Me.TV_H.SelectedNode.Tag, Holder)

            stQuery = "SELECT * FROM Holder"
            LoadTableBddInTableDts("Holder", stQuery, oConnection, oDataSetMain, Nothing)
            Set_SortFirst(oHolderSelected.iIdHolder, "IdHolder", 0, String.Empty, "SortOrder", "Holder", "Holder", True, True)
            TreeviewMoveNode(Me.TV_H, Me.TV_H.SelectedNode, Nothing, 0)

         End If

      Catch ex As Exception
         oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "SelectHolder", MessageBoxButtons.OK, MessageBoxIcon.None)
      End Try
   End Sub

   Private Sub Holder_Up()
      Dim stQuery As String
      Dim oHolderSelected As Holder
      Dim iIndex As Integer

      Try
         If Me.TV_H.SelectedNode IsNot Nothing Then
            oHolderSelected = CType(Me.TV_H.SelectedNode.Tag, Holder)
            iIndex = Me.TV_H.SelectedNode.Index

            ' With archived holders hidden, only unarchived rows in SortOrder are loaded, so the
            ' move is computed among the holders visible in the tree; with them shown, every row
            ' is loaded.
            If Not HolderSetting.DisplayArchivedHolder Then
               stQuery = "SELECT * FROM Holder WHERE Archived = " & Get_BoolToSQL(False) & " Order by SortOrder"
            Else
               stQuery = "SELECT * FROM Holder"
            End If
            LoadTableBddInTableDts("Holder", stQuery, oConnection, oDataSetMain, Nothing)

            Set_SortUp(oHolderSelected.iIdHolder, "IdHolder", 0, String.Empty, "SortOrder", "Holder", "Holder", True, True, 0, 0)
            ' The tree index is clamped at 0: moving up the first node leaves it at index 0.
            If iIndex > 0 Then
               TreeviewMoveNode(Me.TV_H, Me.TV_H.SelectedNode, Nothing, iIndex - 1)
            Else
               TreeviewMoveNode(Me.TV_H, Me.TV_H.SelectedNode, Nothing, 0)
            End If
         End If

      Catch ex As Exception
         oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "SelectHolder", MessageBoxButtons.OK, MessageBoxIcon.None)
      End Try
   End Sub

   Private Sub Holder_Down()
      Dim stQuery As String
      Dim oHolderSelected As Holder
      Dim iIndex As Integer

      Try
         If Me.TV_H.SelectedNode IsNot Nothing Then
            oHolderSelected = CType(Me.TV_H.SelectedNode.Tag, Holder)
            iIndex = Me.TV_H.SelectedNode.Index

            If Not HolderSetting.DisplayArchivedHolder Then
               stQuery = "SELECT * FROM Holder WHERE Archived = " & Get_BoolToSQL(False) & " Order by SortOrder"
            Else
               stQuery = "SELECT * FROM Holder"
            End If
            LoadTableBddInTableDts("Holder", stQuery, oConnection, oDataSetMain, Nothing)

            Set_SortDown(oHolderSelected.iIdHolder, "IdHolder", 0, String.Empty, "SortOrder", "Holder", "Holder", True, True, 0, 0)
            ' The tree index is clamped at the last position: with 5 nodes, moving down the node
            ' at index 4 keeps it at 4.
            If iIndex < Me.TV_H.Nodes.Count - 1 Then
               TreeviewMoveNode(Me.TV_H, Me.TV_H.SelectedNode, Nothing, iIndex + 1)
            Else
               TreeviewMoveNode(Me.TV_H, Me.TV_H.SelectedNode, Nothing, Me.TV_H.Nodes.Count - 1)
            End If
         End If

      Catch ex As Exception
         oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "SelectHolder", MessageBoxButtons.OK, MessageBoxIcon.None)
      End Try
   End Sub

   ''' <summary>
   ''' Moves the selected holder to the bottom, like Holder_First: Set_SortLast sees every holder,
   ''' and the node moves to the last index without rebuilding the tree.
   ''' </summary>
   Private Sub Holder_Last()
      Dim stQuery As String
      Dim oHolderSelected As Holder

      Try
         If Me.TV_H.SelectedNode IsNot Nothing Then
            oHolderSelected = CType(Me.TV_H.SelectedNode.Tag, Holder)

            stQuery = "SELECT * FROM Holder"
            LoadTableBddInTableDts("Holder", stQuery, oConnection, oDataSetMain, Nothing)
            Set_SortLast(oHolderSelected.iIdHolder, "IdHolder", 0, String.Empty, "SortOrder", "Holder", "Holder", True, True)
            TreeviewMoveNode(Me.TV_H, Me.TV_H.SelectedNode, Nothing, Me.TV_H.Nodes.Count - 1)
         End If

      Catch ex As Exception
         oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "SelectHolder", MessageBoxButtons.OK, MessageBoxIcon.None)
      End Try
   End Sub


   ''' <summary>
   ''' Decides whether the selected holder may be modified or deleted. It returns True for the
   ''' active holder, for a holder without password, or for one whose password equals the active
   ''' one. Otherwise GetLoginFromUser prompts with ModifDeletePassword and the result is read from
   ''' PasswordSelectedCrypted, an empty value meaning refusal; no selection or any exception gives
   ''' False.
   ''' </summary>
   Private Function Control_Holder() As Boolean
      Dim oHolderSelected As Holder
      Dim oParams As Object()

      Try
         If Me.TV_H.SelectedNode IsNot Nothing Then
            If Me.TV_H.SelectedNode.Name <> HolderSetting.HolderDefaultCrypted Then
               oHolderSelected = CType(Me.TV_H.SelectedNode.Tag, Holder)

               If oHolderSelected.stPassCrypted <> String.Empty AndAlso oHolderSelected.stPassCrypted <> HolderSetting.PasswordDefaultCrypted Then
                  HolderSetting.PasswordSelectedCrypted = oHolderSelected.stPassCrypted
                  oParams = New Object() {LoginType.ModifDeletePassword, Me.Handle}
                  Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, "SelectHolder.dll"), "SelectHolder.SelectHolderPlugin", "GetLoginFromUser", oParams)
                  If HolderSetting.PasswordSelectedCrypted <> String.Empty Then
                     Return True
                  Else
                     Return False
                  End If
               Else
                  Return True
               End If
            Else
               Return True
            End If
         Else
            Return False
         End If
      Catch ex As Exception
         Return False
      End Try
   End Function
#End Region

#Region " Button User Add "
   Private Sub Btn_H_Add_Click(ByVal sender As Object, ByVal e As System.EventArgs)
      Holder_Add()
   End Sub

   Private Sub Btn_H_Modify_Click(ByVal sender As Object, ByVal e As System.EventArgs)
      Holder_Modify()
   End Sub

   Private Sub Btn_H_Up_Click(ByVal sender As Object, ByVal e As System.EventArgs)
      Holder_Up()
   End Sub

   Private Sub Btn_H_Down_Click(ByVal sender As Object, ByVal e As System.EventArgs)
      Holder_Down()
   End Sub

   ''' <summary>
   ''' Hovering over Tool_H moves focus to the tree, so keyboard input goes to the holder list.
   ''' </summary>
   Private Sub Tool_H_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs)
      Try
         Me.TV_H.Focus()
      Catch ex As Exception
         oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "SelectHolder", MessageBoxButtons.OK, MessageBoxIcon.None)
      End Try
   End Sub

#End Region

#Region " User Modification (ContextMenu) "
   Private Sub TSMI_H_First_Click(ByVal sender As Object, ByVal e As System.EventArgs)
      Holder_First()
   End Sub

   Private Sub TSMI_H_Up_Click(ByVal sender As Object, ByVal e As System.EventArgs)
      Holder_Up()
   End Sub

   Private Sub TSMI_H_Down_Click(ByVal sender As Object, ByVal e As System.EventArgs)
      Holder_Down()
   End Sub

   Private Sub TSMI_H_Last_Click(ByVal sender As Object, ByVal e As System.EventArgs)
      Holder_Last()
   End Sub

   Private Sub TSMI_H_Add_Click(ByVal sender As Object, ByVal e As System.EventArgs)
      Holder_Add()
   End Sub

   Private Sub TSMI_H_Delete_Click(ByVal sender As Object, ByVal e As System.EventArgs)
      Holder_Delete()
   End Sub

   Private Sub TSMI_H_Modify_Click(ByVal sender As Object, ByVal e As System.EventArgs)
      Holder_Modify()
   End Sub

   ''' <summary>
   ''' Toggles DisplayArchivedHolder, rebuilds the tree and reselects the previously selected holder
   ''' by its key. If that holder is now hidden, for example an archived one when archived holders
   ''' are switched off, Nodes.Item returns Nothing and the first node is selected instead.
   ''' </summary>
   Private Sub TSMI_H_ShowArchived_Click(ByVal sender As Object, ByVal e As System.EventArgs)
      Dim stHolderSelected As String

      Try
         Run_SubStaticFromPlugin(Path.Combine(My.Application.Info.DirectoryPath, "SelectHolder.dll"), "SelectHolder.SelectHolderPlugin", "ModifySaveAllowed", New Object() {oRM.GetString("CheckHolder"), True})
         If Not HolderSetting.DisplayArchivedHolder Then
            HolderSetting.DisplayArchivedHolder = True
         Else
            HolderSetting.DisplayArchivedHolder = False
         End If

         'Reload holder treeview
         stHolderSelected = String.Empty
         If Me.TV_H.Nodes.Count > 0 Then
            stHolderSelected = Me.TV_H.SelectedNode.Name
         End If

         LoadSelectHolder()

         ' This replaces the selection LoadSelectHolder made, which is the restored active holder
         ' or the first node.
         Me.TV_H.SelectedNode = Me.TV_H.Nodes.Item(stHolderSelected)
         If Me.TV_H.SelectedNode Is Nothing AndAlso Me.TV_H.Nodes.Count > 0 Then
            Me.TV_H.SelectedNode = Me.TV_H.Nodes.Item(0)
         End If

         Update_PluginData(RefreshType.NoRefresh, String.Empty)

      Catch ex As Exception
         oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "SelectHolder", MessageBoxButtons.OK, MessageBoxIcon.None)
      End Try
   End Sub

#End Region

#Region " Controls handed to the plug-in host "
   ''' <summary>
   ''' The accessors below return the panel's own control instances, not copies, so any change made
   ''' through them shows directly in this panel.
   ''' </summary>
   Public Function GetHolderTreeView() As TreeView
      Return Me.TV_H
   End Function

   Public Function GetTitleLabel() As Label
      Return Me.L_H
   End Function

   ''' <summary>
   ''' The panel has no search box; the label of the active holder is the control sized beside the
   ''' title.
   ''' </summary>
   Public Function GetSearchTextBox() As Label
      Return Me.L_Check
   End Function

   Public Function GetHolderSplitContainer() As SplitContainer
      Return Me.Split_SelectHolder
   End Function

   Public Function GetHelpProvider() As HelpProvider
      Return Me.HelpProvider
   End Function
#End Region

End Class
