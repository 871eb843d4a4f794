' Event handlers and helpers for the main form's history combo box, status bar labels, selector
' toolbar and selector panel, plus an error-mail upload routine. History navigation clamps the
' combo box index, and RunSelectedPlugin replays the selected ItemRegistry entry through
' BddMod.Select_PluginMain. The toolbar handlers compare each item's SelectorItem tag with the
' first "|" field of ItemRegistry.GetCurrentItem(). They then repaint item backgrounds through
' TSL_Item_Get_Image, sharing _selectedItemName and the ToolBar cursor as hover state. Every
' handler catches all exceptions and shows the message and stack trace through BddMod.oMsg instead
' of letting them reach the form.
Imports System.Security.Cryptography.X509Certificates
Imports System.Net.Security
Imports GesFineBdd

Partial Public Class F_Main
    Inherits System.Windows.Forms.Form


#Region "Attributes"

#End Region

#Region "Subs"

#Region "Subs of History"

    Private Sub SelectNextItem(ByVal sender As Object, ByVal e As System.EventArgs)

        Try

            ' Moves one entry forward but never past the last one, so with 3 entries index 2 stays
            ' at 2 and index -1 becomes 0. With an empty list the Else branch assigns -1, which
            ' clears the selection.
            If HistoryComboBox.SelectedIndex < HistoryComboBox.Items.Count - 1 Then
                HistoryComboBox.SelectedIndex = HistoryComboBox.SelectedIndex + 1
            Else
                HistoryComboBox.SelectedIndex = HistoryComboBox.Items.Count - 1
            End If

        Catch ex As System.Exception
            BddMod.oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, GesFineBdd.Ressources.Constants.APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    Private Sub SelectPreviousItem(ByVal sender As Object, ByVal e As System.EventArgs)

        Try

            ' Moves one entry back and stops at 0. An unselected index of -1 jumps to the first
            ' entry when entries exist, and an empty list is left alone.
            If HistoryComboBox.SelectedIndex > 0 Then
                HistoryComboBox.SelectedIndex = HistoryComboBox.SelectedIndex - 1
            ElseIf HistoryComboBox.Items.Count > 0 Then
                HistoryComboBox.SelectedIndex = 0
            End If

        Catch ex As System.Exception
            BddMod.oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, GesFineBdd.Ressources.Constants.APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    Private Sub RunSelectedPlugin(ByVal sender As Object, ByVal e As System.EventArgs)

        Try

            ' Runs nothing while another run is flagged in SharedContext.IsRunning or when no
            ' valid index is selected, so Items(SelectedIndex) below stays in range.
            If Not SharedContext.IsRunning AndAlso HistoryComboBox.SelectedIndex >= 0 AndAlso HistoryComboBox.SelectedIndex < HistoryComboBox.Items.Count Then

                ' The history state is set to True before the plugin call and to the selected
                ' index afterwards. The catch resets it to False, so a failed run does not leave
                ' it set.
                ItemRegistry.SetHistoryState(True)

                ' Each registry entry is expected to be a String array whose element 0 is the item
                ' to open and element 1 its parameter.
                Dim stValues As String() = CType(ItemRegistry.Items(HistoryComboBox.SelectedIndex), String())
                Dim stItem As String = stValues(0)
                Dim stParam As String = stValues(1)

                BddMod.Select_PluginMain(stItem, True, stParam)

                ItemRegistry.SetHistoryState(HistoryComboBox.SelectedIndex)
            End If

        Catch ex As System.Exception
            ItemRegistry.SetHistoryState(False)
            BddMod.oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, GesFineBdd.Ressources.Constants.APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

#End Region

#Region "Subs of StatusBar"

    Private Sub SetItemText(ByVal stItem As String, ByVal stText As String, ByVal stTextExtra As String)

        Try

            ' Skips all work while the form is being disposed or is already gone, because setting
            ' label text on a disposed form would throw.
            If Me IsNot Nothing AndAlso Not Me.Disposing AndAlso Not Me.IsDisposed Then

                StatusLabelTwo.Text = stText

                ' The third label is shown only when there is extra text, so an empty extra string
                ' hides it and clears any previous text.
                If stTextExtra <> String.Empty Then
                    StatusLabelThree.Text = stTextExtra
                    StatusLabelThree.Visible = True
                Else
                    StatusLabelThree.Text = String.Empty
                    StatusLabelThree.Visible = False
                End If

                ' Caches both texts per item key, replacing any earlier pair, so ShowItemText can
                ' restore the status bar when that item becomes active again.
                If _itemTextCache.ContainsKey(stItem) Then
                    _itemTextCache(stItem) = New String() {stText, stTextExtra}
                Else
                    _itemTextCache.Add(stItem, New String() {stText, stTextExtra})
                End If
            End If

        Catch ex As System.Exception
            BddMod.oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, GesFineBdd.Ressources.Constants.APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    Private Sub ShowItemText(ByVal stItem As String)

        Try

            ' Also requires Created, since this may run before the form's handle exists.
            If Me IsNot Nothing AndAlso Not Me.Disposing AndAlso Not Me.IsDisposed AndAlso Me.Created Then

                ' A cached pair restores label two and label three. An unknown item clears both
                ' labels rather than leaving the previous item's text.
                If _itemTextCache.ContainsKey(stItem) Then
                    Dim stTexts As String() = CType(_itemTextCache(stItem), String())
                    StatusLabelTwo.Text = stTexts(0)
                    StatusLabelThree.Text = stTexts(1)
                Else
                    StatusLabelTwo.Text = String.Empty
                    StatusLabelThree.Text = String.Empty
                End If

                ' Visibility follows the restored text, which matches the rule SetItemText uses.
                If StatusLabelThree.Text <> String.Empty Then
                    StatusLabelThree.Visible = True
                Else
                    StatusLabelThree.Visible = False
                End If
            End If

        Catch ex As System.Exception
            BddMod.oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, GesFineBdd.Ressources.Constants.APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

#End Region

#Region "Subs of ""Contact""-Menu"

    Private Sub OnToolStripItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs)

        Dim oTSI As System.Windows.Forms.ToolStripItem
        Dim stItem As String
        Dim oSI As GesFineBdd.BddMod.SelectorItem
        Dim oTSI_Current As System.Windows.Forms.ToolStripItem
        Dim oSI_Current As GesFineBdd.BddMod.SelectorItem

        Try

            oTSI = e.ClickedItem

            ' The toolbar label is not a selectable item, so clicks on it are ignored.
            If oTSI IsNot ToolBarLabel Then

                oSI = oTSI.Tag

                ' The current item string may carry extra fields after a "|". Only the first field
                ' is compared with the item key.
                stItem = ItemRegistry.GetCurrentItem().Split("|"c).GetValue(0).ToString

                ' Grouping headers and the already active item trigger no repaint or plugin
                ' switch.
                If oSI.bGrouping = False AndAlso stItem <> oSI.stItem Then

                    For Each oTSI_Current In ToolBar.Items

                        oSI_Current = oTSI_Current.Tag

                        ' Repaints every non-grouping entry, drawing the clicked one as selected
                        ' and all others as unselected. The clicked item's name is stored in
                        ' _selectedItemName, so the mouse-enter handler no longer treats it as a
                        ' hover target.
                        If oSI_Current.bGrouping = False AndAlso oTSI_Current IsNot ToolBarLabel Then
                            If oTSI_Current IsNot oTSI Then
                                TSL_Item_Get_Image(oTSI_Current, False, False, oSI_Current.oBackColor1, oSI_Current.oBackColor2)
                            Else
                                TSL_Item_Get_Image(oTSI_Current, False, True, oSI_Current.oBackColor1, oSI_Current.oBackColor2)
                                _selectedItemName = oTSI_Current.Name
                            End If
                        End If

                    Next

                    ' Resets the hand cursor set on hover, because the item under the mouse is now
                    ' the selected one.
                    ToolBar.Cursor = Cursors.Default

                    ' The False flag and Nothing parameter differ from the history replay, which
                    ' passes True and the stored parameter.
                    BddMod.Select_PluginMain(oSI.stItem, False, Nothing)
                End If
            End If

        Catch ex As System.Exception
            BddMod.oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, GesFineBdd.Ressources.Constants.APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    Private Sub HighlightCurrentItem(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim i, j As Integer
        Dim oTSI, oTSI_Current As System.Windows.Forms.ToolStripItem
        Dim bSelected As Boolean
        Dim oSI_Current As GesFineBdd.BddMod.SelectorItem

        Try

            With ToolBar.Items
                ' IndexOfKey finds the toolbar item whose Name equals the current item key and
                ' returns -1 when none matches, so nothing is repainted in that case.
                j = .IndexOfKey(ItemRegistry.GetCurrentItem().Split("|"c).GetValue(0).ToString)
            End With

            If j > -1 AndAlso j < ToolBar.Items.Count Then

                oTSI = ToolBar.Items.Item(j)

                ' Walks from the last item down to index 1, so index 0 is never repainted. Each
                ' visited item is drawn selected only when it is the current one.
                i = ToolBar.Items.Count - 1

                While i >= 1

                    oTSI_Current = ToolBar.Items.Item(i)
                    oSI_Current = oTSI_Current.Tag


                    If oTSI_Current Is oTSI Then


                        bSelected = True
                    Else

                        bSelected = False
                    End If

                    TSL_Item_Get_Image(oTSI_Current, oSI_Current.bGrouping, bSelected, oSI_Current.oBackColor1, oSI_Current.oBackColor2)

                    ' In a normal window the loop stops after the first item that is not on the
                    ' overflow. For example, with 6 items where 4 and 5 overflow, items 5, 4 and 3
                    ' are repainted. When the window is not normal, the walk continues down to
                    ' index 1.
                    If oTSI_Current.IsOnOverflow = False AndAlso WindowState = System.Windows.Forms.FormWindowState.Normal Then
                        Exit While
                    End If

                    i -= 1
                End While

            End If

        Catch ex As System.Exception
            BddMod.oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, GesFineBdd.Ressources.Constants.APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

#End Region

#Region "Subs of Selector"

    Private Sub ShowSelectorPanel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        Try

            ' Moves focus to the layout panel before the selector form opens.
            SelectLayoutPanel.Select()

            ' A form that already exists is only repositioned and reshown when it is hidden, and
            ' it returns to its first tab. A visible form is left untouched. A form not yet
            ' created is positioned first and then shown.
            If SharedContext.SelectorForm.Created Then
                If Not SharedContext.SelectorForm.Visible Then
                    ' PointToScreen(0,0) gives the content panel's top-left corner in screen
                    ' coordinates, so the selector overlays the panel with the same height.
                    SharedContext.SelectorForm.Location = ContentPanel.PointToScreen(New System.Drawing.Point(0, 0))
                    SharedContext.SelectorForm.Height = ContentPanel.Height
                    SharedContext.SelectorForm.Visible = True
                    SharedContext.SelectorForm.SelectorTabs.SelectedIndex = 0
                End If
            Else
                SharedContext.SelectorForm.Location = ContentPanel.PointToScreen(New System.Drawing.Point(0, 0))
                SharedContext.SelectorForm.Height = ContentPanel.Height
                SharedContext.SelectorForm.Show()
            End If

        Catch ex As System.Exception
            BddMod.oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, GesFineBdd.Ressources.Constants.APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

#End Region

#Region "Subs of RibbonItem-TSL_Selector"

    Private Sub OnItemMouseEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        Dim oTSI As System.Windows.Forms.ToolStripItem
        Dim stItem As String
        Dim oSI As GesFineBdd.BddMod.SelectorItem

        Try

            oTSI = sender
            oSI = oTSI.Tag

            stItem = ItemRegistry.GetCurrentItem().Split("|"c).GetValue(0).ToString

            ' Hover highlighting applies only to non-grouping items that are neither current nor
            ' the last clicked. The cursor check makes a repeated enter while the hand cursor is
            ' already shown skip the redraw.
            If stItem <> oSI.stItem AndAlso _selectedItemName <> oSI.stItem AndAlso ToolBar.Cursor <> Cursors.Hand AndAlso oSI.bGrouping = False Then
                ToolBar.Cursor = Cursors.Hand

                ' The hover look reuses the selected rendering.
                TSL_Item_Get_Image(oTSI, False, True, oSI.oBackColor1, oSI.oBackColor2)
            End If

        Catch ex As System.Exception
            BddMod.oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, GesFineBdd.Ressources.Constants.APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    Private Sub OnItemMouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim oTSI As System.Windows.Forms.ToolStripItem
        Dim oSI As GesFineBdd.BddMod.SelectorItem

        Try

            oTSI = sender
            oSI = oTSI.Tag

            ' Acts only when hover state was entered, as shown by the non-default cursor, so
            ' leaving an item that was never highlighted does nothing.
            If ToolBar.Cursor <> Cursors.Default Then
                ToolBar.Cursor = Cursors.Default

                ' The current item keeps its selected look. Other non-grouping items go back to
                ' the unselected rendering.
                If ItemRegistry.GetCurrentItem().Split("|"c).GetValue(0).ToString <> oSI.stItem AndAlso oSI.bGrouping = False Then

                    TSL_Item_Get_Image(oTSI, False, False, oSI.oBackColor1, oSI.oBackColor2)
                End If
            End If

        Catch ex As System.Exception
            BddMod.oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, GesFineBdd.Ressources.Constants.APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

#End Region

#Region "Helpers"

    Public Sub TSL_Item_Get_Image(ByVal oToolStripItem As System.Windows.Forms.ToolStripItem, ByVal bGrouping As Boolean, ByVal bSelected As Boolean, ByVal oBackColor1 As Drawing.Color, ByVal oBackColor2 As Drawing.Color)

        Dim oBrushDefault, oBrushCurrent As System.Drawing.Brush

        Dim oColorTxT As System.Drawing.Color

        Dim oBMp As System.Drawing.Bitmap
        Dim oGrph As System.Drawing.Graphics
        Dim oRCT_Step1 As System.Drawing.Rectangle

        Dim oBMP_OverFlow As System.Drawing.Bitmap
        Dim oGrph_OverFlow As System.Drawing.Graphics
        Dim oRCT_StepOverFlow As System.Drawing.Rectangle

        Dim oOldImage As System.Drawing.Image

        Try

            ' Grouping items use the dark background for both border and inner brush. Selectable
            ' items use the bookmark color outside, plus either a selected-color ring or the
            ' shared Silver brush.
            If bGrouping Then
                oBrushDefault = New Drawing.SolidBrush(GesFineBdd.GesFineColor.ColorBackDark)
                oBrushCurrent = New Drawing.SolidBrush(GesFineBdd.GesFineColor.ColorBackDark)
                oColorTxT = GesFineBdd.GesFineColor.ColorTextTitleSelect
            Else
                oBrushDefault = New Drawing.SolidBrush(GesFineBdd.GesFineColor.ColorBackBookmark)

                If bSelected Then
                    oBrushCurrent = New Drawing.SolidBrush(GesFineBdd.GesFineColor.ColorTextTitleSelect)
                    oColorTxT = GesFineBdd.GesFineColor.ColorTextTitleSelect

                Else
                    oBrushCurrent = System.Drawing.Brushes.Silver
                    oColorTxT = GesFineBdd.GesFineColor.ColorTextTitle

                End If
            End If

            If oToolStripItem.IsOnOverflow = False Then

                ' For an item shown on the toolbar, a bitmap the size of the item is drawn in
                ' three layers: the default brush over the content rectangle, the current brush
                ' inset by 2 pixels, and a horizontal gradient from oBackColor1 to oBackColor2
                ' inset by 3. For an 80x24 item that gives (2,2,76,20) and (3,3,74,18), leaving a
                ' one-pixel ring of the current brush around the gradient.
                oBMp = New Drawing.Bitmap(oToolStripItem.Width, oToolStripItem.Height, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
                oGrph = Drawing.Graphics.FromImage(oBMp)

                oGrph.FillRectangle(oBrushDefault, oToolStripItem.ContentRectangle)
                oGrph.FillRectangle(oBrushCurrent, New Drawing.Rectangle(2, 2, oToolStripItem.Width - 4, oToolStripItem.Height - 4))

                oRCT_Step1 = New Drawing.Rectangle(3, 3, oToolStripItem.Width - 6, oToolStripItem.Height - 6)

                Using oBrushGradient As New Drawing.Drawing2D.LinearGradientBrush(oRCT_Step1, oBackColor1, oBackColor2, Drawing.Drawing2D.LinearGradientMode.Horizontal)
                    oGrph.FillRectangle(oBrushGradient, oRCT_Step1)
                End Using

                oGrph.Dispose()

                ' The previous background image is disposed only after the new one is assigned,
                ' and never when it is the same object. This releases the old bitmap's GDI memory
                ' on each repaint.
                oOldImage = oToolStripItem.BackgroundImage
                oToolStripItem.BackgroundImage = oBMp
                If oOldImage IsNot Nothing AndAlso oOldImage IsNot oBMp Then oOldImage.Dispose()

            Else
                ' Items moved to the overflow menu get a fixed 20x20 gradient swatch without
                ' border layers, whatever the item's size.
                oBMP_OverFlow = New Drawing.Bitmap(20, 20, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
                oGrph_OverFlow = Drawing.Graphics.FromImage(oBMP_OverFlow)

                oRCT_StepOverFlow = New Drawing.Rectangle(0, 0, 20, 20)

                Using oBrushGradientOverFlow As New Drawing.Drawing2D.LinearGradientBrush(oRCT_StepOverFlow, oBackColor1, oBackColor2, Drawing.Drawing2D.LinearGradientMode.Horizontal)
                    oGrph_OverFlow.FillRectangle(oBrushGradientOverFlow, oRCT_StepOverFlow)
                End Using

                oGrph_OverFlow.Dispose()

                oOldImage = oToolStripItem.BackgroundImage
                oToolStripItem.BackgroundImage = oBMP_OverFlow
                If oOldImage IsNot Nothing AndAlso oOldImage IsNot oBMP_OverFlow Then oOldImage.Dispose()

            End If

            oBrushDefault.Dispose()
            ' Brushes.Silver is a shared system brush and must not be disposed. Every other brush
            ' here was created in this call and is released.
            If oBrushCurrent IsNot System.Drawing.Brushes.Silver Then oBrushCurrent.Dispose()

            oToolStripItem.ForeColor = oColorTxT

        Catch ex As System.Exception
            BddMod.oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, GesFineBdd.Ressources.Constants.APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

#End Region

#End Region

#Region "Functions"

#Region "SendMailError"

    Private Sub UploadAndShowResult(ByVal pSender As Object, ByVal pE As System.EventArgs)

        Dim stMailServer, stMailServer_Port As String
        Dim oResult As Object
        Dim stValues As String()
        Dim oWC As System.Net.WebClient
        Dim stMail_From As String
        Dim stBodyMail As String
        Dim oBA_Request, oBA_Response As Byte()
        Dim stResult As String


        Try

            stMailServer = String.Empty
            stMailServer_Port = String.Empty

            ' Asks the mail plugin for the mail server settings. The result is expected to be a
            ' String array holding the server in element 0 and the port in element 1. A plugin
            ' failure or a wrong shape ends in the outer catch.
            oResult = BddMod.Run_FunctionStaticFromPlugin(System.IO.Path.Combine(My.Application.Info.DirectoryPath, BddMod.Constants.PLUG_MAIL_SEND_WS), BddMod.Constants.PLUG_MAIL_SEND_WS_CLASS, BddMod.Constants.PLUG_MAIL_SEND_WS_FUNCTION_GET_MAILSERVER, Nothing)

            stValues = CType(oResult, String())

            stMailServer = stValues(0)
            stMailServer_Port = stValues(1)

            oWC = New System.Net.WebClient()

            ' The WebClient is configured by BddMod before the content-type header is added. The
            ' POST target is the URL stored under KEY_API_URL_MAIL in the XML reference document,
            ' with an empty string as the default.
            BddMod.Set_WebClientConfig(oWC)

            oWC.Headers.Add(BddMod.Constants.HEADER_CONTENT_TYPE, BddMod.Constants.HEADER_CONTENT_TYPE_VALUE)

            stResult = String.Empty

            stBodyMail = BddMod.GesFineMsg.MSG_ERROR_PREFIXAPENDTOSUBJECT + Environment.NewLine + Environment.NewLine + String.Empty + Environment.NewLine + Environment.NewLine + BddMod.GesFineMsg.MSG_ERROR_SEND_MAIL

            Try


                ' The request body joins the server-name key, server, port key and port into one
                ' string. It is sent as bytes in Encoding.Default, and the reply is decoded with
                ' the same encoding.
                stMail_From = BddMod.Constants.PARAMS_KEY_SERVER_NAME + stMailServer + BddMod.Constants.PARAMS_KEY_SERVER_PORT + stMailServer_Port


                oBA_Request = System.Text.Encoding.Default.GetBytes(stMail_From)

                oBA_Response = oWC.UploadData(BddMod.GetXml_KeyString(BddMod.XmlDocReference, BddMod.Constants.KEY_API_URL_MAIL, String.Empty), BddMod.Constants.METHOD_POST, oBA_Request)

                stResult = System.Text.Encoding.Default.GetString(oBA_Response)

                ' String.Format fills the message constants with server, port and the response
                ' text. The inner catch uses the same format with the exception message and an
                ' Error icon, so upload failures get this dialog instead of the stack-trace one.
                BddMod.oMsg.ShowDialog(String.Format(stBodyMail, stMailServer, stMailServer_Port, stResult), BddMod.GesFineMsg.MSG_ERROR_SEND_MAIL_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Information)

            Catch ex As Exception
                BddMod.oMsg.ShowDialog(String.Format(stBodyMail, stMailServer, stMailServer_Port, ex.Message), BddMod.GesFineMsg.MSG_ERROR_SEND_MAIL_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try


            oWC.Dispose()

        Catch ex As System.Exception
            BddMod.oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, GesFineBdd.Ressources.Constants.APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub


    ''' <summary>
    ''' Certificate validation callback that returns True only when the SSL policy reports no
    ''' errors. Any name mismatch, unavailable certificate or chain error makes it return False.
    ''' </summary>
    Private Shared Function AcceptAnyCertificate(ByVal pSender As Object, ByVal pCertificate As X509Certificate, ByVal pChain As X509Chain, ByVal pErrors As SslPolicyErrors) As Boolean

        Return pErrors = SslPolicyErrors.None

    End Function

#End Region


#End Region

End Class
