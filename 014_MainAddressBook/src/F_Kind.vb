' Shows a modal dialog that asks for a category name, either for a new category or to rename an
' existing one, and hands the trimmed name back through Open's ByRef argument. Open stores the
' owner form and the input list, wires the event handlers, styles and sizes the form, then blocks
' in ShowDialog. The OK handler checks the name against the Kind column of the owner's
' classification combo box items, and closes only after storing an accepted name. Cancel stores an
' empty string, and the stored value reaches the caller only after the dialog returns.
Imports GesFineBdd

Public Class F_Kind

    ''' <summary>
    ''' Minimum width and height. They are passed to Set_ScaleVariableForm in Set_MyForm, then used
    ''' for the initial size and for MinimumSize on Load.
    ''' </summary>
    Dim m_FormLargMin As Integer
    Dim m_FormHautMin As Integer
    Dim m_InputData As Object = Nothing
    ''' <summary>
    ''' Result buffer. It starts as the caller's value, so closing with the window's close box
    ''' returns that value unchanged. OK sets the trimmed name, while Cancel and OK errors set an
    ''' empty string.
    ''' </summary>
    Dim m_stKindReturnSelected As String
    Dim m_FAdB As AddressBookForm
    ''' <summary>
    ''' Parent window handle, set by the caller and passed to CloseFormTopMost while the form
    ''' closes.
    ''' </summary>
    Public oHandleParent As IntPtr

#Region "Initialisation"
    '*********************************************************************
    Public Sub New()
        InitializeComponent()

    End Sub
    ''' <summary>
    ''' The input must be an ArrayList whose first item is a BddMod.FormType and whose second is the
    ''' current name. The OK check reads the second item in both modes, so an insert-mode list needs
    ''' it too, or the OK handler's catch clears the result.
    ''' </summary>
    Public Sub Open( _
ByVal oF_AdBSelected As AddressBookForm, _
ByVal oInputData As Object, _
ByRef stKindReturnSelected As String _
)
        Try
            m_FAdB = oF_AdBSelected

            m_InputData = oInputData
            m_stKindReturnSelected = stKindReturnSelected

            InitDelegate()
            ' Styling and scaling run before ShowDialog, so the minimum-size fields are set before
            ' the form is sized below.
            Me.Set_MyForm(Me)

            Dim oCol As ArrayList = DirectCast(m_InputData, ArrayList)
            ' The first list item selects the mode: FormType.Insert creates a category, any other value renames
            ' one. In that case the second item holds the current name.
            If CType(oCol.Item(0), BddMod.FormType) = BddMod.FormType.Insert Then       'Création
                Me.Text = BddMod.oRM.GetString("ttkind_Create")
            Else                                 'Modification
                Me.Text = BddMod.oRM.GetString("ttkind_Modify")
                GetKindTextBox.Text = oCol.Item(1).ToString
            End If

            Me.Size = New Size(m_FormLargMin, m_FormHautMin)

            ' TopMost brings the dialog to the front when it is shown; the Shown handler turns it
            ' off again, so the dialog does not stay above other windows.
            TopMost = True
            ShowDialog()

            ' ShowDialog blocks until the form closes, so the result is final only here and is
            ' then copied to the caller's variable.
            stKindReturnSelected = m_stKindReturnSelected

        Catch ex As Exception
			BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, BddMod.CST_TITLE, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    Private Sub InitDelegate()
        Try
            ' Handlers are added only before the window exists, so they are attached once, ahead
            ' of the first ShowDialog.
            If Not Me.Created Then
                AddHandler Load, AddressOf Me.Set_MyForm
                AddHandler Shown, AddressOf Me.Set_TopMostFalse
                AddHandler FormClosing, AddressOf Me.Delegate_FormClosing
                AddHandler FormClosed, AddressOf Me.Delegate_FormClosed
                AddHandler GetOkButton.Click, AddressOf Me.On_OK
                AddHandler GetCancelButton.Click, AddressOf Me.On_Cancel
                AddHandler GetKindTextBox.KeyPress, AddressOf Me.Delegate_KeyPress
            End If
        Catch ex As Exception
			BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, BddMod.CST_TITLE, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    ''' <summary>
    ''' Returns False on any error without showing a message; Open ignores the result.
    ''' </summary>
    Private Function Set_MyForm(ByVal mForm As F_Kind) As Boolean
        Try
            mForm.Icon = BddMod.oIconLogoGesFine
            mForm.Font = BddMod.oFontMain

            BddMod.Set_ScalePanel(mForm, mForm.Controls, Nothing)
            ' Scales the form from a 360 by 155 base size and passes the minimum-size fields
            ' along.
            BddMod.Set_ScaleVariableForm(mForm, 360, 155, m_FormLargMin, m_FormHautMin)

            mForm.GetKindTextBox.Font = New Font( _
BddMod.oFontMain.Name, _
BddMod.oFontMain.Size, _
BddMod.Set_FontStyleAddOnly(BddMod.oFontMain.Style, FontStyle.Bold))
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Load handler. It applies the minimum size set during Open and points the help provider at
    ''' the HelpAdB entry of the reference XML.
    ''' </summary>
    Private Sub Set_MyForm(ByVal oSender As Object, ByVal oE As System.EventArgs)
        Try
            Me.MinimumSize = New Size(m_FormLargMin, m_FormHautMin)
            Me.GetHelpProvider.HelpNamespace = BddMod.GetXml_KeyString(BddMod.XmlDocReference, "HelpAdB", String.Empty)
        Catch ex As Exception
            BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, BddMod.CST_TITLE, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub Set_TopMostFalse(ByVal expeditor As Object, ByVal e As System.EventArgs)
        TopMost = False
    End Sub

    Private Sub Delegate_FormClosing( _
    ByVal expeditor As Object, _
    ByVal e As System.Windows.Forms.FormClosingEventArgs)

        ' The closing and closed pair both call CloseFormTopMost with the parent handle, passing
        ' True before the close and False after it.
        BddMod.CloseFormTopMost(expeditor, Me.oHandleParent, True)

    End Sub

    Private Sub Delegate_FormClosed( _
    ByVal expeditor As Object, _
    ByVal e As System.Windows.Forms.FormClosedEventArgs)

        BddMod.CloseFormTopMost(expeditor, Me.oHandleParent, False)

    End Sub

#End Region

#Region "Buttons"
    '*********************************************************************
    Private Sub On_OK( _
    ByVal expeditor As Object, _
    ByVal e As System.EventArgs)
        Try

            If GetKindTextBox.Text.Trim <> String.Empty Then
                Dim oCol As ArrayList = DirectCast(m_InputData, ArrayList)

                Dim bIsUnque As Boolean = True
                Dim oRow As DataRowView

                ' A case-insensitive match with an existing Kind counts as a duplicate only when
                ' it differs from the current name. So renaming Work to work is accepted, but
                ' typing family while renaming Work is rejected because Family exists.
                For Each oRow In m_FAdB.CB_Classification.Items
                    If String.Compare(oRow("Kind").ToString, GetKindTextBox.Text.Trim, True) = 0 Then
                        If String.Compare(GetKindTextBox.Text.Trim, oCol.Item(1).ToString, True) <> 0 Then
                            bIsUnque = False
                            Exit For
                        End If
                    End If
                Next

                ' On either error message the dialog stays open, so the user can correct the name.
                If bIsUnque Then
                    m_stKindReturnSelected = GetKindTextBox.Text.Trim
                    Me.Close()
                Else
					BddMod.oMsg.ShowDialog(BddMod.oRM.GetString("msgKindExist"), BddMod.oRM.GetString("msgKindMsgBoxTitle"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            Else
				BddMod.oMsg.ShowDialog(BddMod.oRM.GetString("msgKindName"), BddMod.oRM.GetString("msgKindMsgBoxTitle"), MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If

        Catch ex As Exception
            ' Any failure here, such as a missing second list item, leaves an empty result.
            m_stKindReturnSelected = String.Empty
			BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, BddMod.CST_TITLE, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    Private Sub On_Cancel( _
    ByVal expeditor As Object, _
    ByVal e As System.EventArgs)
        Try
            m_stKindReturnSelected = String.Empty
            Me.Close()
        Catch ex As Exception
			BddMod.oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, BddMod.CST_TITLE, MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub
    '*********************************************************************
#End Region

    Private Sub Delegate_KeyPress( _
    ByVal expeditor As Object, _
    ByVal e As System.Windows.Forms.KeyPressEventArgs)

        ' The key press arguments go to the shared BddMod helper for the name box.
        BddMod.TB_KeyEnterToTab(e)

    End Sub

End Class
