' Runs a modal dialog for entering, copying or editing one address-book contact, with
' classification, kind, country, phones, mail, birth date and notes. The caller sets eFormType and
' oHandleParent, then calls Add or ModifyCopy. These copy the Address into strAddress, wire events
' once, localize and scale the form, fill the three combos and block on ShowDialog. OK_Click
' either writes to the database and the shared oDataSetMain itself (bUpdateMain True) or only
' fills strAddress for the caller. FormClosed turns the session flags into
' strAddress.bNeedUpdateData, which is handed back through the ByRef argument.
Imports GesFineBdd
Imports GesFineBdd.BddMod
Imports GesFineClass
Imports GesFineMsg


Public Class AddressBookForm
    ''' <summary>
    ''' Width and height the form is sized to. Both are passed to Set_ScaleVariableForm in
    ''' Presentation_F_AdB with the design size 540 x 505, and Add, ModifyCopy and Load read them
    ''' afterwards, so Presentation_F_AdB must run before they are used.
    ''' </summary>
    Private iSizeWidth, iSizeHeight As Integer

    ''' <summary>
    ''' Working Address for one session. It is set from the caller's argument on entry, read and
    ''' filled by the handlers, and assigned back to that ByRef argument after ShowDialog returns.
    ''' Its stNameDecrypted is also the baseline name for the duplicate check in TB_Name_Validated.
    ''' </summary>
    Private strAddress As Address

    ''' <summary>
    ''' Set True once an insert succeeds, or by OK when there is no database write; FormClosed then
    ''' gives bNeedUpdateData = True for Insert and Copie. Inside AddressBookForm_InitText a
    ''' parameter of the same name hides this field.
    ''' </summary>
    Private bAddContact As Boolean = False
    ''' <summary>
    ''' Set True when a classification is renamed or a delete is confirmed. It only raises
    ''' bNeedUpdateData when bUpdateMain is also True.
    ''' </summary>
    Private bModifyContact As Boolean = False
    ''' <summary>
    ''' Set True by OK in Modify mode. None of these three flags is reset anywhere in this class, so
    ''' they hold for the life of the form instance.
    ''' </summary>
    Private bModifyAllDataContact As Boolean = False

    ''' <summary>
    ''' True when this form writes the contact to the database and oDataSetMain itself. False when
    ''' it only fills strAddress and closes, leaving storage to the caller. It also decides whether
    ''' the last-added summary area is shown.
    ''' </summary>
    Private bUpdateMain As Boolean

    ''' <summary>
    ''' Window handle passed to CloseFormTopMost both while the form closes and after it has closed.
    ''' </summary>
    Public oHandleParent As IntPtr
    ''' <summary>
    ''' Must be set before Add or ModifyCopy is called. It picks the captions, how a duplicate name
    ''' is reset, the save path in OK_Click and the bNeedUpdateData rules in FormClosed.
    ''' </summary>
    Public eFormType As FormType

    ''' <summary>
    ''' Opens the dialog blank for a new contact and blocks until it closes. The classification
    ''' combo gets -1 as its selection, the date box starts unchecked and focus starts on the name.
    ''' InitText receives Not bUpdateMain, so with bUpdateBddSelected True the Insert branch uses
    ''' its bAddContact = False captions.
    ''' </summary>
    Public Sub Add(ByRef strAddressSelected As Address, ByVal bUpdateBddSelected As Boolean)
        Try
            'VERIFY IF THE plugin IS INSTALLED
            Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, Get_ConstantName()), "verifyplugininstalled", "verifypluginsettingtoform", New Object() {oRM.GetString(Get_MenuReplyAddressMail), True})

            ' Stored before the steps below, which read eFormType, bUpdateMain and
            ' strAddress.iIdHolder, oKind and stCodeCountry.
            strAddress = strAddressSelected
            bUpdateMain = bUpdateBddSelected

            '***************
            'MANAGE FORM
            '***************
            AddressBookForm_Init()
            'Set initial value of controls.
            AddressBookForm_InitText(Me, Not bUpdateMain)
            ' Also produces iSizeWidth and iSizeHeight, which the resizing a few lines below
            ' relies on.
            Presentation_F_AdB(Me)

            'COMBO CLASSIFICATION
            Get_AddressClassificationCombo(CB_Classification, Get_TableName_ADDRESS_CLASSIFICATION(), strAddress.iIdHolder, True, -1, AddressVariable.bGlobalInProgress)
            'COMBO KIND
            Get_GenreCombo(CB_Kind, Get_TableName_GENRE(), strAddress.oKind, True, AddressVariable.bGlobalInProgress)
            'COMBO COUNTRY
            Get_CountryCombo(CB_Country, Get_TableName_COUNTRY(), strAddress.stCodeCountry, True, AddressVariable.bGlobalInProgress)

            DTP_DateOfBirth.Checked = False
            TB_Name.Select()

            'MODIFY HEIGHT TO SHOW LAST DATA ADDED
            If bUpdateMain Then
                Dim iSplitterDistance As Integer

                ' The splitter position is read before the form grows by LastDataSplitScale and
                ' written back afterwards, so the resize does not move the splitter.
                iSplitterDistance = SplitContainer1.SplitterDistance
                Me.Size = New Size(iSizeWidth, iSizeHeight + LastDataSplitScale)
                SplitContainer1.SplitterDistance = iSplitterDistance

                L_LastData.Height = LastDataHeightScale
                L_LastData.Location = New Point(L_LastData.Location.X, LastDataLocationScale)
                L_LastData.Text = oRM.GetString("LASTDATAADDRESSINSERTED")
            Else
                ' Without a database write there is no last-added summary, so the label is hidden
                ' and the form keeps its base size.
                L_LastData.Visible = False
                Me.Size = New Size(iSizeWidth, iSizeHeight)
            End If

            ' TopMost brings the dialog above other windows as it opens, and AddressBookForm_Shown
            ' clears it again. ShowDialog blocks until the form is closed, by which time
            ' FormClosed has set strAddress.bNeedUpdateData.
            Me.TopMost = True
            Me.ShowDialog()


            ' Hands the working copy back to the caller, including bNeedUpdateData and any
            ' iIdAddress set by an insert. If an earlier step throws, this line is skipped and the
            ' error is shown instead.
            strAddressSelected = strAddress

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "ERRORGUI", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the dialog filled from the given Address, either to edit it (FormType.Modify) or to
    ''' copy it into a new contact (FormType.Copie), and blocks until it closes. Unlike Add, the
    ''' classification combo preselects strAddress.iIdClassification, InitText always gets False and
    ''' focus starts on Cancel.
    ''' </summary>
    Public Sub ModifyCopy(ByRef strAddressSelected As Address, ByVal bUpdateBddSelected As Boolean)
        Dim iSplitterDistance As Integer

        Try
            'VERIFY IF THE plugin IS INSTALLED
            Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, Get_ConstantName()), "verifyplugininstalled", "verifypluginsettingtoform", New Object() {oRM.GetString(Get_MenuReplyAddressMail), True})

            strAddress = strAddressSelected
            bUpdateMain = bUpdateBddSelected

            '***************
            'MANAGE FORM
            '***************
            AddressBookForm_Init()
            'Set initial value of controls.
            AddressBookForm_InitText(Me, False)
            Presentation_F_AdB(Me)

            'COMBO CLASSIFICATION
            Get_AddressClassificationCombo(CB_Classification, Get_TableName_ADDRESS_CLASSIFICATION(), strAddress.iIdHolder, True, strAddress.iIdClassification, AddressVariable.bGlobalInProgress)
            'COMBO KIND
            Get_GenreCombo(CB_Kind, Get_TableName_GENRE(), strAddress.oKind, True, AddressVariable.bGlobalInProgress)
            'COMBO COUNTRY
            Get_CountryCombo(CB_Country, Get_TableName_COUNTRY(), strAddress.stCodeCountry, True, AddressVariable.bGlobalInProgress)

            ' Controls show the decrypted fields; OK_Click later reads them back, trimmed, into
            ' the same fields.
            TB_Name.Text = strAddress.stNameDecrypted
            TB_Address1.Text = strAddress.stAddress1Decrypted
            TB_Address2.Text = strAddress.stAddress2Decrypted
            TB_Code.Text = strAddress.stCodeDecrypted
            TB_City.Text = strAddress.stCityDecrypted
            MTB_Phone1.Text = strAddress.stPhone1Decrypted
            MTB_Phone2.Text = strAddress.stPhone2Decrypted
            MTB_Phone3.Text = strAddress.stPhone3Decrypted
            ' Called directly so that the phone masks match the preselected country. The handler
            ' ignores its arguments and does nothing while AddressVariable.bGlobalInProgress is
            ' True.
            CB_Country_SelectedIndexChanged(Nothing, Nothing)
            TB_Mail.Text = strAddress.stEmailDecrypted
            CB_InMailingList.Checked = strAddress.bInMailingList
            ' A Date compared with Nothing is compared with its default value, so an Address with
            ' no stored birth date leaves the box unchecked. OK_Click writes Nothing back when the
            ' box is unchecked, which keeps the two in step.
            If strAddress.dDateOfBirth <> Nothing Then
                DTP_DateOfBirth.Checked = True
                DTP_DateOfBirth.Value = strAddress.dDateOfBirth
            Else
                DTP_DateOfBirth.Checked = False
            End If
            TB_Notes.Text = strAddress.stNoteDecrypted

            ' The enlarged last-added area is shown only for a copy that writes to the database;
            ' Modify never shows it.
            If bUpdateMain AndAlso eFormType = FormType.Copie Then

                iSplitterDistance = SplitContainer1.SplitterDistance
                Me.Size = New Size(iSizeWidth, iSizeHeight + LastDataSplitScale)

                SplitContainer1.SplitterDistance = iSplitterDistance

                L_LastData.Height = LastDataHeightScale
                L_LastData.Location = New Point(L_LastData.Location.X, LastDataLocationScale)
                L_LastData.Text = oRM.GetString("LASTDATAADDRESSINSERTED")
            Else

                L_LastData.Visible = False
                Me.Size = New Size(iSizeWidth, iSizeHeight)

            End If

            Cancel.Select()

            Me.TopMost = True
            Me.ShowDialog()


            strAddressSelected = strAddress
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "ERRORGUI", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    'INIZIALIZE OF FORM
    Private Sub AddressBookForm_Init()
        Try


            ' Handlers are attached only before the window first exists, so showing the same
            ' instance again does not attach them twice, which would run each handler twice per
            ' event. CB_Country.SelectedIndexChanged is not wired here because it uses a Handles
            ' clause.
            If Me.Created = False Then

                'MANAGE FORM
                AddHandler Me.Load, AddressOf Me.AddressBookForm_Load
                AddHandler Me.Shown, AddressOf Me.AddressBookForm_Shown
                AddHandler Me.FormClosing, AddressOf Me.AddressBookForm_FormClosing
                AddHandler Me.FormClosed, AddressOf Me.AddressBookForm_FormClosed
                ' Validated fires after focus leaves the name box, and that is when the
                ' duplicate-name check runs.
                AddHandler TB_Name.Validated, AddressOf Me.TB_Name_Validated

                AddHandler Me.OK.Click, AddressOf Me.OK_Click
                AddHandler Me.Cancel.Click, AddressOf Me.Cancel_Click
                AddHandler Me.Btn_ClassificationAdd.Click, AddressOf Me.Btn_ClassificationAdd_Click
                AddHandler Me.Btn_ClassificationModify.Click, AddressOf Me.Btn_ClassificationModify_Click
                AddHandler Me.Btn_ClassificationDel.Click, AddressOf Me.Btn_ClassificationDel_Click


                'IN KEY ENTER GO TO NEXT OBJECT
                AddHandler CB_Classification.KeyPress, AddressOf Me.CB_Classification_KeyPress
                AddHandler CB_Kind.KeyPress, AddressOf Me.CB_Kind_KeyPress

                AddHandler TB_Name.KeyPress, AddressOf Me.TB_Name_KeyPress
                AddHandler TB_Address1.KeyPress, AddressOf Me.TB_Address1_KeyPress
                AddHandler TB_Address2.KeyPress, AddressOf Me.TB_Address2_KeyPress
                AddHandler TB_Code.KeyPress, AddressOf Me.TB_Code_KeyPress
                AddHandler TB_City.KeyPress, AddressOf Me.TB_City_KeyPress
                AddHandler CB_Country.KeyPress, AddressOf Me.CB_Country_KeyPress
                AddHandler MTB_Phone1.KeyPress, AddressOf Me.MTB_Phone1_KeyPress
                AddHandler MTB_Phone2.KeyPress, AddressOf Me.MTB_Phone2_KeyPress
                AddHandler MTB_Phone3.KeyPress, AddressOf Me.MTB_Phone3_KeyPress
                AddHandler TB_Mail.KeyPress, AddressOf Me.TB_Mail_KeyPress
                ' The check box uses KeyDown with CB_KeyEnterToTab, while every other field uses
                ' KeyPress with TB_KeyEnterToTab.
                AddHandler CB_InMailingList.KeyDown, AddressOf Me.CB_InMailingList_KeyDown
                AddHandler DTP_DateOfBirth.KeyPress, AddressOf Me.DTP_DateOfBirth_KeyPress
            End If


        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "ERRORGUI", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    'INIZIALIZE OF STRING COMPONENT
    Private Function AddressBookForm_InitText(ByVal oF_AdB As AddressBookForm, ByVal bAddContact As Boolean) As Boolean

        ' Sets the window title, the OK and Cancel captions and L_Last from eFormType and the
        ' bAddContact parameter, then the field labels and the tooltips of the three
        ' classification buttons. Any exception makes it return False, and Add and ModifyCopy
        ' ignore the result.
        Try

            ' For Insert and Copie the captions depend on the parameter. Modify always uses the
            ' same pair as the True case and empties L_Last.
            Select Case oF_AdB.eFormType

                Case FormType.Insert, FormType.Copie

                    oF_AdB.Text = oRM.GetString("TITLE_P240_CONTACT")
                    If bAddContact = False Then
                        oF_AdB.OK.Text = "+ " & oRM.GetString("TITLE_P240_CONTACT")
                        oF_AdB.Cancel.Text = "+ " & oRM.GetString("P240_CLASSIFICATION")
                        oF_AdB.L_Last.Text = oRM.GetString("P240_COUNTRY")
                    Else
                        oF_AdB.OK.Text = "+ " & oRM.GetString("P240_CLASSIFICATION")
                        oF_AdB.Cancel.Text = "+ " & oRM.GetString("P240_GENRE")
                        oF_AdB.L_Last.Text = String.Empty
                    End If

                Case FormType.Modify
                    oF_AdB.Text = oRM.GetString("P240_MODIFY_TITLE")
                    oF_AdB.OK.Text = "+ " & oRM.GetString("P240_CLASSIFICATION")
                    oF_AdB.Cancel.Text = "+ " & oRM.GetString("P240_GENRE")
                    oF_AdB.L_Last.Text = String.Empty
            End Select


            'SET RESOURCE OF PROGRAM
            oF_AdB.L_Classification.Text = oRM.GetString("TB_ADDRESS_CLASSIFICATION")
            oF_AdB.L_Name.Text = oRM.GetString("TB_COMPANY_ADDRESSNAME")
            oF_AdB.L_Address.Text = oRM.GetString("TB_ADDRESS_ADDRESS")
            oF_AdB.L_CodeCity.Text = oRM.GetString("TB_ADDRESS_CODECITY")
            oF_AdB.L_Country.Text = oRM.GetString("TB_ADDRESS_COUNTRY")
            oF_AdB.L_Phone1.Text = oRM.GetString("TB_ADDRESS_PHONE1")
            oF_AdB.L_Phone2.Text = oRM.GetString("TB_ADDRESS_PHONE2")
            oF_AdB.L_Phone3.Text = oRM.GetString("TB_ADDRESS_PHONE3")
            oF_AdB.L_Mail.Text = oRM.GetString("TB_ADDRESS_MAIL")
            oF_AdB.CB_InMailingList.Text = oRM.GetString("TB_SEND_INFORMATION")
            oF_AdB.L_DateOfBirth.Text = oRM.GetString("TB_ADDRESS_DATEOFBIRTH")
            oF_AdB.L_Notes.Text = oRM.GetString("TB_NOTE")


            'TOOL TIP
            Dim oToolTip As New ToolTip
            ' A new ToolTip is created on each call; an AutoPopDelay of 10000 ms keeps each tip
            ' visible for ten seconds.
            oToolTip.AutoPopDelay = 10000
            oToolTip.SetToolTip(oF_AdB.Btn_ClassificationAdd, oRM.GetString("P240_CLASSIFICATION_HELP"))
            oToolTip.SetToolTip(oF_AdB.Btn_ClassificationModify, oRM.GetString("P240_GENRE_HELP"))
            oToolTip.SetToolTip(oF_AdB.Btn_ClassificationDel, oRM.GetString("P240_COUNTRY_HELP"))


            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function

    'SET FONT AND SIZE CONTROLS OF FORM
    Public Function Presentation_F_AdB(ByVal oF_AdB As AddressBookForm) As Boolean
        ' Applies the icon, button images and oFontMain, scales the form for high DPI and derives
        ' iSizeWidth and iSizeHeight from the 540 x 505 design size. It is Public and takes the
        ' form as an argument, and it returns False instead of throwing on any error.
        Try
            oF_AdB.Icon = oIconLogoGesFine

            oF_AdB.Btn_ClassificationAdd.Image = oIcon.ImageList_generic.Images(Get_ImageAddAddress)
            oF_AdB.Btn_ClassificationModify.Image = oIcon.ImageList_generic.Images(Get_ImageQuestion)
            oF_AdB.Btn_ClassificationDel.Image = oIcon.ImageList_generic.Images(Get_ImageClose)


            oF_AdB.Font = oFontMain

            'SCALE FOR BIG DPI
            Set_ScalePanel(oF_AdB, oF_AdB.Controls, Nothing)
            Set_ScaleVariableForm(oF_AdB, 540, 505, iSizeWidth, iSizeHeight)

            ' The three key fields get the main font with Bold added to its existing style.
            oF_AdB.CB_Classification.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            oF_AdB.CB_Kind.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))
            oF_AdB.TB_Name.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))

            ' One point smaller than the main font: with a 9-point oFontMain the label gets 8
            ' points, with Regular passed to Set_FontStyleAddOnly.
            oF_AdB.L_LastData.Font = New Font(oFontMain.Name, oFontMain.Size - 1, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Regular))

            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function

#Region "EVENT FORM"
    Private Sub AddressBookForm_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Runs when the dialog first loads. It sets the minimum size and the duplicate-check
        ' baseline after Add or ModifyCopy has filled the controls, then sets the help topic and
        ' asks the plugin for its status.
        Try
            'SET MINIMUM SIZE OF THE FORM
            If eFormType = FormType.Insert AndAlso bUpdateMain Then
                ' Only Insert with bUpdateMain reserves room for the last-added area in the
                ' minimum. A Copie form that ModifyCopy has enlarged gets the base minimum.
                Me.MinimumSize = New Size(iSizeWidth, iSizeHeight + LastDataSplitScale)
            Else
                Me.MinimumSize = New Size(iSizeWidth, iSizeHeight)
            End If
            ' Takes the name box as the baseline for TB_Name_Validated: empty for Add, the current
            ' name for ModifyCopy. In Modify with the name Abc, typing ABC compares equal because
            ' case is ignored, so no database check is made.
            strAddress.stNameDecrypted = TB_Name.Text

            'SET HELP FORM
            HelpProvider.HelpNamespace = GetXml_KeyString(XmlDocReference, "HELP_P240_ADDRESS_BOOK", String.Empty)

            Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, Get_ConstantName()), "verifyplugininstalled", "pregetstatusplugin", New Object() {True})


        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "ERRORGUI", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub AddressBookForm_Shown(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Clears the TopMost set just before ShowDialog, so the dialog no longer stays above other
        ' windows once it is visible.
        Me.TopMost = False
    End Sub

    Private Sub AddressBookForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        ' Called with True while the form is closing and again with False once it has closed.
        CloseFormTopMost(sender, oHandleParent, True)
    End Sub

    Private Sub AddressBookForm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)


        Try
            CloseFormTopMost(sender, oHandleParent, False)

            ' Drops the classification, genre and country tables from the shared oDataSetMain if
            ' they are present, so the dataset no longer holds them after the dialog.
            If oDataSetMain IsNot Nothing Then

                If oDataSetMain.Tables(Get_TableName_ADDRESS_CLASSIFICATION()) IsNot Nothing Then oDataSetMain.Tables.Remove(Get_TableName_ADDRESS_CLASSIFICATION())
                If oDataSetMain.Tables(Get_TableName_GENRE()) IsNot Nothing Then oDataSetMain.Tables.Remove(Get_TableName_GENRE())
                If oDataSetMain.Tables(Get_TableName_COUNTRY()) IsNot Nothing Then oDataSetMain.Tables.Remove(Get_TableName_COUNTRY())

            End If

            ' These flags tell the caller whether to reload its data. FormType.Copie is handled
            ' the same way as FormType.Insert.
            Select Case eFormType

                ' For Insert and Copie any successful insert wins. Otherwise only a classification
                ' change made with bUpdateMain True asks for a reload. This overwrites any
                ' bNeedUpdateData already set in OK_Click.
                Case FormType.Insert, FormType.Copie
                    If bAddContact Then
                        strAddress.bNeedUpdateData = True
                    Else
                        If bModifyContact AndAlso bUpdateMain Then
                            strAddress.bNeedUpdateData = True
                        Else
                            strAddress.bNeedUpdateData = False
                        End If
                    End If


                Case FormType.Modify
                    ' AndAlso binds tighter than OrElse, so this reads bModifyAllDataContact
                    ' OrElse (bModifyContact AndAlso bUpdateMain). Example: Modify with
                    ' bUpdateMain False, a renamed classification and OK never pressed gives
                    ' False.
                    If bModifyAllDataContact OrElse bModifyContact AndAlso bUpdateMain Then
                        strAddress.bNeedUpdateData = True
                    Else
                        strAddress.bNeedUpdateData = False
                    End If
            End Select

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "ERRORGUI", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub TB_Name_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Checks only when the trimmed name differs, ignoring case, from
        ' strAddress.stNameDecrypted. Stored names are decrypted one by one below, so every
        ' non-deleted name of the holder is loaded and compared in memory.
        Try
            'IF THE NAME HAS CHANGED

            If String.Compare(TB_Name.Text.Trim, strAddress.stNameDecrypted, True) <> 0 Then


                'VERIFY IF ADDRESS IS DUPLICATE
                Dim stQuery As String = "SELECT NameX FROM " & Get_TableName_ADDRESS() & " WHERE IdDelete=0 and (IdHolder=" & strAddress.iIdHolder & ")"
                ' Rows go into a temporary table named after the address table plus _Ctrl, which
                ' is removed again after the loop.
                LoadTableBddInTableDts(Get_TableName_ADDRESS() & "_Ctrl", stQuery, oConnection, oDataSetMain, Nothing)

                Dim bNameExist As Boolean = False

                ' The key is built from id 0 and the holder's id; the classification buttons
                ' encrypt names with the same pair.
                Dim oEncrypt As New EncryptData(Get_StringId(0, Integer.MaxValue), Get_StringId(strAddress.iIdHolder, Integer.MaxValue))


                ' The loop stops at the first decrypted name that equals the trimmed text,
                ' ignoring case.
                For Each oRow As DataRow In oDataSetMain.Tables(Get_TableName_ADDRESS() & "_Ctrl").Rows

                    'STOP IF THE NAME ALREADY EXISTS
                    If String.Compare(oEncrypt.DecryptData(oRow(Get_ColumnNameX()).ToString), TB_Name.Text.Trim, True) = 0 Then
                        bNameExist = True
                        Exit For
                    End If
                Next
                ' Removing the temporary table lets the next check load it again under the same
                ' name.
                oDataSetMain.Tables.Remove(Get_TableName_ADDRESS() & "_Ctrl")

                ' On a duplicate, Modify restores the baseline name and Insert or Copie empty the
                ' box. Focus then returns to the name before the message is shown.
                If bNameExist Then
                    Select Case eFormType
                        Case FormType.Modify
                            TB_Name.Text = strAddress.stNameDecrypted
                        Case FormType.Insert, FormType.Copie
                            TB_Name.Text = String.Empty
                    End Select

                    TB_Name.Select()
                    oMsg.ShowDialog(oRM.GetString("ERROR_DUPLICATE_NAME_ADDRESS"), oRM.GetString("ERROR_DUPLICATE"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End If


        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "ERRORGUI", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    'COMMAND BUTTON PROPERTY
    Private Sub OK_Click(ByVal sender As Object, ByVal e As EventArgs)

        Dim oAddressDatarowFound() As DataRow
        Dim stNameSmall As String
        Dim oAddressDataRow() As DataRow
        Dim stQuery As String

        ' Validates the name and mail, copies every control into strAddress, then saves according
        ' to eFormType. With bUpdateMain it writes to the database and oDataSetMain; otherwise it
        ' only sets flags and closes. A database Modify closes the form, while a database Insert
        ' or Copie keeps it open, cleared for the next contact.
        Try

            'VERIFY IF THE plugin IS INSTALLED
            Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, Get_ConstantName()), "verifyplugininstalled", "verifypluginsettingtoform", New Object() {oRM.GetString(Get_MenuReplyAddressMail), True})

            ' An empty or all-blank name stops here with a message, and nothing is saved.
            If TB_Name.Text.Trim = String.Empty Then
                oMsg.ShowDialog(oRM.GetString("NAME_OBLIGATORY"), oRM.GetString("ERROR_DUPLICATE"), MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else

                ' Mail is checked only when the box is not empty. A failing check just moves focus
                ' to the mail box and saves nothing.
                If TB_Mail.Text <> String.Empty AndAlso Not Ctrl_EmailCheck(TB_Mail.Text) Then
                    TB_Mail.Select()
                Else

                    'FILL WITH NEW DATA
                    strAddress.stNameDecrypted = TB_Name.Text.Trim
                    ' Any value not above zero is stored as 0, the same as no classification; a
                    ' SelectedValue of Nothing converts to 0 through CInt.
                    If CInt(CB_Classification.SelectedValue) > 0 Then
                        strAddress.iIdClassification = CInt(CB_Classification.SelectedValue)
                    Else
                        strAddress.iIdClassification = 0
                    End If
                    ' Kind is stored as a GenreLegal value, with zero or less mapped to
                    ' GenreLegal.None.
                    If CInt(CB_Kind.SelectedValue) > 0 Then
                        strAddress.oKind = CType(CInt(CB_Kind.SelectedValue), GenreLegal)
                    Else
                        strAddress.oKind = GenreLegal.None
                    End If
                    strAddress.stAddress1Decrypted = TB_Address1.Text.Trim
                    strAddress.stAddress2Decrypted = TB_Address2.Text.Trim
                    strAddress.stCodeDecrypted = TB_Code.Text.Trim
                    strAddress.stCityDecrypted = TB_City.Text.Trim
                    strAddress.stCodeCountry = CB_Country.SelectedValue.ToString
                    strAddress.stPhone1Decrypted = MTB_Phone1.Text.Trim
                    strAddress.stPhone2Decrypted = MTB_Phone2.Text.Trim
                    strAddress.stPhone3Decrypted = MTB_Phone3.Text.Trim
                    strAddress.stEmailDecrypted = TB_Mail.Text.Trim
                    strAddress.bInMailingList = CB_InMailingList.Checked
                    strAddress.stNoteDecrypted = TB_Notes.Text.Trim
                    ' An unchecked date stores Nothing, which ModifyCopy later reads back as no
                    ' birth date.
                    If DTP_DateOfBirth.Checked Then
                        strAddress.dDateOfBirth = DTP_DateOfBirth.Value
                    Else
                        strAddress.dDateOfBirth = Nothing
                    End If

                    Select Case eFormType


                        Case FormType.Modify
                            If bUpdateMain Then
                                ' An empty query from Update_Address skips everything below and
                                ' leaves the form open with no message.
                                stQuery = Update_Address(strAddress, False)
                                Dim stErrorSQL As String = String.Empty
                                If stQuery <> String.Empty Then
                                    ' On failure the SQL error text comes back in stErrorSQL and
                                    ' is shown at the end of this branch; the form stays open.
                                    If ExecuteSQLNonQuery(stQuery, oConnection, True, False, True, Nothing, stErrorSQL) Then

                                        'SET HAVE YOU DONE SOME MODIFY
                                        bModifyAllDataContact = True

                                        'UPDATE DATASET 
                                        strAddress.bNeedUpdateData = True

                                        'UPDATE DATA BDD IN TABLE ADDRESSCOMMUNICATION
                                        If oDataSetMain.Tables(Get_TableName_ADDRESSCOMMUNICATION()) IsNot Nothing Then
                                            ' Rows of the address-communication table that belong
                                            ' to this address. Each one is matched against a
                                            ' partner row that points at it and already carries
                                            ' the new display name.
                                            oAddressDatarowFound = oDataSetMain.Tables(Get_TableName_ADDRESSCOMMUNICATION()).Select(Get_ColumnNameIdAddress() & "=" & strAddress.iIdAddress)
                                            stQuery = String.Empty
                                            stNameSmall = strAddress.stNameDecrypted
                                            ' With a kind set, the display name is the kind text,
                                            ' one space, then the name. GenreLegal.None (zero) leaves
                                            ' the name alone.
                                            If strAddress.oKind > 0 Then
                                                stNameSmall = Get_Genre(strAddress.oKind) + SpaceEx(1) + strAddress.stNameDecrypted
                                            End If
                                            For Each oAddressValidateDataRow As DataRow In oAddressDatarowFound
                                                ' A partner has Regarding set to the address value,
                                                ' IdRegarding equal to this row's Id, the same
                                                ' IdHolder and Incoming, and SendTo equal to the new
                                                ' display name.
                                                oAddressDataRow = oDataSetMain.Tables(Get_TableName_ADDRESSCOMMUNICATION()).Select(Get_ColumnNameRegarding() & "=" & Get_RegardingRegardingAddress() & " and " & Get_ColumnNameIdRegarding() & "=" & _
                                                                                                                                 CStr(CInt(oAddressValidateDataRow(Get_ColumnNameId()))) & " and " & Get_ColumnNameIdHolder() & "=" & _
                                                                                                                                 CStr(CInt(oAddressValidateDataRow(Get_ColumnNameIdHolder()))) & " and " & Get_ColumnNameIncoming() & "=" & _
                                                                                                                                 CBool(oAddressValidateDataRow(Get_ColumnNameIncoming())).ToString & " and " & Get_ColumnNameSendTo() & "=" & _
                                                                                                                                 SQLQuoteSecure(stNameSmall))
                                                ' For a partner, three statements are queued: move
                                                ' IdRegarding references in ADDRESSCOMMUNICATION and
                                                ' REGARDING from the partner's Id to this row's Id,
                                                ' then delete the REGARDING row with the partner's
                                                ' Id. Example: this row Id 12 and partner Id 30 turn
                                                ' every IdRegarding 30 into 12 and delete REGARDING
                                                ' row 30. Only the first partner is used, and all
                                                ' queued statements run in one call after the loop.
                                                If oAddressDataRow.Length > 0 Then
                                                    stQuery = stQuery & Environment.NewLine & "UPDATE " & Get_TableName_ADDRESSCOMMUNICATION() & " SET " & Get_ColumnNameIdRegarding() & "=" & oAddressValidateDataRow(Get_ColumnNameId()).ToString & _
                                                        " WHERE (" & Get_ColumnNameIdRegarding() & "=" & oAddressDataRow(0)(Get_ColumnNameId()).ToString & ")"
                                                    stQuery = stQuery & Environment.NewLine & "UPDATE " & Get_TableName_REGARDING() & " SET " & Get_ColumnNameIdRegarding() & "=" & oAddressValidateDataRow(Get_ColumnNameId()).ToString & _
                                                        " WHERE (" & Get_ColumnNameIdRegarding() & "=" & oAddressDataRow(0)(Get_ColumnNameId()).ToString & ")"
                                                    stQuery = stQuery & Environment.NewLine & "DELETE FROM " & Get_TableName_REGARDING() & " WHERE (" & Get_ColumnNameId() & "=" & _
                                                        oAddressDataRow(0)(Get_ColumnNameId()).ToString & ")"
                                                    ' Delete only marks the row Deleted; later Select
                                                    ' calls skip it, and AcceptChanges below removes it.
                                                    oAddressDataRow(0).Delete()
                                                End If
                                            Next

                                            'UPDATE DATABASE
                                            If stQuery <> String.Empty Then ExecuteSQLNonQuery(stQuery, oConnection, True, True, True, Nothing, String.Empty)

                                            'UPDATE ROW IN DATATABLE
                                            oAddressDatarowFound = oDataSetMain.Tables(Get_TableName_ADDRESSCOMMUNICATION()).Select(Get_ColumnNameIdAddress() & "=" & strAddress.iIdAddress)
                                            ' The reselected rows leave out deleted partners. Each
                                            ' one gets the display name in X and the plain name in
                                            ' NameX.
                                            For Each oAddressValidateDataRow As DataRow In oAddressDatarowFound
                                                oAddressValidateDataRow(Get_ColumnNameX()) = stNameSmall
                                                oAddressValidateDataRow(Get_ColumnNameNameX()) = strAddress.stNameDecrypted
                                            Next

                                            ' Commits these edits and removes the rows marked
                                            ' Deleted from the table.
                                            oDataSetMain.Tables(Get_TableName_ADDRESSCOMMUNICATION()).AcceptChanges()
                                        End If


                                        'KEEP TRACK ADDRESS IN DATASET
                                        If oDataSetMain.Tables(Get_TableName_ADDRESS()) IsNot Nothing Then

                                            Dim oAddressRowInTable As DataRow
                                            ' Rows.Find works only when the address table has a
                                            ' primary key; the key looked up is iIdAddress.
                                            oAddressRowInTable = oDataSetMain.Tables(Get_TableName_ADDRESS()).Rows.Find(strAddress.iIdAddress)

                                            If oAddressRowInTable IsNot Nothing Then

                                                ' Values are copied by position, so the row from
                                                ' Set_AddressToDataRow must have the address table's
                                                ' columns in the same order.
                                                Dim oAddressRow As DataRow = Set_AddressToDataRow(strAddress)

                                                For iIndex As Integer = 0 To oAddressRow.ItemArray.Length - 1
                                                    oAddressRowInTable(iIndex) = oAddressRow.ItemArray(iIndex)
                                                Next

                                                oDataSetMain.Tables(Get_TableName_ADDRESS()).AcceptChanges()
                                            End If

                                        End If

                                        ' A database Modify ends the dialog here. FormClosed keeps
                                        ' bNeedUpdateData True because bModifyAllDataContact is
                                        ' set.
                                        Me.Close()

                                    Else
                                        oMsg.ShowDialog(oRM.GetString("QUERY_ERROR") + Environment.NewLine + Environment.NewLine + stErrorSQL, "ERROR_P_INSERT", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    End If
                                End If
                            Else

                                'SET HAVE YOU DONE SOME MODIFY
                                bModifyAllDataContact = True

                                'UPDATE DATASET 
                                strAddress.bNeedUpdateData = True
                                ' Nothing is written without bUpdateMain; the caller gets the
                                ' filled strAddress and stores it.
                                Me.Close()
                            End If


                        Case FormType.Insert, FormType.Copie
                            If bUpdateMain Then

                                'INSERT ADDRESS IN DATABASE 
                                stQuery = Add_Address(strAddress, False)
                                Dim stErrorSQL As String = String.Empty


                                ' An empty query from Add_Address leaves the form open, with
                                ' nothing saved and no message.
                                If stQuery <> String.Empty Then

                                    If ExecuteSQLNonQuery(stQuery, oConnection, True, False, True, Nothing, stErrorSQL) Then


                                        'SET HAVE YOU DONE SOME MODIFY
                                        bAddContact = True

                                        'GET Id IN BASE DE DONNEE
                                        strAddress.iIdAddress = Get_IdMaxTableNoInDataset(Get_ColumnNameId(), New Integer() {strAddress.iIdHolder}, New String() {Get_ColumnNameIdHolder()}, Get_TableName_ADDRESS(), oConnection, oDataSetMain)

                                        'KEEP TRACK ADDRESS IN DATASET
                                        If oDataSetMain.Tables(Get_TableName_ADDRESS()) IsNot Nothing Then
                                            ' The row added here carries the Id just read back
                                            ' through Get_IdMaxTableNoInDataset over the Id
                                            ' column, filtered by this holder.
                                            oDataSetMain.Tables(Get_TableName_ADDRESS()).Rows.Add(Set_AddressToDataRow(strAddress))
                                            oDataSetMain.Tables(Get_TableName_ADDRESS()).AcceptChanges()
                                        End If

                                        'SHOW IN LAST DATA ADD
                                        Dim stTextData As String = oRM.GetString("LAST") & ": " & TB_Name.Text.Trim
                                        ' The summary starts with the name line, then adds a
                                        ' classification line and a mail line only when those
                                        ' boxes are not empty. Example: name Abc with both empty
                                        ' gives one line, the LAST text, a colon and Abc.
                                        If CB_Classification.Text <> String.Empty Then stTextData = stTextData & Environment.NewLine & oRM.GetString("TB_ADDRESS_CLASSIFICATION") & ": " & CB_Classification.Text
                                        If TB_Mail.Text <> String.Empty Then stTextData = stTextData & Environment.NewLine & oRM.GetString("TB_ADDRESS_MAIL") & ": " & TB_Mail.Text
                                        L_LastData.Text = stTextData
                                        Presentation_LastDataAdd(L_LastData)

                                        'CLEAR FOR NEW ADD ADDRESS
                                        TB_Name.Text = String.Empty
                                        ' Resetting the baseline to empty keeps TB_Name_Validated
                                        ' comparing against the now empty name box.
                                        ' Classification, kind and country keep their selections
                                        ' for the next contact.
                                        strAddress.stNameDecrypted = String.Empty
                                        TB_Address1.Text = String.Empty
                                        TB_Address2.Text = String.Empty
                                        TB_Code.Text = String.Empty
                                        TB_City.Text = String.Empty
                                        MTB_Phone1.Text = String.Empty
                                        MTB_Phone2.Text = String.Empty
                                        MTB_Phone3.Text = String.Empty
                                        TB_Mail.Text = String.Empty
                                        CB_InMailingList.Checked = False
                                        DTP_DateOfBirth.Checked = False
                                        TB_Notes.Text = String.Empty

                                        'SET ON NAME CONTROL FOR ADD ANOTHER ADDRESS
                                        TB_Name.Select()
                                    Else
                                        oMsg.ShowDialog(oRM.GetString("QUERY_ERROR") + Environment.NewLine + Environment.NewLine + stErrorSQL, "ERROR_P_INSERT", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    End If
                                End If
                            Else
                                'SET HAVE YOU DONE SOME MODIFY
                                bAddContact = True

                                'UPDATE DATASET 
                                strAddress.bNeedUpdateData = True

                                'CLOSE WINDOWS
                                Me.Close()
                            End If

                    End Select
                End If
            End If

            If eFormType <> FormType.Modify Then
                ' Runs after every OK outside Modify, including the early exits for a missing name
                ' or a bad mail and after a failed query.
                Run_SubStaticFromPlugin(IO.Path.Combine(My.Application.Info.DirectoryPath, Get_ConstantName()), "verifyplugininstalled", "pregetstatusplugin", New Object() {True})
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, "ERRORGUI", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub Cancel_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' Closing here still runs FormClosed, which sets bNeedUpdateData from whatever flags
            ' were raised before Cancel.
            Me.Close()
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, "ERRORGUI", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub Btn_ClassificationAdd_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Dim stError As String = String.Empty
            Dim oArrayList As New Collections.ArrayList
            ' F_Kind is opened with FormType.Insert and empty text. On return stError holds the
            ' text to store, and empty means nothing is added.
            oArrayList.Add(FormType.Insert)
            oArrayList.Add(String.Empty)

            Dim oOpenForm As New F_Kind

            oOpenForm.oHandleParent = Me.Handle
            oOpenForm.Open(Me, oArrayList, stError)


            'FILL COMBO AFTER ADD NEW CLASSIFICATION
            If stError <> String.Empty Then

                ' Encrypted with the same holder key pair that TB_Name_Validated uses, then
                ' inserted for this holder. Adding does not raise bModifyContact.
                Dim oEncrypt As New EncryptData(Get_StringId(0, Integer.MaxValue), Get_StringId(strAddress.iIdHolder, Integer.MaxValue))
                Dim stQueryAdd As String = "INSERT INTO " & Get_TableName_ADDRESS_CLASSIFICATION() & "(" & Get_ColumnNameIdHolder() & "," & Get_ColumnNameX() & ") VALUES(" & strAddress.iIdHolder & ",'" & oEncrypt.EncryptData(stError) & "')"

                Dim stErrorSQL As String = String.Empty

                'EXECUTE QUESTION ON BDD
                If Not ExecuteSQLNonQuery(stQueryAdd, oConnection, True, False, True, Nothing, stErrorSQL) Then
                    ' A failed insert shows the SQL error, but the combo below is refilled either
                    ' way.
                    oMsg.ShowDialog(oRM.GetString("QUERY_ERROR") + Environment.NewLine + Environment.NewLine + stErrorSQL, "ERROR_P_INSERT", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If

                ' The current selection is read before the refill and passed as the value to
                ' reselect.
                Get_AddressClassificationCombo(CB_Classification, Get_TableName_ADDRESS_CLASSIFICATION(), strAddress.iIdHolder, True, CInt(CB_Classification.SelectedValue), AddressVariable.bGlobalInProgress)
            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, "ERRORGUI", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub


    Private Sub Btn_ClassificationModify_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' Index 0 is excluded, so the first combo entry can be neither renamed nor deleted.
            If CB_Classification.SelectedIndex > 0 Then
                'MODIFY NAME CLASSIFICATION IN BDD
                Dim stError As String = String.Empty
                Dim oArrayList As New Collections.ArrayList
                oArrayList.Add(FormType.Modify)
                ' F_Kind gets FormType.Modify and the current classification text. A non-empty
                ' stError on return is the new name.
                oArrayList.Add(CB_Classification.Text)

                Dim oOpenForm As New F_Kind

                oOpenForm.oHandleParent = Me.Handle
                oOpenForm.Open(Me, oArrayList, stError)

                'UPDATE DATA IN THE COMBO AFTER MODIFY NAME CLASSIFICATION
                If stError <> String.Empty Then
                    ' Raised before the update runs, so FormClosed asks for a reload when
                    ' bUpdateMain is True.
                    bModifyContact = True

                    'UPDATE NAME CLASSIFICATION IN BDD
                    Dim oEncrypt As New EncryptData(Get_StringId(0, Integer.MaxValue), Get_StringId(strAddress.iIdHolder, Integer.MaxValue))
                    Dim iCodeClassifcation As Integer = CInt(CB_Classification.SelectedValue)
                    Dim stQuery As String = String.Concat("UPDATE " & Get_TableName_ADDRESS_CLASSIFICATION() & " SET " & Get_ColumnNameX() & "='", oEncrypt.EncryptData(stError), "' WHERE (" & Get_ColumnNameId() & "=", CStr(iCodeClassifcation), ")")
                    ' The result of this update is not checked. The combo is then refilled with
                    ' the same Id selected.
                    ExecuteSQLNonQuery(stQuery, oConnection, True, True, True, Nothing, String.Empty)

                    Get_AddressClassificationCombo(CB_Classification, Get_TableName_ADDRESS_CLASSIFICATION(), strAddress.iIdHolder, True, CInt(CB_Classification.SelectedValue), AddressVariable.bGlobalInProgress)
                End If
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, "ERRORGUI", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    Private Sub Btn_ClassificationDel_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim iCodeClassification As Integer
        Dim iCount As Integer
        Dim stQuery As String

        Try
            ' The confirmation defaults to No through Button2. bModifyContact is raised as soon as
            ' the user answers Yes, even if the delete is then refused.
            If CB_Classification.SelectedIndex > 0 AndAlso oMsg.ShowDialog(String.Format(oRM.GetString("P240_CLASSIFICATION_DELETE"), CB_Classification.Text.ToString.ToUpper), oRM.GetString("ERROR_DUPLICATE"), MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                bModifyContact = True
                iCodeClassification = CInt(CB_Classification.SelectedValue)

                'COUNT ADDRESSES THAT USE THE CLASSIFICATION
                stQuery = "SELECT " & Get_ColumnNameId() & " FROM " & Get_TableName_ADDRESS() & " WHERE (" & Get_ColumnNameIdHolder() & "=" & CStr(strAddress.iIdHolder) & " and IdClassification=" & CStr(iCodeClassification) & ")"
                ' Counts the holder's addresses that use the classification. There is no IdDelete
                ' filter here, unlike the duplicate check, so addresses marked deleted also block
                ' the delete.
                LoadTableBddInTableDts(Get_TableName_ADDRESS() & "_Ctrl", stQuery, oConnection, oDataSetMain, Nothing)
                iCount = oDataSetMain.Tables(Get_TableName_ADDRESS() & "_Ctrl").Rows.Count
                oDataSetMain.Tables.Remove(Get_TableName_ADDRESS() & "_Ctrl")

                ' Deletes only when no address uses the classification, then refills with -1 as
                ' the selection; otherwise it explains why nothing was removed.
                If iCount = 0 Then
                    'DELETE CLASSIFICATION IN BDD
                    stQuery = "DELETE FROM " & Get_TableName_ADDRESS_CLASSIFICATION() & " WHERE (" & Get_ColumnNameId() & "=" & CStr(iCodeClassification) & ")"
                    ExecuteSQLNonQuery(stQuery, oConnection, True, True, True, Nothing, String.Empty)

                    Get_AddressClassificationCombo(CB_Classification, Get_TableName_ADDRESS_CLASSIFICATION(), strAddress.iIdHolder, True, -1, AddressVariable.bGlobalInProgress)
                Else
                    oMsg.ShowDialog(oRM.GetString("P240_CLASSIFICATION_IN_USE") + Environment.NewLine + Environment.NewLine + oRM.GetString("P240_CLASSIFICATION_NOT_DELETED"), oRM.GetString("ERROR_DUPLICATE"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message + Environment.NewLine + ex.StackTrace, "ERRORGUI", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    'COMPONENT PROPERTY
    'COMBOBOX
    Private Sub CB_Classification_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        TB_KeyEnterToTab(e)
    End Sub

    Private Sub CB_Kind_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        TB_KeyEnterToTab(e)
    End Sub

    'TEXTBOX
    Private Sub TB_Name_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        TB_KeyEnterToTab(e)
    End Sub

    Private Sub TB_Address1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        TB_KeyEnterToTab(e)
    End Sub

    Private Sub TB_Address2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        TB_KeyEnterToTab(e)
    End Sub

    Private Sub TB_Code_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        TB_KeyEnterToTab(e)
    End Sub

    Private Sub TB_City_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        TB_KeyEnterToTab(e)
    End Sub

    Private Sub CB_Country_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        TB_KeyEnterToTab(e)
    End Sub

    Private Sub CB_Country_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_Country.SelectedIndexChanged
        Try
            ' Does nothing while AddressVariable.bGlobalInProgress is True; the combo loaders also
            ' receive this flag. The United States code puts the US mask on all three phones. Any
            ' other code clears the mask, and an empty Mask lets the boxes accept free text.
            If AddressVariable.bGlobalInProgress = False Then
                If CB_Country.SelectedValue.ToString = Get_CodeIsoCountryUnitedStat() Then
                    MTB_Phone1.Mask = Get_MaskPhoneNumberUSA()
                    MTB_Phone2.Mask = Get_MaskPhoneNumberUSA()
                    MTB_Phone3.Mask = Get_MaskPhoneNumberUSA()
                Else
                    MTB_Phone1.Mask = String.Empty
                    MTB_Phone2.Mask = String.Empty
                    MTB_Phone3.Mask = String.Empty
                End If
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & Environment.NewLine & ex.StackTrace, "ERRORGUI", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try
    End Sub

    'MASK
    Private Sub MTB_Phone1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        TB_KeyEnterToTab(e)
    End Sub
    Private Sub MTB_Phone2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        TB_KeyEnterToTab(e)
    End Sub
    Private Sub MTB_Phone3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        TB_KeyEnterToTab(e)
    End Sub
    Private Sub TB_Mail_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        TB_KeyEnterToTab(e)
    End Sub


    'CHECKBOX
    Private Sub CB_InMailingList_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        CB_KeyEnterToTab(e)
    End Sub

    Private Sub DTP_DateOfBirth_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        TB_KeyEnterToTab(e)
    End Sub

#End Region

End Class
