' Defines a modal dialog that adds or modifies a dated value of one currency. Add and Modify are
' the entry points, and the caller must set eFormType beforehand because the texts, minimum size
' and OK behaviour all branch on it. Each entry point copies the argument into
' oCurrencyValueSelectedForm, attaches the handlers, sets the texts and scaling, and blocks in
' ShowDialog. It then copies bNeedUpdateData back into the caller's ByRef argument. In Add mode,
' OK inserts rows and keeps the dialog open; in Modify mode, OK runs one SQL update and closes.
Imports System.Globalization
Imports GesFineBdd
Imports GesFineBdd.BddMod

Public Class F_CurV

#Region " Variable, API or Type "
    Private iFormWidthMin As Integer
    Private iFormHeightMin As Integer
    Private oCurrencyValueSelectedForm As BddMod.CurrencyValue
    ''' <summary>
    ''' Becomes True after any successful insert during one Add session, and is never reset
    ''' afterwards; Form_Closed turns it into oCurrencyValueSelectedForm.bNeedUpdateData in Add mode
    ''' only.
    ''' </summary>
    Private NeedUpdateData As Boolean = False
    ''' <summary>
    ''' Handed to CloseFormTopMost in both FormClosing and FormClosed, so it must be set before the
    ''' dialog is closed.
    ''' </summary>
    Public oHandleParent As IntPtr
    Public eFormType As FormType
#End Region

#Region " Constructor "
    Public Sub New()
        ' Cet appel est requis par le concepteur.
        InitializeComponent()
    End Sub
#End Region

#Region " Procedure "
    ''' <summary>
    ''' Shows nothing when the currency id is empty. The form is made taller by LastDataSplitScale
    ''' to leave room for LastDataLabel, which shows the last value saved.
    ''' </summary>
    Public Sub Add(ByRef strCurrencyValueSelected As BddMod.CurrencyValue)
        Try
            If strCurrencyValueSelected.stIdCurrency <> String.Empty Then
                Run_SubStaticFromPlugin(IO.Path.Combine(AppHost.oGesFineObject.Info.DirectoryPath, "Alert.dll"), "Alert", "~History", oRM.GetString(strMainKey1), True)
                oCurrencyValueSelectedForm = strCurrencyValueSelected
                Configure_Form()
                Form_ConfigureText(Me, oCurrencyValueSelectedForm.stIdCurrency)
                Form_ConfigureObject(Me)

                ' For the strMainKey2 currency, the value is fixed at 1 and cannot be edited,
                ' which also passes the non-zero check in the OK handler.
                If strCurrencyValueSelected.stIdCurrency = strMainKey2 Then
                    NudValue.Value = 1
                    NudValue.Enabled = False
                End If

                ' Resizing the form moves the splitter, so its distance is saved before the resize
                ' and restored after it.
                Dim iSplitterDistance As Integer = SplitContainer.SplitterDistance
                Me.Size = New Size(iFormWidthMin, iFormHeightMin + LastDataSplitScale)
                SplitContainer.SplitterDistance = iSplitterDistance

                LastDataLabel.Height = LastDataHeightScale
                LastDataLabel.Location = New Point(LastDataLabel.Location.X, LastDataLocationScale)
                LastDataLabel.Text = oRM.GetString(strMainKey5)

                DatePicker.Select()
                Me.TopMost = True
                Me.ShowDialog()

                ' Runs only after the dialog has closed, when Form_Closed or the OK handler has
                ' already set the flag on the form's copy.
                strCurrencyValueSelected.bNeedUpdateData = oCurrencyValueSelectedForm.bNeedUpdateData
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, strMsgAll5, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    ''' <summary>
    ''' Needs both a currency id and a date other than the default Date value, because together they
    ''' identify the row that the update targets.
    ''' </summary>
    Public Sub Modify(ByRef strCurrencyValueSelected As BddMod.CurrencyValue)
        Try
            If strCurrencyValueSelected.stIdCurrency <> String.Empty AndAlso strCurrencyValueSelected.dDate <> #12:00:00 AM# Then
                Run_SubStaticFromPlugin(IO.Path.Combine(AppHost.oGesFineObject.Info.DirectoryPath, "Alert.dll"), "Alert", "~History", oRM.GetString(strMainKey1), True)
                oCurrencyValueSelectedForm = strCurrencyValueSelected
                Configure_Form()
                Form_ConfigureText(Me, oCurrencyValueSelectedForm.stIdCurrency)
                Form_ConfigureObject(Me)
                DatePicker.Value = oCurrencyValueSelectedForm.dDate
                ' The date stays locked because it is part of the update's WHERE key; changing it
                ' would target a different row.
                DatePicker.Enabled = False
                NudValue.Value = oCurrencyValueSelectedForm.dbValue
                LastDataLabel.Visible = False
                ' LastDataLabel is hidden, so no extra height is added here, unlike in Add.
                Me.Size = New Size(iFormWidthMin, iFormHeightMin)
                CancelButton.Select()
                Me.TopMost = True
                Me.ShowDialog()

                strCurrencyValueSelected.bNeedUpdateData = oCurrencyValueSelectedForm.bNeedUpdateData
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, strMsgAll5, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub Configure_Form()
        Try
            ' Handlers are attached only while Created is False, so calling Add or Modify again on
            ' an instance whose handle already exists does not attach them a second time.
            If Not Created Then
                AddHandler Load, AddressOf Form_Load
                AddHandler Shown, AddressOf Form_Shown
                AddHandler FormClosing, AddressOf Form_Closing
                AddHandler FormClosed, AddressOf Form_Closed
                AddHandler OkButton.Click, AddressOf Button_OkEnabled
                AddHandler CancelButton.Click, AddressOf Button_Cancel
                AddHandler DatePicker.KeyPress, AddressOf TextBox_KeyPress
                AddHandler NudValue.ValueChanged, AddressOf NumericUpDownValue_ValueChanged
                AddHandler NudValue.KeyPress, AddressOf NumericUpDown_KeyDecimalSeparator
                AddHandler NudValue.KeyDown, AddressOf NumericUpDown_KeyDown
                AddHandler NudValue.Enter, AddressOf NumericUpDown_Enter
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, strMsgAll5, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    ''' <summary>
    ''' Returns False on any exception, which can leave some captions set and others not. The value
    ''' label combines a resource text, spacing, the currency id passed in and a trailing colon.
    ''' </summary>
    Private Function Form_ConfigureText(xform As F_CurV, strValueTextBox As String) As Boolean
        Dim bReturn As Boolean
        Try
            Select Case xform.eFormType
                Case FormType.Add
                    xform.Text = oRM.GetString(strMainKey14)
                    xform.OkButton.Text = strSpaceFour & oRM.GetString(strMainKey7)
                    xform.CancelButton.Text = strSpaceFour & oRM.GetString(strMainKey8)
                    xform.LastLabel.Text = oRM.GetString(strMainKey6)
                Case FormType.Modify
                    xform.Text = oRM.GetString(strMainKey15)
                    xform.OkButton.Text = strSpaceFour & oRM.GetString(strMainKey18)
                    xform.CancelButton.Text = strSpaceFour & oRM.GetString(strMainKey17)
                    xform.LastLabel.Text = String.Empty
            End Select
            xform.DateLabel.Text = oRM.GetString(strMsgAll1)
            xform.ValueLabel.Text = String.Concat(oRM.GetString(strMsgAll11), SpaceEx(2), strSpaceOne, strValueTextBox, strSpaceOne & ":")
            bReturn = True
        Catch ex As Exception
            Return False
        End Try
        Return bReturn
    End Function
    ''' <summary>
    ''' Must run before Add or Modify set Me.Size, because it computes iFormWidthMin and
    ''' iFormHeightMin.
    ''' </summary>
    Private Function Form_ConfigureObject(xform As F_CurV) As Boolean
        Dim bReturn As Boolean
        Try
            xform.Icon = oIconLogoGesFine
            xform.Font = oFontMain
            Set_ScalePanel(xform, xform.Controls, Nothing)
            ' Scales the base size of 465 by 175 and writes the result into iFormWidthMin and
            ' iFormHeightMin, which are also used by Form_Load.
            Set_ScaleVariableForm(xform, 465, 175, iFormWidthMin, iFormHeightMin)
            xform.DatePicker.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            xform.NudValue.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            bReturn = True
        Catch ex As Exception
            Return False
        End Try
        Return bReturn
    End Function
#End Region

#Region " Event "
    ''' <summary>
    ''' The minimum size matches the size given by Add or Modify, including the extra
    ''' LastDataSplitScale height in Add mode, so the user cannot shrink the form below its starting
    ''' size.
    ''' </summary>
    Private Sub Form_Load(sender As Object, e As System.EventArgs)
        Try
            If eFormType = FormType.Modify Then
                Me.MinimumSize = New Size(iFormWidthMin, iFormHeightMin)
            Else
                Me.MinimumSize = New Size(iFormWidthMin, iFormHeightMin + LastDataSplitScale)
            End If
            HelpProvider.HelpNamespace = GetXml_KeyString(XmlDocReference, strXmlKeyHelpNameSpace, String.Empty)
            Run_SubStaticFromPlugin(IO.Path.Combine(AppHost.oGesFineObject.Info.DirectoryPath, "Alert.dll"), "Alert", "~Resize", True)
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, strMsgAll5, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    ''' <summary>
    ''' Add and Modify set TopMost before ShowDialog; clearing it once the form is shown brings the
    ''' dialog to the front without keeping it above other windows.
    ''' </summary>
    Private Sub Form_Shown(sender As Object, e As EventArgs)
        TopMost = False
    End Sub
    Private Sub Form_Closing(sender As Object, e As FormClosingEventArgs)
        CloseFormTopMost(sender, oHandleParent, True)
    End Sub
    ''' <summary>
    ''' Runs inside ShowDialog, so the flag set here is already in place when Add copies it back to
    ''' the caller.
    ''' </summary>
    Private Sub Form_Closed(sender As Object, e As FormClosedEventArgs)
        Try
            CloseFormTopMost(sender, oHandleParent, False)
            If eFormType = FormType.Add Then
                If NeedUpdateData Then
                    oCurrencyValueSelectedForm.bNeedUpdateData = True
                Else
                    oCurrencyValueSelectedForm.bNeedUpdateData = False
                End If
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, strMsgAll5, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub Button_OkEnabled(sender As Object, e As EventArgs)
        Try
            Run_SubStaticFromPlugin(IO.Path.Combine(AppHost.oGesFineObject.Info.DirectoryPath, "Alert.dll"), "Alert", "~History", oRM.GetString(strMainKey1), True)

            ' Rejects a default date or a zero value with a message and saves nothing.
            If DatePicker.Value = #12:00:00 AM# OrElse NudValue.Value = 0 Then
                oMsg.ShowDialog(oRM.GetString(strMainKey9), oRM.GetString(strMsgAll13), MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            Else
                Select Case eFormType
                    Case FormType.Add
                        ' .Date drops the time part so that the duplicate lookup and the stored
                        ' row use the calendar day only.
                        oCurrencyValueSelectedForm.dDate = DatePicker.Value.Date
                        oCurrencyValueSelectedForm.dbValue = NudValue.Value

                        ' Builds a filter from the currency id and the formatted date over the
                        ' in-memory table; any matching row means a value already exists for that
                        ' day, and the insert is refused.
                        Dim drrCur() As DataRow = oDataSetMain.Tables(BddMod.strMainTableCur).Select(strMainLoadCur1 & oCurrencyValueSelectedForm.stIdCurrency & strMainLoadCur2 & FormatDate_DateToBdd(oCurrencyValueSelectedForm.dDate) & strMainLoadCur3)
                        If drrCur.Length = 0 Then
                            ' An empty return from Add_CurrencyValue counts as failure: the Select
                            ' is left, no flag is set and the fields keep their values, but the
                            ' Resize call below still runs.
                            If Add_CurrencyValue(oCurrencyValueSelectedForm, True) = String.Empty Then Exit Select
                            NeedUpdateData = True
                            LastDataLabel.Text = String.Concat(oRM.GetString(strMsgAll1), strMainAdd2, DatePicker.Value.ToShortDateString, Environment.NewLine, oRM.GetString(strMsgAll11), strMainAdd2, CStr(NudValue.Value))
                            Presentation_LastDataAdd(LastDataLabel)
                            ' Moves to the next day so that consecutive daily values can be
                            ' entered without reopening the dialog; for example, after saving 10
                            ' March the picker shows 11 March. The value is cleared, except for
                            ' strMainKey2, which stays fixed at 1.
                            DatePicker.Value = DatePicker.Value.AddDays(1)
                            If oCurrencyValueSelectedForm.stIdCurrency <> strMainKey2 Then
                                NudValue.Value = 0
                                NudValue.Select()
                            Else
                                DatePicker.Select()
                            End If
                        Else
                            oMsg.ShowDialog(oRM.GetString(strMainKey12), oRM.GetString(strMsgAll13), MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                        End If
                    Case FormType.Modify
                        ' The value is formatted with InvariantCulture so the SQL always uses a
                        ' period as the decimal separator whatever the user's locale; 1,25 typed
                        ' under a French culture becomes 1.25.
                        Dim stRequest As String = strMainModCur1 & NudValue.Value.ToString(CultureInfo.InvariantCulture) & strMainModCur2 & oCurrencyValueSelectedForm.stIdCurrency & strMainLoadCur2 & FormatDate_DateToBdd(oCurrencyValueSelectedForm.dDate) & strMainModCur3
                        Dim stErrorMsg As String = String.Empty
                        ' On success the caller is flagged and the dialog closes; on failure the
                        ' error text is shown and the dialog stays open for another try.
                        If ExecuteSQLNonQuery(stRequest, oConnection, True, False, True, Nothing, stErrorMsg) = True Then
                            oCurrencyValueSelectedForm.bNeedUpdateData = True
                            Me.Close()
                        Else
                            oMsg.ShowDialog(oRM.GetString(strMsgAll16) & Environment.NewLine & Environment.NewLine & stErrorMsg, strMsgAll15, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End If

                End Select
            End If

            Run_SubStaticFromPlugin(IO.Path.Combine(AppHost.oGesFineObject.Info.DirectoryPath, "Alert.dll"), "Alert", "~Resize", True)
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, strMsgAll5, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    Private Sub Button_Cancel(sender As Object, e As EventArgs)
        Try
            Me.Close()
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, strMsgAll5, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub TextBox_KeyPress(sender As Object, e As KeyPressEventArgs)
        TB_KeyEnterToTab(e)
    End Sub
    Private Sub NumericUpDownValue_ValueChanged(sender As Object, e As EventArgs)
        ' Reformats the value on every change, using an integer read from the XML settings and the
        ' global in-progress flag.
        NUD_Format_Transaction(NudValue, GetXml_KeyInteger(XmlDocReference, strXmlKeyValueDiff, String.Empty), 0, CurrencyVariable.bGlobalInProgress)
    End Sub
    Private Sub NumericUpDown_KeyDecimalSeparator(sender As Object, e As KeyPressEventArgs)
        NUD_KeyDecimalSeparator(sender, e)
    End Sub
    Private Sub NumericUpDown_KeyDown(sender As Object, e As KeyEventArgs)
        NUD_KeyEnterToTab(e)
    End Sub
    Private Sub NumericUpDown_Enter(sender As Object, e As EventArgs)
        ' Passes FormType.Add whatever eFormType holds.
        NUD_Select(NudValue, FormType.Add)
    End Sub

#End Region

End Class
