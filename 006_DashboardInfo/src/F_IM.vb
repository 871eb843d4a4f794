' Drives a dashboard tile that shows a welcome label, today's date, the next price import date and
' a rotating .jpg image from the plugin's image folder. The delegate fields expose the
' translation, presentation and refresh routines to callers. Presentation_F_IM picks the image
' after the one stored in the XML settings. Split_Info_SizeChanged then sizes the parent container
' to that image's aspect ratio. The module flag bGlobalInProgress is global, so every tile
' instance shares it, and it stops a resize from re-entering itself. Get_ImportDate reads the
' non-cash securities first and then the latest PriceDateNext among their price imports.
Imports System.IO
Imports GesFineBdd.BddMod
Imports GesFineBdd.ClBddFileFolder
Imports GesFineClass
Imports System.Resources
Imports System.Windows.Forms

Public Module InfoVariable

#Region "Variable"

    ''' <summary>
    ''' Set while Split_Info_SizeChanged is resizing. A size change raised meanwhile with a non-null
    ''' sender, from this tile or any other, is ignored.
    ''' </summary>
    Public bGlobalInProgress As Boolean = False

#End Region

End Module

Public Class F_IM

#Region "Variable"

    'Delegate
    Public Delegate Sub Translate_F_IMDelegateHandler(ByVal oF_IM As F_IM)
    ''' <summary>
    ''' Translate_F_IM is a Boolean Function bound to a Sub delegate, so relaxed delegate conversion
    ''' throws its return value away.
    ''' </summary>
    Public Translate_F_IMDelegate As Translate_F_IMDelegateHandler = AddressOf Translate_F_IM
    Public Delegate Sub Presentation_F_IMDelegateHandler(ByVal oF_IM As F_IM)
    Public Presentation_F_IMDelegate As Presentation_F_IMDelegateHandler = AddressOf Presentation_F_IM
    Public Delegate Sub Get_WelcomeDelegateHandler()
    Public Get_WelcomeDelegate As Get_WelcomeDelegateHandler = AddressOf Get_Welcome
    Public Delegate Sub Get_DateTodayDelegateHandler()
    Public Get_DateTodayDelegate As Get_DateTodayDelegateHandler = AddressOf Get_DateToday
    Public Delegate Sub Get_PriceDateImportSecurityWithoutSourceDelegateHandler()
    ''' <summary>
    ''' Declared with the parameterless Get_WelcomeDelegateHandler type, and invoking it runs
    ''' Get_ImportDate.
    ''' </summary>
    Public Get_PriceDateImportSecurityWithoutSourceDelegate As Get_WelcomeDelegateHandler = AddressOf Get_ImportDate

#End Region

#Region "Method"

    ''' <summary>
    ''' Subscribes only while the form is not yet created, so a call after creation adds no second
    ''' subscription.
    ''' </summary>
    Public Sub Handler_F_IM()

        Try

            'Verifie si la form F_IM est deja charge
            If Me.Created = True Then
            Else

                'Handler correspond a une gestion d'evennement
                AddHandler Split_Info.SizeChanged, AddressOf Split_Info_SizeChanged

            End If

        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, "HomeLORRIRIAInfoImage", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' The import date refreshes only once the handle exists and a connection string is set,
    ''' because Get_ImportDate queries the database and writes to a label. Any exception is
    ''' swallowed and returns False.
    ''' </summary>
    Public Function Translate_F_IM(ByVal oF_IM As F_IM) As Boolean

        Try
            oF_IM.L_Welcome.Text = oRM.GetString("L_Welcome")

            If oF_IM.IsHandleCreated = True AndAlso oConnection.ConnectionString IsNot Nothing Then
                Get_ImportDate()
            End If

            Return True
        Catch ex As Exception
            Return False
        End Try


    End Function

    Public Function Presentation_F_IM(ByVal oF_IM As F_IM) As Boolean

        Try

            'FONT
            oF_IM.Font = oFontMain

            'Scale
            Set_ScalePanel(oF_IM, oF_IM.Controls, Nothing)

            'Label
            oF_IM.L_Welcome.Font = New Font(oFontMain.Name, oFontMain.Size, Set_FontStyleAddOnly(oFontMain.Style, FontStyle.Bold))

            'Panel
            oF_IM.Panel_Info.BackColor = Color.DimGray

            'Label Text ForeColor
            oF_IM.L_Welcome.ForeColor = Color.White

            'image
            Dim oALFile As New ArrayList
            ' If the folder is missing, the list stays empty and the image panel collapses further
            ' down.
            If oFileFolder.DirectoryExists(Path.Combine(oPlugin.Info.DirectoryPath, "HomeLORRIRIAInfoImages")) = True Then
                oALFile = oFileFolder.FilesListPath(Path.Combine(oPlugin.Info.DirectoryPath, "HomeLORRIRIAInfoImages"))
                If oALFile IsNot Nothing Then

                    ' The For bound is evaluated once, so after RemoveAt the i < Count check keeps
                    ' indexing in range, and i -= 1 revisits the slot that the next file shifted
                    ' into. With [a.png, b.jpg], a.png is removed at i=0 and b.jpg is then checked
                    ' at i=0. At i=1 the check fails.
                    For i As Integer = 0 To oALFile.Count - 1
                        If i < oALFile.Count Then
                            Dim stgExtension As String = Path.GetFileName(oALFile(i).ToString)
                            If stgExtension.EndsWith(".jpg", StringComparison.OrdinalIgnoreCase) = False Then
                                oALFile.RemoveAt(i)
                                i -= 1
                            End If
                        End If
                    Next

                End If
            End If

            If oALFile.Count = 0 Then
                oF_IM.Split_Info.Panel2Collapsed = True
            Else
                oF_IM.Split_Info.Panel2Collapsed = False

                ' The image rotates to the one after the stored name and wraps at the end. With
                ' [x, y, z], a stored y gives z and a stored z gives x. A name no longer present
                ' gives IndexOf -1, so the first file is chosen.
                Dim stgFilenameCurrent As String = GetXml_KeyString(XmlDocReference, "Filename", "HomeLORRIRIAInfoImage")
                Dim stgFilenameSelected As String
                If stgFilenameCurrent <> String.Empty Then
                    Dim intIndex As Integer = oALFile.IndexOf(stgFilenameCurrent)
                    If intIndex + 1 <= oALFile.Count - 1 Then
                        stgFilenameSelected = oALFile(intIndex + 1).ToString
                    Else
                        stgFilenameSelected = oALFile(0).ToString
                    End If
                Else
                    stgFilenameSelected = oALFile(0).ToString
                End If

                ' Persisting the choice lets the next presentation advance one image further.
                SetXml_KeyValue("Filename", stgFilenameSelected, "HomeLORRIRIAInfoImage")
                ' The previous image is disposed only after the PictureBox holds the new one,
                ' which releases it once nothing displays it.
                Dim oImageOld As Image = oF_IM.PB_Info.Image
                oF_IM.PB_Info.Image = Image.FromFile(stgFilenameSelected)
                If oImageOld IsNot Nothing Then oImageOld.Dispose()
            End If

            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

    Public Sub Split_Info_SizeChanged(ByVal sender As Object, ByVal e As EventArgs)

        'Protection si delete du plugin en cour de run
        Try
            ' Nothing runs while bLoadingGesFine is set. A null sender skips the in-progress and
            ' missing-grandparent checks, so a direct call recomputes the size.
            If bLoadingGesFine Then

            ElseIf (bGlobalInProgress = True OrElse Me.Parent.Parent Is Nothing) AndAlso sender IsNot Nothing Then

            Else

                bGlobalInProgress = True

                Dim oImageTemp As Image = PB_Info.Image
                If oImageTemp IsNot Nothing Then
                    ' Height is the image height/width ratio times the grandparent width inside
                    ' the left and right padding, plus vertical padding, Panel1 height and
                    ' SplitterIncrement. For a 400x200 image, width 320, padding 10 on all sides
                    ' and Panel1 40: 0.5*300=150, +20+40+increment.
                    Me.Parent.Height = CInt((oImageTemp.Size.Height / oImageTemp.Size.Width) * ((Me.Parent.Parent.Width - Panel_Info.Padding.Right) - Panel_Info.Padding.Left)) + Panel_Info.Padding.Top + Panel_Info.Padding.Bottom + Split_Info.Panel1.Height + Split_Info.SplitterIncrement
                Else
                    ' This fixed height is used when no image is loaded, for example when the
                    ' image panel is collapsed.
                    Me.Parent.Height = 92
                End If

                ' Pushes the computed height down through this tile, its panel and the splitter,
                ' keeping the padding inside the panel.
                Me.Height = Me.Parent.Height
                Panel_Info.Height = Me.Parent.Height
                Split_Info.Height = Me.Parent.Height - Panel_Info.Padding.Top - Panel_Info.Padding.Bottom


                ' The date label fills the splitter width less 10 and runs from its own top offset
                ' to the bottom of Panel1.
                L_DateImport.Width = Me.Split_Info.Width - 10
                L_DateImport.Height = Me.Split_Info.Panel1.Height - L_DateImport.Location.Y

                'Si c'est un flow layout panel, on run la sub globale
                If TypeOf Me.Parent.Parent Is FlowLayoutPanel = True Then
                    ' Calls a static routine in the host executable to re-lay out the dashboard's
                    ' flow panel. The flag is still set here, so size changes it triggers are
                    ' ignored.
                    Run_SubStaticFromPlugin(Path.Combine(oPlugin.Info.DirectoryPath, GFExeName), GFForPluginClass, FC_DASHBOARD_AJUSTSIZE, New Object() {CType(Me.Parent.Parent, FlowLayoutPanel)})
                End If

                bGlobalInProgress = False
            End If

        Catch ex As Exception
            ' Clears the flag after a failure so later resizes are not blocked for good.
            bGlobalInProgress = False
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, "HomeLORRIRIAInfoImage", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    ''' <summary>
    ''' Skipped when the form is disposing, disposed or not yet created, because both called
    ''' routines write to its labels.
    ''' </summary>
    Private Sub Get_Welcome()

        Try
            If Me.Disposing OrElse Me.IsDisposed OrElse Me.Created = False Then

            Else
                Get_DateToday()
                Get_ImportDate()

            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, "HomeLORRIRIAInfoImage", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    Private Sub Get_DateToday()

        Try
            If Me.Disposing OrElse Me.IsDisposed OrElse Me.Created = False Then

            Else
                ' The L_Today resource is a format string that receives the long date as its
                ' argument.
                L_DateToday.Text = String.Format(oRM.GetString("L_Today"), DateTime.Today.ToLongDateString)
            End If
        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, "HomeLORRIRIAInfoImage", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

    Private Sub Get_ImportDate()

        Try

            'Requete Bdd
            Dim stgSQLQuery As String

            'Script
            Dim stgSQLWhereSecurity As String

            'Si meme source et si ! = Cash soit fonds, alors c'est bon
            stgSQLQuery = "SELECT [SecurityID], [Code], [SourceID] FROM [tblSecurity] WHERE [Type] <> @Type"
            ' Cash securities are excluded through the @Type parameter, so only the other types
            ' feed the import query.
            Dim oParameters As New GesFineBdd.ParametersSQL
            oParameters.Add("@Type", SecurityTypeCash, DbType.Int32)
            LoadTableBddInTableDts("tblSecurity", stgSQLQuery, oConnection, oDataSetMain, oParameters)

            'Where
            stgSQLWhereSecurity = Get_SQLWhereFromDataTable("SecurityID", "tblSecurity", oDataSetMain, True)

            'Requete Bdd
            stgSQLQuery = "SELECT Max([PriceDateNext]) as MaxPriceDateNext FROM [tblPriceImport] WHERE [SecurityID] IN (" & stgSQLWhereSecurity & ")"

            ' No parameters are passed because the IN list is concatenated into the query text.
            LoadTableBddInTableDts("tblPriceImport", stgSQLQuery, oConnection, oDataSetMain, Nothing)

            ' Date.MaxValue.Date marks "no import found", which is the case when MAX returns NULL
            ' because no rows match.
            Dim dtePriceDateNextMax As Date = Date.MaxValue.Date
            If oDataSetMain.Tables("tblPriceImport").Rows(0).Item("MaxPriceDateNext") IsNot DBNull.Value Then dtePriceDateNextMax = CDate(oDataSetMain.Tables("tblPriceImport").Rows(0).Item("MaxPriceDateNext"))
            ' Removing the table makes the next call reload it instead of reusing stale rows.
            oDataSetMain.Tables.Remove("tblPriceImport")

            If dtePriceDateNextMax = Date.MaxValue.Date Then
                L_DateImport.Text = String.Format(oRM.GetString("L_Import"), oRM.GetString("L_AtLeastOneDayMore"))
            Else
                ' The next import is shown as the day after the latest PriceDateNext, so a maximum
                ' on the 14th displays the 15th.
                L_DateImport.Text = String.Format(oRM.GetString("L_Import"), dtePriceDateNextMax.AddDays(1).ToShortDateString)
            End If


        Catch ex As Exception
            oMsg.ShowDialog(ex.Message & System.Environment.NewLine & ex.StackTrace, "HomeLORRIRIAInfoImage", MessageBoxButtons.OK, MessageBoxIcon.None)
        End Try

    End Sub

#End Region


End Class
