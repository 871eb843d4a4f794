Imports System.Windows
Imports System.Windows.Forms
Imports PluginUIInterface
Imports GesFineBdd.Bddmod

''' <summary>
''' Plugin entry object the host loads: a borderless, non-top-level form that hosts one F_StateC and
''' forwards the IPlugin calls to it.
''' </summary>
Public Class PluginClass
    Implements IPlugin

    'This Class implements the interface "IPlugin"


#Region "Declaration"

    Private oF_StateC As F_StateC

#End Region

#Region "Defined and Used in the module, and Are not Required by the Package MainForm"

    ''' <summary>
    ''' Builds the child form once and checks the stored setting first. The Xml value is created
    ''' when missing and forced back into the range 0 to 1, with 0 as the fallback.
    ''' </summary>
    Private Sub Initialialise_PluginFormChild()
        Dim iValueIniSearchSource As Integer

        'PensezBête set the indication PathString for recovering the XmlElement of Reference
        Dim stPathXmlSearch As String = GesFineBdd.BddMod.Get_PathXmlSearch()
        ' The path template is filled with the same two values later used to read and write the
        ' setting, so this checks exactly that key.
        Dim oXmlNodeTemp As System.Xml.XmlNode = GesFineBdd.BddMod.XmlDocReference.SelectSingleNode(System.String.Format(stPathXmlSearch, f.ao(1253947591), f.ao(1253947778)))

        ' Writing 0 here ensures the integer read below finds a node.
        If oXmlNodeTemp Is Nothing Then
            GesFineBdd.BddMod.SetXml_KeyValue(f.ao(1253947778), 0, f.ao(1253947591))
        End If

        oF_StateC = New F_StateC
        Me.SuspendLayout()
        ' A form cannot be added to Controls while it is top-level. Adding it would throw, so this
        ' must come before Controls.Add.
        oF_StateC.TopLevel = False
        oF_StateC.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        Me.Controls.Add(oF_StateC)
        oF_StateC.Dock = DockStyle.Fill
        Me.ResumeLayout(False)

        ' Any value outside 0 to 1, for example 2 or -1, is rewritten as 0.
        iValueIniSearchSource = GesFineBdd.BddMod.GetXml_KeyInteger(GesFineBdd.BddMod.XmlDocReference, f.ao(1253947778), f.ao(1253947591))
        If iValueIniSearchSource > 1 OrElse iValueIniSearchSource < 0 Then
            GesFineBdd.BddMod.SetXml_KeyValue(f.ao(1253947778), 0, f.ao(1253947591))
        End If

        ' Handlers are wired before the texts and presentation are applied, which both work on the
        ' form already docked in this container.
        oF_StateC.Handler_F_StateC()
        oF_StateC.Translate_F_StateC(oF_StateC)
        oF_StateC.Presentation_F_StateC(oF_StateC)

        oF_StateC.HelpProvider.HelpNamespace = GesFineBdd.BddMod.GetXml_KeyString(GesFineBdd.BddMod.XmlDocReference, f.ao(1253945709), String.Empty)

        ' A child form with TopLevel False stays hidden until it is shown explicitly.
        oF_StateC.Show()

        ' Clears this form's own chrome and top-level state so the host can embed it as a control.
        FormBorderStyle = Windows.Forms.FormBorderStyle.None
        ControlBox = False
        ShowInTaskbar = False
        TopLevel = False
        Visible = True
    End Sub

#End Region

#Region "IPlugin Members"

    ''' <summary>
    ''' Implements IPlugin.ReturnPlugin. Returns an instance of the MainForm in the package MainForm
    ''' </summary>
    ''' <returns>Form</returns>
    ''' <remarks></remarks>
    Public Function ReturnPlugin() As Form Implements IPlugin.ReturnPlugin
        ' Builds the child only on the first call. Later calls return the same instance and keep
        ' its state.
        If oF_StateC Is Nothing Then
            Initialialise_PluginFormChild()
        End If

        Return Me
    End Function

    ''' <summary>
    ''' Reloads the parameters, then the main data. The order lets the main load use the refreshed
    ''' parameters.
    ''' </summary>
    Public Sub LoadDataAll(ByVal oRefreshType As Integer) Implements IPlugin.LoadDataAll
        If oF_StateC IsNot Nothing Then
            ' Invoke needs a created handle and throws on a disposed control. A call made before
            ' the form is shown or after it closes does nothing.
            If oF_StateC.IsHandleCreated() = True AndAlso oF_StateC.Disposing = False AndAlso oF_StateC.IsDisposed = False Then
                ' Invoke runs the delegate on the form's UI thread and waits, so the host may call
                ' from another thread.
                oF_StateC.Invoke(oF_StateC.LoadParameterDelegate)
                oF_StateC.Invoke(oF_StateC.LoadMainDelegate, CType(oRefreshType, GesFineBdd.BddMod.RefreshType))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same as LoadDataAll but without reloading the parameters.
    ''' </summary>
    Public Sub LoadData1(ByVal oRefreshType As Integer) Implements IPlugin.LoadData1
        If oF_StateC IsNot Nothing Then
            If oF_StateC.IsHandleCreated() = True AndAlso oF_StateC.Disposing = False AndAlso oF_StateC.IsDisposed = False Then
                oF_StateC.Invoke(oF_StateC.LoadMainDelegate, CType(oRefreshType, GesFineBdd.BddMod.RefreshType))
            End If
        End If
    End Sub

    Public Sub LoadData2(ByVal oRefreshType As Integer) Implements IPlugin.LoadData2
        If oF_StateC IsNot Nothing Then
            If oF_StateC.IsHandleCreated() = True AndAlso oF_StateC.Disposing = False AndAlso oF_StateC.IsDisposed = False Then
                oF_StateC.Invoke(oF_StateC.LoadParameterDelegate)
                oF_StateC.Invoke(oF_StateC.LoadMainDelegate, CType(oRefreshType, GesFineBdd.BddMod.RefreshType))
            End If
        End If
    End Sub

    Public Sub LoadDataNo(ByVal oRefreshType As Integer) Implements IPlugin.LoadDataNo

    End Sub

    ''' <summary>
    ''' Reapplies texts first, then presentation, on the UI thread.
    ''' </summary>
    Public Sub ReloadUserInterface() Implements IPlugin.ReloadUserInterface
        If oF_StateC IsNot Nothing Then
            If oF_StateC.IsHandleCreated() = True AndAlso oF_StateC.Disposing = False AndAlso oF_StateC.IsDisposed = False Then
                oF_StateC.Invoke(oF_StateC.Translate_F_StateCDelegate, oF_StateC)
                oF_StateC.Invoke(oF_StateC.Presentation_F_StateCDelegate, oF_StateC)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Different judgement tightened with the plugin, the names displayed of the choice "This Day" Day can have,
    ''' ex : "Today", "This day", "Aujourd'hui", "Ce jour"...
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ReloadDateToday() Implements IPlugin.ReloadDateToday
        ' Resets both reference dates to today's date, with no time part.
        If oF_StateC IsNot Nothing Then
            If oF_StateC.IsHandleCreated() = True AndAlso oF_StateC.Disposing = False AndAlso oF_StateC.IsDisposed = False Then
                oF_StateC.DateRef1Picker.Value() = System.DateTime.Today
                oF_StateC.DateRef2Picker.Value() = System.DateTime.Today
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reset the datas the Plugin except the Current boolean reset ben public module variable.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ResetData() Implements IPlugin.ResetData
    End Sub

    ''' <summary>
    ''' get the optional parameters, on the parametres and verify the parameters elements are correctly writtens, then applique them
    ''' The application is contrary that Presentation_Form(), percuted by the values.
    ''' </summary>
    ''' <param name="stParameters"></param>
    ''' <remarks></remarks>
    Public Sub ApplyParameters(ByVal stParameters As String) Implements IPlugin.ApplyParameters
        Dim arSubEntity() As String
        Dim arElement() As String
        Dim arElementOfValue() As String
        Dim arOperand() As String
        Dim stElementOfValue As String
        Dim stElement As String
        Dim arOperandAndOption() As String
        Dim oError As Exception
        Try

            ' Nothing and empty strings are ignored, as is any call before the form exists or
            ' after it is disposed.
            If oF_StateC IsNot Nothing AndAlso oF_StateC.IsHandleCreated() = True AndAlso oF_StateC.Disposing = False AndAlso oF_StateC.IsDisposed = False AndAlso Not stParameters = Nothing AndAlso Not stParameters = String.Empty AndAlso Not stParameters = String.Empty Then
                ' Format: entries separated by ';', each "name|option/key=value,key=value". Only
                ' the entry whose name matches this plugin is applied. For example, in "name|x/
                ' a=1 , b=", the trimmed pairs are a to "1" and b to "".
                arElement = stParameters.Split(CType(";", Char))
                For Each stElement In arElement
                    arSubEntity = stElement.Split(CType("/", Char))
                    ' Split always returns at least one element, so index 0 is present even when
                    ' there is no '|' or '/'.
                    arOperandAndOption = arSubEntity(0).Trim().Split(CType("|", Char))

                    ' An entry without a '/' part carries no values and is skipped.
                    If arOperandAndOption(0).Trim() = f.ao(1253947591) AndAlso arSubEntity.Length > 1 Then
                        arElementOfValue = arSubEntity(1).Trim().Split(CType(",", Char))
                        For Each stElementOfValue In arElementOfValue
                            arOperand = stElementOfValue.Split(CType("=", Char))
                            ' Pairs without '=' are skipped, and unknown keys fall through the
                            ' Select silently. Only the text between the first and second '=' is
                            ' used.
                            If arOperand.Length > 1 Then
                                Select Case arOperand(0).Trim()
                                    Case f.ao(1253945681)
                                        ' The flag stays True only while the control value is
                                        ' assigned. The Catch below clears it if the conversion or
                                        ' assignment throws.
                                        StateCVariable.bGlobalInProgress = True
                                        ' A non-numeric value throws in the conversion. An index
                                        ' outside the combo's items throws
                                        ' ArgumentOutOfRangeException. Both end in the Catch.
                                        oF_StateC.LiveComboBox.SelectedIndex() = CType(arOperand(1).Trim(), Integer)
                                        StateCVariable.bGlobalInProgress = False

                                    Case f.ao(1253945664)
                                        StateCVariable.bGlobalInProgress = True
                                        ' An empty date means today. This mirrors
                                        ' ReturnParametersSelected, which writes nothing for a
                                        ' date equal to today.
                                        If Not arOperand(1).Trim() = System.String.Empty Then
                                            oF_StateC.DateRef1Picker.Value() = GesFineBdd.BddMod.FormatDate_BddToDate(arOperand(1).Trim())
                                        Else
                                            oF_StateC.DateRef1Picker.Value() = System.DateTime.Today()
                                        End If
                                        StateCVariable.bGlobalInProgress = False

                                    Case f.ao(1253945779)
                                        StateCVariable.bGlobalInProgress = True
                                        If Not arOperand(1).Trim() = System.String.Empty Then
                                            oF_StateC.DateRef2Picker.Value() = GesFineBdd.BddMod.FormatDate_BddToDate(arOperand(1).Trim())
                                        Else
                                            oF_StateC.DateRef2Picker.Value() = System.DateTime.Today()
                                        End If
                                        StateCVariable.bGlobalInProgress = False

                                    Case f.ao(1253947763)
                                        ' The value must be the enum's numeric value, which is how
                                        ' ReturnParametersSelected writes it. Text that is not a
                                        ' number throws.
                                        StateCSetting.DataType1 = CType(arOperand(1).Trim(), GesFineBdd.BddMod.StateCDataType)

                                    Case f.ao(1253947720)
                                        StateCSetting.DataType2 = CType(arOperand(1).Trim(), GesFineBdd.BddMod.StateCDataType)

                                    Case f.ao(1253949272)
                                        ' Stored in shared settings, so the value applies to every
                                        ' instance, not only this form.
                                        StateCSetting.Classif1 = CType(arOperand(1).Trim(), Integer)

                                    Case f.ao(1253949257)
                                        StateCSetting.Classif2 = CType(arOperand(1).Trim(), Integer)

                                End Select
                            End If
                        Next
                    End If
                Next
            End If
        Catch oEx As Exception
            ' Any failure stops the remaining pairs. Pairs already applied stay applied, and the
            ' error is shown instead of being rethrown to the host.
            oError = oEx
            StateCVariable.bGlobalInProgress = False
            GesFineBdd.BddMod.oMsg.ShowDialog(oError.Message & System.Environment.NewLine & oError.StackTrace(), f.ao(1253947591), System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the string ApplyParameters reads back. Returns an empty string while the form does
    ''' not exist or is disposed.
    ''' </summary>
    Public Function ReturnParametersSelected() As String Implements IPlugin.ReturnParametersSelected
        Dim stReturnParameters As String

        If oF_StateC IsNot Nothing Then
            If oF_StateC.IsHandleCreated() = True AndAlso oF_StateC.Disposing = False AndAlso oF_StateC.IsDisposed = False Then
                stReturnParameters = f.ao(1253945774)
                ' Only the date part is compared, so any time of day still counts as today. A date
                ' equal to today is saved empty and reloads as the current day on a later date.
                If Not oF_StateC.DateRef1Picker.Value().Date() = System.DateTime.Today() Then
                    stReturnParameters &= GesFineBdd.BddMod.FormatDate_DateToBdd(oF_StateC.DateRef1Picker.Value())
                End If
                stReturnParameters &= f.ao(1253945759)
                If Not oF_StateC.DateRef2Picker.Value().Date() = System.DateTime.Today() Then
                    stReturnParameters &= GesFineBdd.BddMod.FormatDate_DateToBdd(oF_StateC.DateRef2Picker.Value())
                End If
                ' Values are written as integers: the combo index, the enum values cast to
                ' Integer, and the classification ids.
                Return f.ao(1253945736) & CStr(oF_StateC.LiveComboBox.SelectedIndex()) & stReturnParameters & f.ao(1253945854) & CStr(CType(StateCSetting.DataType1, Integer)) & f.ao(1253945836) & CStr(CType(StateCSetting.DataType2, Integer)) & f.ao(1253945810) & CStr(StateCSetting.Classif1) & f.ao(1253945793) & CStr(StateCSetting.Classif2)
            End If
        End If

        Return System.String.Empty
    End Function

    ''' <summary>
    ''' Chained to the MainForm
    ''' </summary>
    ''' <param name="iIndexOfSubPlugin"></param>
    ''' <remarks></remarks>
    Public Function ReturnParametersSaved(ByVal iIndexOfSubPlugin As Integer) As String Implements IPlugin.ReturnParametersSaved
        Return String.Empty
    End Function

    ''' <summary>
    ''' Chained to the MainForm
    ''' </summary>
    ''' <param name="iIndexOfSubPlugin"></param>
    ''' <param name="stParameters"></param>
    ''' <remarks></remarks>
    Public Sub DefineParametersSaved(ByVal iIndexOfSubPlugin As Integer, ByVal stParameters As String) Implements IPlugin.DefineParametersSaved

    End Sub

    ''' <summary>
    ''' Recover the item selected by the user in the plugin. iIndexOfSubPlugin is intialized Automatically with the valued to iActionSelected for the message of old value type, changement of the action selected. Corresponds to the function Me.IPlugin_SelectPortionOfMainPluginWithActionSelected() of the plugin DataGrid.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ReturnSelectedItem() As Object Implements IPlugin.ReturnSelectedItem
        Return Nothing
    End Function

    ''' <summary>
    ''' Indicate the object checked, the type of information that one seeks (level throw), and choose the table, return the pk for the clause WHERE. Corresponds to the function Me.IPlugin_SelectPortionOfMainPluginWithActionChecked() of the plugin DataGrid.
    ''' </summary>
    ''' <param name="stReturnDataInLevelChecked"></param>
    ''' <returns></returns>
    ''' <remarks>Equivalents to the Handle Intersection of the multi choice UI and the Applicaiton</remarks>
    Public Function ReturnCheckedItem(ByRef stReturnDataInLevelChecked As String) As Object Implements IPlugin.ReturnCheckedItem
        Return Nothing
    End Function

    ''' <summary>
    ''' Overload of ReturnAllItems, this function will be complete to complete the fields targets of the item modify without adding complement element. Corresponds to the function Me.IPlugin_SelectPortionOfMainPluginWithParametersWithOtherFields() of the plugin DataGrid.
    ''' </summary>
    ''' <returns>String</returns>
    ''' <remarks></remarks>
    Public Function ReturnAllItems() As Object Implements IPlugin.ReturnAllItems
        Return Nothing
    End Function

    Public Function ReturnControlOfItems() As Object Implements IPlugin.ReturnControlOfItems
        Dim oControl As Object
        'bilbio_pub_2015-06-08 [] Trap Exception
        Try
            'bilbio_pub_2015-06-08 [] Get property .ControlOfItems
            If Not oF_StateC Is Nothing Then
                ' The chart is handed out only while the form is live. In every other case the
                ' result is Nothing.
                If oF_StateC.IsHandleCreated() = True AndAlso oF_StateC.Disposing() = False AndAlso oF_StateC.IsDisposed() = False Then              'This member return to the calling plugin, a mode of control that will be apply on a selected element in the main screen, the element can be select whatever the type of return checked or selected
                    oControl = oF_StateC.ChartGraph

                Else
                    oControl = Nothing
                End If

            Else
                oControl = Nothing
            End If

            Return oControl

        Catch oEx As Exception
            GesFineBdd.BddMod.oMsg.ShowDialog(oEx.Message() & System.Environment.NewLine & oEx.StackTrace(), f.ao(1253947591), System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.None)
            Return Nothing
        End Try
    End Function

    Public Function ReturnNamesOfFormsDependingHolder() As String Implements IPlugin.ReturnNamesOfFormsDependingHolder
        Return String.Empty
    End Function

    Public Function ReturnIndexAndDisplayNamesOfSubPlugin() As String Implements IPlugin.ReturnIndexAndDisplayNamesOfSubPlugin
        Return String.Empty
    End Function

    Public Sub SelectSubMainPlugin(ByVal iIndexOfSubPlugin As Integer) Implements IPlugin.SelectSubMainPlugin

    End Sub

    Public Function ReturnRanking() As String Implements IPlugin.ReturnRanking
        Return f.ao(1253946928)
    End Function

    ''' <summary>
    ''' In order to control the access to the Rights of the Plugin and the View if it is not good affected to the BDD, this return the value of DisplayName of the plugin.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ReturnPluginSelectToShow() As String Implements IPlugin.ReturnPluginSelectToShow
        Return f.ao(1253946903)
    End Function

    ''' <summary>
    ''' A Plugin in Multi Ticking some format record in Multi Mode, if it want restrict the target Record from a criteria, this criteria to apply can affect the multi Ticking RecordNumber, so inform to the MainForm
    ''' the criteria is dependent of a record source extern the parameters, so the external message, can be evolutive and the storage UI will not pre existing the target record number, need to handle at least a meassage to implements the support capability for the Multi Ticking Mode.
    ''' </summary>
    ''' <remarks></remarks>
    Public Function ReturnMultiModeTicking() As Boolean Implements IPlugin.ReturnMultiModeTicking
        Return False
    End Function

    Public Sub ApplyMultiModeTicking(ByVal oMultiOrSingleMode As Integer, ByVal oParameter As Object) Implements IPlugin.ApplyMultiModeTicking
    End Sub

    Public Function ReturnTablesBddAssociated() As String Implements IPlugin.ReturnTablesBddAssociated
        Return f.ao(1253946996)
    End Function


    Public Function OpenForm1(ByVal oOpeningType As Object, ByVal oHandleParent As IntPtr, ByVal Arg() As Object) As Object Implements IPlugin.OpenForm1
        Return Nothing
    End Function

    Public Function OpenForm2(ByVal oOpeningType As Object, ByVal oHandleParent As IntPtr, ByVal Arg() As Object) As Object Implements IPlugin.OpenForm2
        Return Nothing
    End Function

    Public Function OpenForm3(ByVal oOpeningType As Object, ByVal oHandleParent As IntPtr, ByVal Arg() As Object) As Object Implements IPlugin.OpenForm3
        Return Nothing
    End Function

    Public Sub ChangeCursor(ByVal bExistCursor As Boolean) Implements IPlugin.ChangeCursor

    End Sub

    ''' <summary>
    ''' See comments of the DataGrid.vb
    ''' </summary>
    ''' <param name="iCase"></param>
    ''' <param name="Arg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ReturnValue(Optional ByVal iCase As Integer = 0, Optional ByVal Arg() As Object = Nothing) As Object Implements IPlugin.ReturnValue
        Return Nothing
    End Function

    Public Function ReturnControl(Optional ByVal iCase As Integer = 0) As Object Implements IPlugin.ReturnControl
        Return Nothing
    End Function

    Public Function ReturnIndexOfColumnsCollectionToApply() As Integer() Implements IPlugin.ReturnIndexOfColumnsCollectionToApply
        Return Nothing
    End Function

#End Region

End Class
