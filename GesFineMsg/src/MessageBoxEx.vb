''' <summary>
''' The message box of GesFine: a modal dialog drawn with the program's font and icon
''' (BddMod.oMsg). ShowDialog takes the same arguments as MessageBox.Show.
''' </summary>
Public Class MessageBoxEx

    Private ReadOnly _oFont As Font
    Private ReadOnly _oIcon As Icon

    Public Sub New(ByVal oFont As Font, ByVal oIcon As Icon)
        _oFont = oFont
        _oIcon = oIcon
    End Sub

    Public Function ShowDialog(ByVal stText As String, Optional ByVal stCaption As String = "", Optional ByVal oButtons As MessageBoxButtons = MessageBoxButtons.OK, Optional ByVal oIcon As MessageBoxIcon = MessageBoxIcon.None, Optional ByVal oDefaultButton As MessageBoxDefaultButton = MessageBoxDefaultButton.Button1, Optional ByVal oStartPosition As FormStartPosition = FormStartPosition.CenterScreen) As DialogResult
        Using oForm As New Form
            oForm.Text = stCaption
            If _oFont IsNot Nothing Then oForm.Font = _oFont
            If _oIcon IsNot Nothing Then oForm.Icon = _oIcon Else oForm.ShowIcon = False
            oForm.FormBorderStyle = FormBorderStyle.FixedDialog
            oForm.StartPosition = oStartPosition
            oForm.MinimizeBox = False
            oForm.MaximizeBox = False
            oForm.ShowInTaskbar = False
            oForm.AutoSize = True
            oForm.AutoSizeMode = AutoSizeMode.GrowAndShrink
            oForm.Padding = New Padding(10)

            Dim oLayout As New TableLayoutPanel With {.AutoSize = True, .ColumnCount = 2, .RowCount = 2, .Dock = DockStyle.Fill}
            Dim oImage As Image = Get_IconImage(oIcon)
            If oImage IsNot Nothing Then
                oLayout.Controls.Add(New PictureBox With {.Image = oImage, .SizeMode = PictureBoxSizeMode.AutoSize, .Margin = New Padding(0, 0, 10, 0)}, 0, 0)
            End If
            ' A MaximumSize of width 600 and height 0 wraps long text at 600 pixels and leaves the
            ' height free. The form's GrowAndShrink autosize then fits itself around the table.
            oLayout.Controls.Add(New Label With {.Text = stText, .AutoSize = True, .MaximumSize = New Size(600, 0), .Margin = New Padding(0, 0, 0, 10)}, 1, 0)

            Dim oButtonsPanel As New FlowLayoutPanel With {.AutoSize = True, .FlowDirection = FlowDirection.RightToLeft, .Dock = DockStyle.Fill}
            Dim oResults As DialogResult() = Get_Results(oButtons)
            Dim oButtonList As New List(Of Button)
            ' Buttons are added from last to first because the panel flows right to left, so the
            ' first result ends up leftmost. Inserting each button at the front keeps oButtonList
            ' in the order of oResults, so one index serves both: YesNoCancel adds Cancel, then
            ' No, then Yes, and the list reads Yes, No, Cancel.
            For i As Integer = oResults.Length - 1 To 0 Step -1
                ' The caption is the enum member's name ("OK", "Yes", "Retry"), so buttons are not
                ' translated.
                Dim oButton As New Button With {.Text = oResults(i).ToString, .DialogResult = oResults(i), .AutoSize = True}
                oButtonsPanel.Controls.Add(oButton)
                oButtonList.Insert(0, oButton)
            Next
            oLayout.Controls.Add(oButtonsPanel, 0, 1)
            oLayout.SetColumnSpan(oButtonsPanel, 2)
            oForm.Controls.Add(oLayout)

            ' MessageBoxDefaultButton values are 0, 256 and 512 for Button1 to Button3, so
            ' dividing by 256 gives the button's index. Math.Min keeps it on an existing button:
            ' Button3 with OKCancel gives Min(2, 1) = 1, the Cancel button.
            Dim iDefault As Integer = Math.Min(CInt(oDefaultButton) \ 256, oButtonList.Count - 1)
            oForm.AcceptButton = oButtonList(iDefault)
            oForm.ActiveControl = oButtonList(iDefault)
            ' Find returns the first Cancel or No in left-to-right order, so with YesNoCancel the
            ' Escape key and the close box answer No rather than Cancel.
            Dim oCancel As Button = oButtonList.Find(Function(b) b.DialogResult = DialogResult.Cancel OrElse b.DialogResult = DialogResult.No)
            If oCancel IsNot Nothing Then oForm.CancelButton = oCancel
            Dim oResult As DialogResult = oForm.ShowDialog()
            ' A form closed from its title bar returns Cancel even without a Cancel button. With
            ' OK alone or with AbortRetryIgnore, that close is turned into OK or Abort.
            If oResult = DialogResult.Cancel AndAlso oCancel Is Nothing Then
                ' Closing the box without a Cancel button answers its only (first) button.
                Return oResults(0)
            End If
            Return oResult
        End Using
    End Function

    ''' <summary>
    ''' Gives the results in the order the buttons read from left to right. Any other value,
    ''' including OK, gives a single OK button.
    ''' </summary>
    Private Shared Function Get_Results(ByVal oButtons As MessageBoxButtons) As DialogResult()
        Select Case oButtons
            Case MessageBoxButtons.OKCancel : Return {DialogResult.OK, DialogResult.Cancel}
            Case MessageBoxButtons.AbortRetryIgnore : Return {DialogResult.Abort, DialogResult.Retry, DialogResult.Ignore}
            Case MessageBoxButtons.YesNoCancel : Return {DialogResult.Yes, DialogResult.No, DialogResult.Cancel}
            Case MessageBoxButtons.YesNo : Return {DialogResult.Yes, DialogResult.No}
            Case MessageBoxButtons.RetryCancel : Return {DialogResult.Retry, DialogResult.Cancel}
            Case Else : Return {DialogResult.OK}
        End Select
    End Function

    ''' <summary>
    ''' Error, Warning, Information and Question share their values with Hand/Stop, Exclamation and
    ''' Asterisk, so those names map here too. None gives Nothing, and the first cell of the table
    ''' stays empty.
    ''' </summary>
    Private Shared Function Get_IconImage(ByVal oIcon As MessageBoxIcon) As Image
        Select Case oIcon
            Case MessageBoxIcon.Error : Return SystemIcons.Error.ToBitmap
            Case MessageBoxIcon.Warning : Return SystemIcons.Warning.ToBitmap
            Case MessageBoxIcon.Information : Return SystemIcons.Information.ToBitmap
            Case MessageBoxIcon.Question : Return SystemIcons.Question.ToBitmap
            Case Else : Return Nothing
        End Select
    End Function

End Class
