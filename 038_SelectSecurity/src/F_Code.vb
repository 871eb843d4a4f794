' Shows a modal list of security names, codes and exchanges so the user can pick a code and send
' it back to a calling F_S form. Open stores the caller's form, the import source and the build
' size, wires the event handlers, localizes and scales the window, fills the grid from the sorted
' list and then blocks in ShowDialog. A click on a row's button column writes that row's code into
' one of two F_S text boxes, chosen by the import source, and recolors the code cells. Picking a
' code does not close the dialog; Cancel does.
Imports System.IO

Imports System.Windows.Forms
Imports System.Drawing

Imports GesFineBdd.BddMod
Imports GesFineBdd.GesFineColor
Imports GesFineClass.XmlClass

''' <remarks>
''' https://msdn.microsoft.com/en-us/library/0h18kxs6(v=vs.110).aspx
''' 
''' System.Windows.Forms.FormClosedEventArgs
''' https://msdn.microsoft.com/en-us/library/system.windows.forms.formclosedeventargs(v=vs.110).aspx
''' </remarks>
Public Class F_Code

    ''' <summary>
    ''' Build size passed to Open and handed to Set_ScaleVariableForm in Load_Setting, so it must be
    ''' set before Load_Setting runs.
    ''' </summary>
    Private iFrmWidth As Integer
    Private iFrmHeight As Integer

    ''' <summary>
    ''' Passed to Set_ScaleVariableForm with the build size, then used as both the starting Size in
    ''' Open and the MinimumSize in Form_Load.
    ''' </summary>
    Private iFrmMinWidthScale As Integer
    Private iFrmMinHeightScale As Integer

    ''' <summary>
    ''' Calling form whose text box receives the selected code.
    ''' </summary>
    Private oF_S As F_S
    ''' <summary>
    ''' Decides which F_S text box the selected code goes to.
    ''' </summary>
    Private oSourceImportedData As SourceImportedData

    ''' <summary>
    ''' Not assigned in this class, so the caller must set it before closing; it is passed to
    ''' CloseFormTopMost in both close handlers.
    ''' </summary>
    Public oHandleParent As IntPtr

#Region "Form Open"
    Public Sub Open(ByVal oF_SSelected As F_S, _
                    ByVal oSourceImportedDataSelected As SourceImportedData, _
                    ByVal slLine As SortedList, _
                    ByVal iFrmWidthBuildInput As Integer, _
                    ByVal iFrmHeightBuildInput As Integer)

        Dim iCount As Integer
        Dim iRow As Integer

        Dim oSecurityCodeImportText As SecurityCodeImportText

        Try
            ' Calls SetHandle_LinkedForm in a plugin from the application directory, passing the
            ' localized wait text and True, before any setup work starts.
            Run_SubStaticFromPlugin(System.IO.Path.Combine(My.Application.Info.DirectoryPath, f.ao(-1176782692)), _
                                        f.ao(-1176782710), _
                                        "SetHandle_LinkedForm", _
                                        New Object() {oRM.GetString("F_Code_Wait"), True})

            iFrmWidth = iFrmWidthBuildInput
            iFrmHeight = iFrmHeightBuildInput

            oF_S = oF_SSelected
            oSourceImportedData = oSourceImportedDataSelected

            Load_Events()

            Load_Text(Me)
            Load_Setting(Me)

            ' iCount tracks the next grid row separately from iRow because entries with an empty
            ' code are skipped; with three entries whose second code is empty, grid rows 0 and 1
            ' hold entries 0 and 2.
            iCount = 0

            For iRow = 0 To slLine.Count() - 1
                oSecurityCodeImportText = slLine.GetByIndex(iRow)

                If oSecurityCodeImportText.stCode <> String.Empty Then

                    DGV_Code.Rows.Add()
                    DGV_Code.Rows(iCount).Cells(DGV_Code_Btn.Index).Value = oRM.GetString("F_Code_Select")
                    DGV_Code.Rows(iCount).Cells(DGV_Code_Name.Index).Value = oSecurityCodeImportText.stName
                    DGV_Code.Rows(iCount).Cells(DGV_Code_Code.Index).Value = oSecurityCodeImportText.stCode
                    DGV_Code.Rows(iCount).Cells(DGV_Code_Exchange.Index).Value = oSecurityCodeImportText.stExchange

                    iCount += 1
                End If
            Next

            ' Clears the selection the grid puts on its first cell, so no row looks chosen when
            ' the dialog opens.
            If Not DGV_Code.FirstDisplayedCell Is Nothing Then
                DGV_Code.FirstDisplayedCell.Selected = False
            End If

            ' Starts the window at the minimum scaled size and gives focus to Cancel.
            Size = New Size(iFrmMinWidthScale, iFrmMinHeightScale)
            Cancel.Select()

            ' Forces the dialog in front when it appears; Form_Shown turns TopMost off again so
            ' other windows can later cover it.
            TopMost = True

            ShowDialog()

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, _
                        "GENERAL ERROR", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.None)
        End Try
    End Sub
#End Region

#Region "Load"
    ''' <summary>
    ''' Created is False until the window handle exists, so handlers are added only before the first
    ''' show and are not duplicated if Open runs again on the same instance.
    ''' </summary>
    Private Sub Load_Events()
        ''' <remarks>
        ''' block add all events every calls
        ''' </remarks>
        Try
            If Not (Created) Then
                AddHandler Load, AddressOf Form_Load
                AddHandler Shown, AddressOf Form_Shown
                AddHandler FormClosing, AddressOf Form_Closing
                AddHandler FormClosed, AddressOf Form_Closed
                AddHandler DGV_Code.CellClick, AddressOf DGV_Code_CellClick
                AddHandler Cancel.Click, AddressOf Cancel_Click
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, _
                        "GENERAL ERROR", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.None)
        End Try
    End Sub

    ''' <remarks>
    ''' Source
    ''' https://support.microsoft.com/fr-fr/kb/306022
    ''' </remarks>
    Private Function Load_Text(ByVal oSender As F_Code) As Boolean
        ' Open ignores the Boolean result, so on failure the form keeps the designer's header and
        ' title text.
        Try
            With oSender
                .DGV_Code_Btn.HeaderText = String.Empty
                .DGV_Code_Name.HeaderText = oRM.GetString("F_Code_DGV_Code_Name")
                .DGV_Code_Code.HeaderText = oRM.GetString("F_Code_DGV_Code_Code")
                .DGV_Code_Exchange.HeaderText = oRM.GetString("F_Code_DGV_Code_Exchange")

                .Text = oRM.GetString("F_Code_Form_Title")
                ' The leading ampersand makes the first letter of the Cancel caption an Alt access
                ' key.
                .Cancel.Text = "&" & oRM.GetString("F_Code_Cancel")
            End With

            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The scaling calls run before the grid styling, and Open uses the minimum scale values they
    ''' are given right after this returns.
    ''' </summary>
    Private Function Load_Setting(ByVal oSender As F_Code) As Boolean
        Try
            With oSender
                .Icon = oIconLogoGesFine
                .Font = oFontMain

                Set_ScalePanel(oSender, oSender.Controls, Nothing)

                Set_ScaleVariableForm(oSender, _
                                      iFrmWidth, _
                                      iFrmHeight, _
                                      iFrmMinWidthScale, _
                                      iFrmMinHeightScale)

                Presentation_DGVReadOnly(DGV_Code)

                .DGV_Code_Name.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                .DGV_Code_Name.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            End With

            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Sub Form_Load(ByVal oSender As Object, ByVal e As EventArgs)
        Try
            MinimumSize = New Drawing.Size(iFrmMinWidthScale, iFrmMinHeightScale)

            ' The help file path is read from the reference XML, with an empty string as the
            ' default when the key is absent.
            HelpProvider.HelpNamespace = _
                GetXml_KeyString(XmlDocReference, _
                                 stCatRoot_HelpNamespace, _
                                 String.Empty)

            ' During Load, calls SetHandle_BeginInit in the same plugin with True.
            Run_SubStaticFromPlugin(System.IO.Path.Combine(My.Application.Info.DirectoryPath, f.ao(-1176782692)), _
                                        f.ao(-1176782710), _
                                        "SetHandle_BeginInit", _
                                        New Object() {True})

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, _
                        "GENERAL ERROR", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub Form_Shown(ByVal oSender As Object, ByVal e As EventArgs)
        TopMost = False
    End Sub

    ''' <summary>
    ''' While closing, passes the parent handle and True to CloseFormTopMost; after the form has
    ''' closed, Form_Closed passes False.
    ''' </summary>
    Private Sub Form_Closing(ByVal oSender As Object, ByVal e As FormClosingEventArgs)
        CloseFormTopMost(oSender, oHandleParent, True)
    End Sub

    Private Sub Form_Closed(ByVal oSender As Object, ByVal e As FormClosedEventArgs)
        CloseFormTopMost(oSender, oHandleParent, False)
    End Sub

    Private Sub DGV_Code_CellClick(ByVal oSender As Object, ByVal e As DataGridViewCellEventArgs)
        Dim oDGV As DataGridView
        Dim oDGVRow As DataGridViewRow

        Try
            ' Header clicks report RowIndex -1 and are ignored, and clicks outside the button
            ' column do nothing.
            If e.RowIndex > -1 Then
                oDGV = oSender

                If Not oDGV Is Nothing Then
                    If e.ColumnIndex = DGV_Code_Btn.Index Then
                        ' Code fills the F_S code box and ISIN fills its name-contains box; any
                        ' other source value writes nothing but still recolors.
                        Select Case oSourceImportedData
                            Case SourceImportedData.Code
                                oF_S.GroupsCodeTextBox.Text = oDGV.Rows(e.RowIndex).Cells(DGV_Code_Code.Index).Value.ToString

                            Case SourceImportedData.ISIN
                                oF_S.GroupsNameContainsMaskedTextBox.Text = oDGV.Rows(e.RowIndex).Cells(DGV_Code_Code.Index).Value.ToString

                        End Select

                        ' Marks only the clicked row's code cell with the selection color and
                        ' resets every other row, so one row is highlighted at a time.
                        For Each oDGVRow In oDGV.Rows
                            If oDGVRow.Index = e.RowIndex Then
                                oDGV.Rows(oDGVRow.Index).Cells(DGV_Code_Code.Index).Style.ForeColor = ColorTextSelect
                            Else
                                oDGV.Rows(oDGVRow.Index).Cells(DGV_Code_Code.Index).Style.ForeColor = ColorText
                            End If
                        Next
                    End If
                End If
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, _
                        "GENERAL ERROR", _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.None)
        End Try
    End Sub
#End Region

#Region "Button Event"
    ''' <summary>
    ''' The only explicit Close in the class; a selection click leaves the dialog open.
    ''' </summary>
    Private Sub Cancel_Click(ByVal oSender As Object, ByVal e As EventArgs)
        Try
            Me.Close()

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, _
                                "GENERAL ERROR", _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.None)
        End Try
    End Sub
#End Region

End Class
