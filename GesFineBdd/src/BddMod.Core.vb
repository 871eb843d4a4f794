Imports System.Data.SQLite
Imports System.Globalization

' The shared state of GesFine (message box, fonts, data set, connection, paths, flags) and the small
' helpers of presentation that nearly every part calls.
Partial Public Module BddMod

#Region "Shared state"

    ''' <summary>The program's font; F_Login and F_Setup set it from the settings.</summary>
    Public oFontMain As Font = New Font(FontFamily.GenericSansSerif, 8.25F)
    ''' <summary>The program's icon.</summary>
    Public oIconLogoGesFine As Icon = SystemIcons.Application
    ''' <summary>The message box of the program, drawn with oFontMain and oIconLogoGesFine.</summary>
    Public oMsg As New Global.GesFineMsg.MessageBoxEx(oFontMain, oIconLogoGesFine)
    Public oFontDialog As New FontDialog
    Public oColorDialog As New ColorDialog

    ''' <summary>The connection to the SQLite database (stPathFileDB).</summary>
    Public oConnection As New SQLiteConnection
    ''' <summary>The tables of the database loaded in memory (LoadTableBddInTableDts) and the plug-in table.</summary>
    Public oDataSetMain As New DataSet("GesFine")
    ''' <summary>The live (downloaded) data.</summary>
    Public oDataSetLive As New DataSet("GesFineLive")

    ''' <summary>The running program, as the parts ask it: oPlugin.Info.DirectoryPath is the run folder.</summary>
    Public oPlugin As New Microsoft.VisualBasic.ApplicationServices.ApplicationBase
    Public oSystem As New GesFineClass.ComSystem
    Public oFileFolder As New ClBddFileFolder
    ''' <summary>Held while the plug-in table is read or written from several threads.</summary>
    Public oLock_T_Plugin As New Object

    ''' <summary>The database file.</summary>
    Public stPathFileDB As String = String.Empty
    ''' <summary>True while the program starts (F_Login before F_Main is shown).</summary>
    Public bLoadingGesFine As Boolean = False

    ''' <summary>Sizes of the dashboard tiles and select panels, in pixels at the program's font (Set_ScaleFactor).</summary>
    Public PluginDashboardHeightLineScale As Integer = 17
    Public PluginDashboardHeightHeadScale As Integer = 22
    Public PluginDashboardHeightDefaultScale As Integer = 150
    Public PluginDashboardMarginScale As Integer = 3
    Public PluginDashboardWidthMinScale As Integer = 200
    Public PluginSelectHeightScale As Integer = 200

    ''' <summary>The scale of the program's font against the default 8.25 pt font.</summary>
    Public Function Get_ScaleFactor() As Single
        Return oFontMain.Size / 8.25F
    End Function

#End Region

#Region "Formats"

    ''' <summary>The text of a date as the database holds it (yyyy-MM-dd HH:mm:ss, sortable).</summary>
    Public Function FormatDate_DateToBdd(ByVal dDate As Date) As String
        Return dDate.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)
    End Function

    ''' <summary>The date of a database text (FormatDate_DateToBdd); a date alone is read too.</summary>
    Public Function FormatDate_BddToDate(ByVal stDate As String) As Date
        Return Date.ParseExact(stDate.Trim, {"yyyy-MM-dd HH:mm:ss", "yyyy-MM-dd"}, CultureInfo.InvariantCulture, DateTimeStyles.None)
    End Function

    ''' <summary>The SQL text of a Boolean (SQLite keeps them as 1 and 0).</summary>
    Public Function Get_BoolToSQL(ByVal bValue As Boolean) As String
        Return If(bValue, "1", "0")
    End Function

    ''' <summary>
    ''' An amount as the parts show it: at least iNbDecimalDisplay decimals and at most iNbDecimalMax
    ''' (significant ones only), the group separator when bGroup, a "+" before a positive amount when bSign.
    ''' </summary>
    Public Function FormatNumber_Transaction(ByVal dcValue As Decimal, Optional ByVal iNbDecimalMax As Integer = 2, Optional ByVal iNbDecimalDisplay As Integer = -1, Optional ByVal bGroup As Boolean = True, Optional ByVal bSign As Boolean = False) As String
        If iNbDecimalDisplay < 0 OrElse iNbDecimalDisplay > iNbDecimalMax Then iNbDecimalDisplay = Math.Min(Math.Max(iNbDecimalDisplay, 0), iNbDecimalMax)
        Dim stFormat As String = If(bGroup, "#,##0", "0")
        If iNbDecimalMax > 0 Then stFormat &= "." & New String("0"c, iNbDecimalDisplay) & New String("#"c, iNbDecimalMax - iNbDecimalDisplay)
        Dim stValue As String = Math.Round(dcValue, iNbDecimalMax, MidpointRounding.AwayFromZero).ToString(stFormat, CultureInfo.CurrentCulture)
        If bSign AndAlso dcValue > 0 Then stValue = "+" & stValue
        Return stValue
    End Function

    ''' <summary>n spaces (none when n is below one).</summary>
    Public Function SpaceEx(ByVal iNb As Integer) As String
        Return New String(" "c, Math.Max(0, iNb))
    End Function

    ''' <summary>A text made safe inside SQL quotes (its own quotes doubled); the caller writes the quotes around it.</summary>
    Public Function SQLQuoteSecure(ByVal stText As String) As String
        Return If(stText, String.Empty).Replace("'", "''")
    End Function

    Public Function IsIntegerEx(ByVal stValue As String) As Boolean
        Dim iValue As Integer
        Return Integer.TryParse(stValue, NumberStyles.Integer, CultureInfo.InvariantCulture, iValue)
    End Function

    ''' <summary>The key text that the crypted data of the ids (iId, iIdMax) are crypted with (EncryptData).</summary>
    Public Function Get_StringId(Optional ByVal iId As Integer = 0, Optional ByVal iIdMax As Integer = Integer.MaxValue) As String
        Return "GesFine" & iId.ToString(CultureInfo.InvariantCulture) & "_" & iIdMax.ToString(CultureInfo.InvariantCulture)
    End Function

    ''' <summary>True when stItem is one of the items of stList (separated by ";" or by stSeparator).</summary>
    Public Function Ctrl_IfListsJoined(ByVal stItem As String, ByVal stList As String, ByVal stSeparator As String) As Boolean
        If stSeparator = String.Empty Then stSeparator = ";"
        For Each stPart As String In If(stList, String.Empty).Split(New String() {stSeparator}, StringSplitOptions.RemoveEmptyEntries)
            For Each stOne As String In If(stItem, String.Empty).Split(New String() {stSeparator}, StringSplitOptions.RemoveEmptyEntries)
                If String.Equals(stPart.Trim, stOne.Trim, StringComparison.OrdinalIgnoreCase) Then Return True
            Next
        Next
        Return False
    End Function

#End Region

#Region "Presentation"

    Public Function Set_FontStyleAddOnly(ByVal oStyle As FontStyle, ByVal oStyleAdd As FontStyle) As FontStyle
        Return oStyle Or oStyleAdd
    End Function

    Private oFontMainStyleAddSource As Font
    Private ReadOnly oFontMainStyleAdd As New Dictionary(Of FontStyle, Font)

    ''' <summary>
    ''' The program's font with oStyleAdd added to its style, made once per program font and style, so that cells
    ''' restyled on every mouse move or paint share one font instead of making a new one each time.
    ''' </summary>
    Public Function Get_FontMainStyleAdd(ByVal oStyleAdd As FontStyle) As Font
        If oFontMainStyleAddSource IsNot oFontMain Then
            oFontMainStyleAdd.Clear()
            oFontMainStyleAddSource = oFontMain
        End If
        Dim oFont As Font = Nothing
        If Not oFontMainStyleAdd.TryGetValue(oStyleAdd, oFont) Then
            oFont = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, oStyleAdd))
            oFontMainStyleAdd(oStyleAdd) = oFont
        End If
        Return oFont
    End Function

    ''' <summary>Gives the controls (and their children) the program's font, keeping each one's style; scales the rows of oTableLayoutPanel.</summary>
    Public Sub Set_ScalePanel(ByVal oForm As Control, ByVal oControls As Control.ControlCollection, Optional ByVal oTableLayoutPanel As Control = Nothing)
        If oForm IsNot Nothing Then oForm.Font = New Font(oFontMain.FontFamily, oFontMain.Size, oForm.Font.Style)
        If oControls IsNot Nothing Then Set_FontControls(oControls)
        Dim oTLP As TableLayoutPanel = TryCast(oTableLayoutPanel, TableLayoutPanel)
        If oTLP IsNot Nothing Then
            For Each oStyle As RowStyle In oTLP.RowStyles
                If oStyle.SizeType = SizeType.Absolute Then oStyle.Height = CSng(Math.Ceiling(oStyle.Height * Get_ScaleFactor()))
            Next
        End If
    End Sub

    Private Sub Set_FontControls(ByVal oControls As Control.ControlCollection)
        For Each oControl As Control In oControls
            If oControl.Font.FontFamily.Name <> oFontMain.FontFamily.Name OrElse oControl.Font.Size <> oFontMain.Size Then
                oControl.Font = New Font(oFontMain.FontFamily, oFontMain.Size, oControl.Font.Style)
            End If
            If oControl.HasChildren Then Set_FontControls(oControl.Controls)
        Next
    End Sub

    ''' <summary>The size of a form drawn iWidth x iHeight at the default font, at the program's font; the form gets it as its minimum size.</summary>
    Public Sub Set_ScaleVariableForm(ByVal oForm As Form, ByVal iWidth As Integer, ByVal iHeight As Integer, Optional ByRef iWidthScale As Integer = 0, Optional ByRef iHeightScale As Integer = 0)
        iWidthScale = CInt(Math.Ceiling(iWidth * Get_ScaleFactor()))
        iHeightScale = CInt(Math.Ceiling(iHeight * Get_ScaleFactor()))
        If oForm IsNot Nothing Then
            oForm.MinimumSize = New Size(iWidthScale, iHeightScale)
            If oForm.Width < iWidthScale OrElse oForm.Height < iHeightScale Then oForm.Size = New Size(Math.Max(oForm.Width, iWidthScale), Math.Max(oForm.Height, iHeightScale))
        End If
    End Sub

    ''' <summary>A dialog opened above the window oHandleParent: on closing (bClosing) it gives the focus back to that window.</summary>
    Public Sub CloseFormTopMost(ByVal sender As Object, ByVal oHandleParent As IntPtr, ByVal bClosing As Boolean)
        Dim oForm As Form = TryCast(sender, Form)
        If oForm Is Nothing Then Return
        If bClosing Then
            oForm.TopMost = False
            Dim oParent As Form = TryCast(Control.FromHandle(oHandleParent), Form)
            If oParent IsNot Nothing AndAlso Not oParent.IsDisposed Then oParent.Activate()
        End If
    End Sub

    ''' <summary>Enter in a text box moves to the next control.</summary>
    Public Sub TB_KeyEnterToTab(ByVal e As KeyPressEventArgs)
        If e.KeyChar = ControlChars.Cr Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    ''' <summary>Enter in a combo box moves to the next control.</summary>
    Public Sub CB_KeyEnterToTab(ByVal e As KeyEventArgs)
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            e.SuppressKeyPress = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    ''' <summary>Enter in a numeric box moves to the next control.</summary>
    Public Sub NUD_KeyEnterToTab(ByVal e As KeyEventArgs)
        CB_KeyEnterToTab(e)
    End Sub

    ''' <summary>
    ''' The size of stText in the control's font. The text is shortened with "..." to fit iWidthMax (when above 0),
    ''' given to the control when bSetText, and the control takes that size when bSetSize.
    ''' </summary>
    Public Function Set_SizeControlFromText(ByVal oControl As Control, ByVal stText As String, ByVal bSetText As Boolean, ByVal bSetSize As Boolean, ByVal iWidthMax As Integer) As Size
        stText = If(stText, String.Empty)
        Dim oSize As Size = TextRenderer.MeasureText(stText, oControl.Font)
        If iWidthMax > 0 AndAlso oSize.Width > iWidthMax Then
            Dim stShort As String = stText
            Do While stShort.Length > 0 AndAlso TextRenderer.MeasureText(stShort & "...", oControl.Font).Width > iWidthMax
                stShort = stShort.Substring(0, stShort.Length - 1)
            Loop
            stText = stShort & "..."
            oSize = TextRenderer.MeasureText(stText, oControl.Font)
        End If
        If bSetText Then oControl.Text = stText
        If bSetSize Then oControl.Size = oSize
        Return oSize
    End Function

    ''' <summary>Opens the nodes of a tree down to iLevel (0: the first level).</summary>
    Public Sub Treeview_Expand1Level(ByVal oTreeView As TreeView, Optional ByVal iLevel As Integer = 0)
        oTreeView.BeginUpdate()
        For Each oNode As TreeNode In oTreeView.Nodes
            Treeview_ExpandNode(oNode, iLevel, True)
        Next
        oTreeView.EndUpdate()
    End Sub

    ''' <summary>Closes the nodes of a tree below iLevel (0: only the first level stays seen).</summary>
    Public Sub Treeview_Collapse1Level(ByVal oTreeView As TreeView, Optional ByVal iLevel As Integer = 0)
        oTreeView.BeginUpdate()
        For Each oNode As TreeNode In oTreeView.Nodes
            Treeview_ExpandNode(oNode, iLevel, False)
        Next
        oTreeView.EndUpdate()
    End Sub

    Private Sub Treeview_ExpandNode(ByVal oNode As TreeNode, ByVal iLevel As Integer, ByVal bExpand As Boolean)
        If oNode.Level <= iLevel Then
            If bExpand Then oNode.Expand() Else oNode.Collapse(False)
        End If
        For Each oChild As TreeNode In oNode.Nodes
            Treeview_ExpandNode(oChild, iLevel, bExpand)
        Next
    End Sub

    Public Delegate Sub TSEnterDelegateHandler(ByVal oForm As Form, ByVal oStrip As ToolStrip, ByVal stText As String, ByVal bWait As Boolean)
    Public Delegate Sub TSResetDelegateHandler(ByVal oForm As Form, ByVal oStrip As ToolStrip, ByVal bWait As Boolean)
    Public TSEnterDelegate As New TSEnterDelegateHandler(AddressOf TSEnter)
    Public TSResetDelegate As New TSResetDelegateHandler(AddressOf TSReset)

    ''' <summary>Shows stText in the first label of the status strip and, when bWait, the wait cursor on the form (from any thread).</summary>
    Public Sub TSEnter(ByVal oForm As Form, ByVal oStrip As ToolStrip, ByVal stText As String, ByVal bWait As Boolean)
        If oForm Is Nothing OrElse oStrip Is Nothing OrElse oForm.IsDisposed Then Return
        If oForm.InvokeRequired Then
            oForm.Invoke(TSEnterDelegate, oForm, oStrip, stText, bWait)
            Return
        End If
        If oStrip.Items.Count > 0 Then oStrip.Items(0).Text = stText
        If bWait Then oForm.Cursor = Cursors.WaitCursor
        oStrip.Refresh()
    End Sub

    ''' <summary>Clears the first label of the status strip and puts back the default cursor (from any thread).</summary>
    Public Sub TSReset(ByVal oForm As Form, ByVal oStrip As ToolStrip, ByVal bWait As Boolean)
        If oForm Is Nothing OrElse oStrip Is Nothing OrElse oForm.IsDisposed Then Return
        If oForm.InvokeRequired Then
            oForm.Invoke(TSResetDelegate, oForm, oStrip, bWait)
            Return
        End If
        If oStrip.Items.Count > 0 Then oStrip.Items(0).Text = String.Empty
        If bWait Then oForm.Cursor = Cursors.Default
        oStrip.Refresh()
    End Sub

#End Region

End Module

''' <summary>
''' File and folder helpers of GesFine (BddMod.oFileFolder). The operations return False instead of failing
''' and give the error's text in stError.
''' </summary>
Public Class ClBddFileFolder

    Public Function FileExists(ByVal stPath As String) As Boolean
        Return Not String.IsNullOrEmpty(stPath) AndAlso IO.File.Exists(stPath)
    End Function

    Public Function FileDelete(ByVal stPath As String, Optional ByRef stError As String = "") As Boolean
        Return Run(Sub() IO.File.Delete(stPath), stError)
    End Function

    ''' <summary>Copies a file (over the destination).</summary>
    Public Function FileCopy(ByVal stSource As String, ByVal stDestination As String, Optional ByRef stError As String = "") As Boolean
        Return Run(Sub() IO.File.Copy(stSource, stDestination, True), stError)
    End Function

    Public Function FileMove(ByVal stSource As String, ByVal stDestination As String, Optional ByRef stError As String = "") As Boolean
        Return Run(Sub()
                       If IO.File.Exists(stDestination) Then IO.File.Delete(stDestination)
                       IO.File.Move(stSource, stDestination)
                   End Sub, stError)
    End Function

    ''' <summary>Writes stText to the file in the encoding given (UTF-8 when none).</summary>
    Public Function FileTextWriteMeth2(ByVal stPath As String, ByVal stText As String, Optional ByVal oEncoding As Text.Encoding = Nothing, Optional ByRef stError As String = "") As Boolean
        Return Run(Sub() IO.File.WriteAllText(stPath, stText, If(oEncoding, Text.Encoding.UTF8)), stError)
    End Function

    Public Function DirectoryExists(ByVal stPath As String) As Boolean
        Return Not String.IsNullOrEmpty(stPath) AndAlso IO.Directory.Exists(stPath)
    End Function

    Public Function DirectoryCreate(ByVal stPath As String, Optional ByRef stError As String = "") As Boolean
        Return Run(Sub() IO.Directory.CreateDirectory(stPath), stError)
    End Function

    Public Function DirectoryDelete(ByVal stPath As String, Optional ByRef stError As String = "") As Boolean
        Return Run(Sub() IO.Directory.Delete(stPath, True), stError)
    End Function

    ''' <summary>Copies a folder and what it holds (over what is there).</summary>
    Public Function DirectoryCopy(ByVal stSource As String, ByVal stDestination As String, Optional ByRef stError As String = "") As Boolean
        Return Run(Sub() Microsoft.VisualBasic.FileIO.FileSystem.CopyDirectory(stSource, stDestination, True), stError)
    End Function

    ''' <summary>The full paths of the files of a folder.</summary>
    Public Function FilesListPath(ByVal stPath As String) As ArrayList
        Dim oList As New ArrayList
        If DirectoryExists(stPath) Then oList.AddRange(IO.Directory.GetFiles(stPath))
        Return oList
    End Function

    Private Function Run(ByVal oAction As Action, ByRef stError As String) As Boolean
        Try
            oAction()
            stError = String.Empty
            Return True
        Catch ex As Exception
            stError = ex.Message
            Return False
        End Try
    End Function

End Class
