' Loads day events into the graph form and keeps its splitter positions, in two modes chosen by
' bMainForm. The numeric up-down controls of each price category send their value changes to
' DisplayCombo. DisplayCombo loads enabled t_dayevent rows through SecurityFollowed_DisplayCombo;
' when bMainForm is True it first calls the plugin's SetComboEvent and then calls ValidateDisplay.
' The reset buttons call plugin methods by name only when bMainForm is False. When bMainForm is
' True, splitter positions are read from and written to XML settings: the first eligible
' VisibleChanged restores the saved position once, and only after that does a splitter MouseUp
' save new positions.
Imports System.IO

Imports GesFineBdd
Imports GesFineBdd.BddMod
Imports GesFineMsg
Imports GesFineIcon

Imports MainSecurityGraph.SecurityManageVariable

Partial Public Class F_SGraph
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' False until F_SGraph_VisibleChanged has applied the saved splitter position.
	''' Splitter_MouseUP saves nothing while it is False, so the stored value cannot be overwritten
	''' before it has been restored.
	''' </summary>
	Private bSplitterRestored As Boolean
	
	''' <summary>
	''' Passes the same event query five times, plus the refresh type and four show flags, to
	''' SecurityFollowed_DisplayCombo. The branch sets the query filter and where the flags come
	''' from. bDisplayDailyValueThatChage is not read here.
	''' </summary>
	Private Sub DisplayCombo(oPGraphPrice As BddMod.PGraphPrice, _
	                         bDisplayDailyValueThatChage As Boolean)
		
		' Returns at once while another step has set bGlobalInProgress, such as a programmatic
		' splitter move in Presentation_F_SGraph. This stops a redisplay from running in the
		' middle of that step.
		If bGlobalInProgress Then Exit Sub
		
		' When bMainForm is False, the rows are limited to strSecurity.iIdSecurity, and the
		' caller's category and the form's bSecurityFollowed* fields are used. The Else branch
		' takes every enabled row, always passes Gratia, and reads the four flags from the XML
		' settings.
		If bMainForm = False
		
			 ' The filter joins the id to the SQL text by string concatenation, so a different id
			 ' gives a different query text.
			 SecurityFollowed_DisplayCombo(Me, _
			" SELECT i_DayLinkEvent, i_EventType,d_Event_Date,s_Event_Desc, s_Value " & _
			" FROM t_dayevent " & _
			" WHERE i_Enable=1 " & _
			" AND i_IdSecurity=" & strSecurity.iIdSecurity, _
			" SELECT i_DayLinkEvent, i_EventType,d_Event_Date,s_Event_Desc, s_Value " & _
			" FROM t_dayevent " & _
			" WHERE i_Enable=1 " & _
			" AND i_IdSecurity=" & strSecurity.iIdSecurity, _
			" SELECT i_DayLinkEvent, i_EventType,d_Event_Date,s_Event_Desc, s_Value " & _
			" FROM t_dayevent " & _
			" WHERE i_Enable=1 " & _
			" AND i_IdSecurity=" & strSecurity.iIdSecurity, _
			" SELECT i_DayLinkEvent, i_EventType,d_Event_Date,s_Event_Desc, s_Value " & _
			" FROM t_dayevent " & _
			" WHERE i_Enable=1 " & _
			" AND i_IdSecurity=" & strSecurity.iIdSecurity, _
			" SELECT i_DayLinkEvent, i_EventType,d_Event_Date,s_Event_Desc, s_Value " & _
			" FROM t_dayevent " & _
			" WHERE i_Enable=1 " & _
			" AND i_IdSecurity=" & strSecurity.iIdSecurity, _
			RefreshType.FollowedSecurity, _
			oPGraphPrice, _
			False, _
			bSecurityFollowedShowTips, _
			bSecurityFollowedShowOperation, _
			bSecurityFollowedShowAlert, _
			bSecurityFollowedShowStep)
				
		Else
		
			' Calls SetComboEvent in the BlueBudgetGraph plugin DLL by name, passing the localized
			' string 14408 and True. This runs before the combo is filled.
			Run_SubStaticFromPlugin(Path.Combine(oPlugin.Info.DirectoryPath,sDllName_BlueBudgetGraph), _
			                        sClassName_BlueBudgetGraph, _
			                        "SetComboEvent", _
			                        {oRM.GetString("14408"),True})
		
			 ' Same five queries with no security filter, so enabled events of all securities are
			 ' loaded.
			 SecurityFollowed_DisplayCombo(Me, _
			" SELECT i_DayLinkEvent, i_EventType,d_Event_Date,s_Event_Desc, s_Value " & _
			" FROM t_dayevent " & _
			" WHERE i_Enable=1 ", _
			" SELECT i_DayLinkEvent, i_EventType,d_Event_Date,s_Event_Desc, s_Value " & _
			" FROM t_dayevent " & _
			" WHERE i_Enable=1 ", _
			" SELECT i_DayLinkEvent, i_EventType,d_Event_Date,s_Event_Desc, s_Value " & _
			" FROM t_dayevent " & _
			" WHERE i_Enable=1 ", _
			" SELECT i_DayLinkEvent, i_EventType,d_Event_Date,s_Event_Desc, s_Value " & _
			" FROM t_dayevent " & _
			" WHERE i_Enable=1 ", _
			" SELECT i_DayLinkEvent, i_EventType,d_Event_Date,s_Event_Desc, s_Value " & _
			" FROM t_dayevent " & _
			" WHERE i_Enable=1 ", _
			RefreshType.FollowedSecurity, _
			BddMod.PGraphPrice.Gratia, _
			False, _
			GetXml_KeyBoolean(XmlDocReference,sXmlKey_bSecurityFollowedShowTips,sXmlSubKey_Settings), _
			GetXml_KeyBoolean(XmlDocReference,sXmlKey_bSecurityFollowedShowOperation,sXmlSubKey_Settings), _
			GetXml_KeyBoolean(XmlDocReference,sXmlKey_bSecurityFollowedShowAlert,sXmlSubKey_Settings), _
			GetXml_KeyBoolean(XmlDocReference,sXmlKey_bSecurityFollowedShowStep,sXmlSubKey_Settings))	
			
			' Runs only on this branch, after the combo has been filled.
			ValidateDisplay()	
		End If
	End Sub

	''' <summary>
	''' Each Gratia control (quantity, rate, before) follows the same three-handler pattern.
	''' ValueChanged redraws the combo for its category, KeyDown turns Enter into a Tab, and Enter
	''' calls NUD_Select with its own TxtVariable control.
	''' </summary>
	Private Sub Nud_Gratia_Qty_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
		DisplayCombo(BddMod.PGraphPrice.Gratia,False)
	End Sub
	
	Private Sub Nud_Gratia_Qty_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
		BddMod.NUD_KeyEnterToTab( e )
	End Sub
	
	Private Sub Nud_Gratia_Qty_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs)
		NUD_Select(TxtVariable1, FormType.MainForm)
	End Sub
	
	Private Sub Nud_Gratia_Rate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
		DisplayCombo(BddMod.PGraphPrice.Gratia,False)
	End Sub
	
	Private Sub Nud_Gratia_Rate_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
		BddMod.NUD_KeyEnterToTab( e )
	End Sub
	
	Private Sub Nud_Gratia_Rate_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs)
		NUD_Select(TxtVariable2, FormType.MainForm)
	End Sub
	
	Private Sub Nud_Gratia_Before_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
		DisplayCombo(BddMod.PGraphPrice.Gratia,False)
	End Sub
	
	Private Sub Nud_Gratia_Before_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
		BddMod.NUD_KeyEnterToTab( e )
	End Sub
	
	Private Sub Nud_Gratia_Before_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs)
		NUD_Select(TxtVariable3, FormType.MainForm)
	End Sub
	
	''' <summary>
	''' The Interet controls reuse the pattern and are paired with TxtVariable4 to TxtVariable6.
	''' </summary>
	Private Sub Nud_Inte_Qty_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
		DisplayCombo(BddMod.PGraphPrice.Interet,False)
	End Sub
	
	Private Sub Nud_Inte_Qty_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
		BddMod.NUD_KeyEnterToTab( e )
	End Sub
	
	Private Sub Nud_Inte_Qty_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs)
		NUD_Select( TxtVariable4, FormType.MainForm)
	End Sub
	
	Private Sub Nud_Inte_Rate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
		DisplayCombo(BddMod.PGraphPrice.Interet,False)
	End Sub
	
	Private Sub Nud_Inte_Rate_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
		BddMod.NUD_KeyEnterToTab( e )
	End Sub
	
	Private Sub Nud_Inte_Rate_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs)
		NUD_Select( TxtVariable5, FormType.MainForm)
	End Sub
	
	Private Sub Nud_Inte_Before_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
		DisplayCombo(BddMod.PGraphPrice.Interet,False)
	End Sub
	
	Private Sub Nud_Inte_Before_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
		BddMod.NUD_KeyEnterToTab( e )
	End Sub
	
	Private Sub Nud_Inte_Before_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs)
		NUD_Select( TxtVariable6, FormType.MainForm)
	End Sub
	
	''' <summary>
	''' The Div controls are paired with TxtVariable7 to TxtVariable9.
	''' </summary>
	Private Sub Nud_Di_Qty_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
		DisplayCombo(BddMod.PGraphPrice.Div,False)
	End Sub
	
	Private Sub Nud_Di_Qty_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
		BddMod.NUD_KeyEnterToTab( e )
	End Sub
	
	Private Sub Nud_Di_Qty_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs)
		NUD_Select( TxtVariable7, FormType.MainForm)
	End Sub
	
	Private Sub Nud_Di_Rate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
		DisplayCombo(BddMod.PGraphPrice.Div,False)
	End Sub
	
	Private Sub Nud_Di_Rate_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
		BddMod.NUD_KeyEnterToTab( e )
	End Sub
	
	Private Sub Nud_Di_Rate_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs)
		NUD_Select( TxtVariable8, FormType.MainForm)
	End Sub
	
	Private Sub Nud_Di_Before_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
		DisplayCombo(BddMod.PGraphPrice.Div,False)
	End Sub
	
	Private Sub Nud_Di_Before_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
		BddMod.NUD_KeyEnterToTab( e )
	End Sub
	
	Private Sub Nud_Di_Before_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs)
		NUD_Select( TxtVariable9, FormType.MainForm)
	End Sub
	
	''' <summary>
	''' The Pump controls are paired with TxtVariable10 to TxtVariable12.
	''' </summary>
	Private Sub Nud_Pump_Qty_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
		DisplayCombo(BddMod.PGraphPrice.Pump,False)
	End Sub
	
	Private Sub Nud_Pump_Qty_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
		BddMod.NUD_KeyEnterToTab( e )
	End Sub
	
	Private Sub Nud_Pump_Qty_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs)
		NUD_Select( TxtVariable10, FormType.MainForm)
	End Sub
	
	Private Sub Nud_Pump_Rate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
		DisplayCombo(BddMod.PGraphPrice.Pump,False)
	End Sub
	
	Private Sub Nud_Pump_Rate_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
		BddMod.NUD_KeyEnterToTab( e )
	End Sub
	
	Private Sub Nud_Pump_Rate_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs)
		NUD_Select( TxtVariable11, FormType.MainForm)
	End Sub
	
	Private Sub Nud_Pump_Before_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
		DisplayCombo(BddMod.PGraphPrice.Pump,False)
	End Sub
	
	Private Sub Nud_Pump_Before_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
		BddMod.NUD_KeyEnterToTab( e )
	End Sub
	
	Private Sub Nud_Pump_Before_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs)
		NUD_Select( TxtVariable12, FormType.MainForm)
	End Sub
	
	''' <summary>
	''' The Convert controls are paired with TxtUserMax1 to TxtUserMax3 instead of TxtVariable
	''' controls.
	''' </summary>
	Private Sub Nud_Convert_Qty_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
		DisplayCombo(BddMod.PGraphPrice.Convert,False)
	End Sub
	
	Private Sub Nud_Convert_Qty_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
		BddMod.NUD_KeyEnterToTab( e )
	End Sub
	
	Private Sub Nud_Convert_Qty_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs)
		NUD_Select( TxtUserMax1, FormType.MainForm)
	End Sub
	
	Private Sub Nud_Convert_Rate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
		DisplayCombo(BddMod.PGraphPrice.Convert,False)
	End Sub
	
	Private Sub Nud_Convert_Rate_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
		BddMod.NUD_KeyEnterToTab( e )
	End Sub
	
	Private Sub Nud_Convert_Rate_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs)
		NUD_Select( TxtUserMax2, FormType.MainForm)
	End Sub
	
	Private Sub Nud_Convert_Before_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
		DisplayCombo(BddMod.PGraphPrice.Convert,False)
	End Sub
	
	Private Sub Nud_Convert_Before_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
		BddMod.NUD_KeyEnterToTab( e )
	End Sub
	
	Private Sub Nud_Convert_Before_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs)
		NUD_Select( TxtUserMax3, FormType.MainForm)
	End Sub
	
	'*******************************************
	'  FUNCTION :
	'  Reinit Value SearchLow
	'*******************************************
	Private Sub Btn_InitSearchLow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) 
		' The plugin is called only when bMainForm is False; otherwise the click does nothing. The
		' call passes the DLL path, the class name, the method name and no arguments.
		If bMainForm = False Then
			
			Run_SubStaticFromPlugin(Path.Combine(oPlugin.Info.DirectoryPath,sDllName_BlueBudgetGraph), _
			                        sClassName_BlueBudgetGraph, _
			                        "ReInitSearchLow",nothing)
			
		End If
	End Sub
	
	'*******************************************
	'  FUNCTION :
	'  Reinit Value SearchHigh
	'*******************************************
	Private Sub Btn_InitSearchHigh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) 
		If bMainForm = False Then
			
			Run_SubStaticFromPlugin(Path.Combine(oPlugin.Info.DirectoryPath,sDllName_BlueBudgetGraph), _
			                        sClassName_BlueBudgetGraph, _
			                        "ReInitSearchHigh",nothing)
		
		End If
	End Sub
	
	'*******************************************
	'  FUNCTION :
	'  Reinit Plage date
	'*******************************************	         
	Private Sub Btn_InitPeriod_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) 
		If bMainForm = False Then
			
			Run_SubStaticFromPlugin(Path.Combine(oPlugin.Info.DirectoryPath,sDllName_BlueBudgetGraph), _
			                        sClassName_BlueBudgetGraph, _
			                        "ReInitPeriodDate",nothing)
		
		End If
	End Sub
	
	''' <summary>
	''' Does nothing unless bMainForm is True. It rearranges the parent's split zones using the
	''' current without-graph and without-TS settings, then saves those settings and the splitter
	''' value.
	''' </summary>
	Private Sub PartBottomEvent(ByVal sender As Object, ByVal e As System.EventArgs) 
		If bMainForm Then
		
			Dim iDistanceSpliter As Integer
			Dim ParentForm As F_SFollow
		
			' The host form must be an F_SFollow; if it is another type, the assignment fails at
			' run time. There is no Try block here, so that exception reaches the caller.
			ParentForm = Me.ParentForm
			
			' Reads the splitter value saved by earlier calls of this method. This key is separate
			' from sXmlKey_LastIdDisplaySpliter, which Splitter_MouseUP and Presentation_F_SGraph
			' use.
			iDistanceSpliter=GetXml_KeyInteger(XmlDocReference,sXmlKey_LastIdDisplaySpliterSGraph,sXmlSubKey_Settings)
			
			' Lowers the parent's minimum panel size by the splitter width while the zones are
			' laid out. For example, a panel height of 40, a toolstrip height of 25 and a splitter
			' width of 4 give 61 here.
			ParentForm.Split_S_Followed1.Panel1MinSize = Me.SplitContLabelValeur.Panel1.Height + Me.ToolstripPrincipal.Height - Me.SplitContLabelValeur.SplitterWidth
			
			' The last two arguments are True and the shared bGlobalInProgress flag. The
			' iDistanceSpliter variable is passed in here and then saved afterwards.
			Display_Zone12(ParentForm.Split_S_Followed1, _
			                SecurityManageSetting.bDisplayWithoutGraph, _
			                SecurityManageSetting.bDisplayWithoutTS, _
			                iDistanceSpliter, _
			                True, _
			                SecurityManageVariable.bGlobalInProgress)

			' Saves both display flags so the next read of these keys gets the same layout.
			SetXml_KeyValue(sXmlKey_DisplayWithoutGraph, _
			                SecurityManageSetting.bDisplayWithoutGraph, _
			                sXmlSubKey_Settings)

			SetXml_KeyValue(sXmlKey_DisplayWithoutTS, _
			                SecurityManageSetting.bDisplayWithoutTS, _
			                sXmlSubKey_Settings)

			' Stores whatever iDistanceSpliter holds once Display_Zone12 has run, together with
			' the two display flags saved above.
			SetXml_KeyValue(sXmlKey_LastIdDisplaySpliterSGraph, _
			                iDistanceSpliter, _
			                sXmlSubKey_Settings)
			                
			' Restores the minimum size without the splitter width; with the numbers above this
			' gives 65.
			ParentForm.Split_S_Followed1.Panel1MinSize = Me.SplitContLabelValeur.Panel1.Height + Me.ToolstripPrincipal.Height
		 		                
		End If
	End Sub
	
	''' <summary>
	''' Saves the main splitter position when the user releases it, but only once the saved position
	''' has been restored and while no programmatic move is under way. Any exception is shown in a
	''' dialog and not rethrown.
	''' </summary>
	Private Sub Splitter_MouseUP(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterEventArgs)
		
		Try
			If bMainForm Then
				If bSplitterRestored AndAlso _
					bGlobalInProgress = False Then
					
					' Stores the new distance under the key that Presentation_F_SGraph reads back.
					SetXml_KeyValue(sXmlKey_LastIdDisplaySpliter,SplitContainerPrincipal.SplitterDistance,sXmlSubKey_Settings)
				
				End If
			End If
		Catch ex As Exception
			oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace,sXmlSubKey_Settings,MessageBoxButtons.OK,MessageBoxIcon.None)
		End Try
				
	End Sub
		
	''' <summary>
	''' Restores the splitter on the first visibility change that happens while bGlobalInProgress is
	''' False. After that, later visibility changes do nothing.
	''' </summary>
	Private Sub F_SGraph_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs)
		Try
			If bMainForm Then
				If bSplitterRestored = False AndAlso _
					bGlobalInProgress = False Then
					
					' The flag is set before the restore runs. If Presentation_F_SGraph fails, it
					' is not tried again, but Splitter_MouseUP can still save positions
					' afterwards.
					bSplitterRestored = True
					Presentation_F_SGraph()
				
				End If
			End If
		Catch ex As Exception
			oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace,sXmlSubKey_Settings,MessageBoxButtons.OK,MessageBoxIcon.None)
		End Try
	End Sub
	
	
	''' <summary>
	''' Applies the saved main splitter distance and limits it so that panel 2 keeps its minimum
	''' size. The limited value is written back.
	''' </summary>
	Private Sub Presentation_F_SGraph()
	
		'cette function permet de sauvegarder la position du splitter
		'et de réafficher le splitter à la bonne place
		'lors du retour après la prélecture de la BDD
		'en effet avant , le splitter était réinitialis? à chaque lancement
		'maintenant il retrouve la position sauvegardée
		
		Try
			If bMainForm Then
				' Reads the distance saved by Splitter_MouseUP or by an earlier limit in this
				' method.
				Dim iDistanceSpliter As Integer = GetXml_KeyInteger(XmlDocReference,sXmlKey_LastIdDisplaySpliter,sXmlSubKey_Settings)
			
				' Raised while the splitter is moved by code. While it is True, Splitter_MouseUP
				' does not save and DisplayCombo returns early.
				bGlobalInProgress = True
				' Example: a width of 800 and a Panel2MinSize of 100 allow up to 700. A saved
				' value of 500 is used as it is. A saved value of 750 falls to the Else branch.
				If SplitContainerPrincipal.Width - SplitContainerPrincipal.Panel2MinSize >= iDistanceSpliter Then
					SplitContainerPrincipal.SplitterDistance = iDistanceSpliter
				Else
					' The 750 case is set to 700, and 700 is saved, so the next restore uses a
					' value that already fits.
					SplitContainerPrincipal.SplitterDistance = SplitContainerPrincipal.Width - SplitContainerPrincipal.Panel2MinSize
					SetXml_KeyValue(sXmlKey_LastIdDisplaySpliter,SplitContainerPrincipal.Width - SplitContainerPrincipal.Panel2MinSize,sXmlSubKey_Settings)
				End If
				
				' Cleared on the normal path. The Catch block also clears it, so an error cannot
				' leave DisplayCombo and the splitter save blocked.
				bGlobalInProgress = False
			End If
				
		Catch ex As Exception
		
			bGlobalInProgress = False
		
			oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace,sXmlSubKey_Settings,MessageBoxButtons.OK,MessageBoxIcon.None)
		End Try
	
	End Sub

	''' <summary>
	''' These three delegate types take the form as their first argument, plus a bMainForm flag, a
	''' price category or a security id.
	''' </summary>
	Public Delegate Sub Presentation_F_SGraphDelegateHandler(oF_SGraph As F_SGraph, bMainForm As Boolean)
	Public Delegate Sub SecurityFollowed_DisplayComboDelegateHandler(oF_SGraph As F_SGraph, oPGraphPrice As BddMod.PGraphPrice)
	Public Delegate Sub Translate_F_SGraphDelegateHandler(oF_SGraph As F_SGraph, iIdSecurity As Integer, bMainForm As Boolean)

End Class
