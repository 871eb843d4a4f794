Imports System.Runtime.InteropServices
Imports GesFineBdd.BddMod

Partial Public Class F_Main
    Inherits System.Windows.Forms.Form

    Private fbEndApp As Boolean
    Private oSelectedHolder As GesFineBdd.BddMod.Holder
    Private iIdHolderPrec As Integer

    ''' <summary>
    ''' Charge les données en provenance du serveur ou de la base SQLite.
    ''' </summary>
    ''' <param name="pbSelectAll">Si True, charge toutes les données (import complet).</param>
    ''' <param name="pbSetDataGridView2Fields">Si True, met à jour les données de la grille d'affichage.</param>
    ''' <param name="pbFromWebService">Si True, utilise le webservice.</param>
    ''' <returns>True si la grille d'affichage a été mise à jour, False sinon.</returns>
    Private Function Load_Data(ByVal pbSelectAll As Boolean, _
                               ByVal pbSetDataGridView2Fields As Boolean,
                               ByVal pbFromWebService As Boolean) As Boolean
        Try
            Enabled = False
            NtfIMain.Text = (oRM.GetString("msgWaitPlease") & Environment.NewLine & oRM.GetString("msgLoadData"))
            If Connexion_Check() = True Then

                ' Mémorise le Holder précédemment sélectionné puis récupère le Holder courant.
                iIdHolderPrec = Me.oSelectedHolder.iIdHolder
                Me.oSelectedHolder = LoadHolder()
                Dim _stTableNameOfHolder As String = "Holder"

                ' AndAlso binds tighter than OrElse: reload when the table is missing, or when the
                ' holder changed to a nonzero id. Otherwise the existing rows are only pruned.
                If oDataSetMain.Tables("Notifications") Is Nothing OrElse _
                   iIdHolderPrec <> Me.oSelectedHolder.iIdHolder AndAlso Me.oSelectedHolder.iIdHolder <> 0 Then

                    LoadTableBddInTableDts("Notifications", _stTableNameOfHolder, _
                                           oConnection, oDataSetMain, Nothing)

                    ' Ajoute une colonne permettant d'enregistrer un identifiant utilisé pour contrôler l'invalidation
                    ' des données en mode local (lorsque le serveur les a modifiées).
                    oDataSetMain.Tables("Notifications").Columns.Add("iSRV_Invalidation", GetType(Long))

                Else

                    ' Charge la table de gestion et adaptation des données.
                    LoadTableBddInTableDts("HolderData", _stTableNameOfHolder, _
                                           oConnection, oDataSetMain, Nothing)

                    ' Récupère la liste de tous les identifiants datas.
                    Dim stListId_Data As String
                    stListId_Data = Get_SQLWhereFromDataTable("Id_Data", "HolderData", oDataSetMain, True)

                    Dim arId_Data() As String
                    arId_Data = stListId_Data.Split(","c)
                    ' Trie le tableau pour le rendre utilisable pour les recherches binaires.
                    System.Array.Sort(arId_Data)

                    ' Supprime de la table des notifications toutes les lignes dont l'identifiant
                    ' n'existe pas dans la table HolderData.
                    For Each oRowNotifications As DataRow In oDataSetMain.Tables("Notifications").Rows
                        ' A negative result means the id is absent from HolderData.
                        If System.Array.BinarySearch(arId_Data, oRowNotifications("Id_Data").ToString) <= -1 Then
                            oRowNotifications.Delete()
                        End If
                    Next

                    ' Delete only marks rows; AcceptChanges removes them from the table.
                    oDataSetMain.Tables("Notifications").AcceptChanges()

                End If

                ' Charge les données par le service.
                Dim bHasWSLoadedData As Boolean

                bHasWSLoadedData = False
                ' The service is called only for a full import or a switch to another nonzero
                ' holder; otherwise the grid uses local data only.
                If pbSelectAll = True OrElse _
                  (iIdHolderPrec <> Me.oSelectedHolder.iIdHolder AndAlso Me.oSelectedHolder.iIdHolder <> 0) Then
                    bHasWSLoadedData = Load_Notifications(pbFromWebService)
                End If

                ' Met à jour la table permettant d'afficher les données dans la grille de la fenêtre principale.
                If pbSetDataGridView2Fields = True OrElse bHasWSLoadedData = True Then

                    If oDataSetMain.Tables("NotificationsHolder") Is Nothing Then
                        Dim oDataTableNew As DataTable
                        ' Clone copies the schema, including the added invalidation column, but no
                        ' rows.
                        oDataTableNew = oDataSetMain.Tables("Notifications").Clone

                        oDataTableNew.TableName = "NotificationsHolder"
                        oDataSetMain.Tables.Add(oDataTableNew)
                    Else
                        oDataSetMain.Tables("NotificationsHolder").Clear()
                    End If

                    Dim stHolderSelected As String

                    If Me.oSelectedHolder.iIdHolder > 0 Then
                        stHolderSelected = "(Holder=" & CStr(Me.oSelectedHolder.iIdHolder) & ")"
                    Else
                        ' This condition is always false, so Select returns no rows and the grid
                        ' is emptied when no holder is selected.
                        stHolderSelected = "(-1=0)"
                    End If
                    Dim arRows As DataRow()
                    ' The grid shows rows in this order, oldest notification first.
                    arRows = oDataSetMain.Tables("Notifications").Select(stHolderSelected, "dtDateNotification ASC")

                    For Each oDataRowLine As DataRow In arRows
                        oDataSetMain.Tables("NotificationsHolder").ImportRow(oDataRowLine)
                    Next

                    ' Marks the imported rows as unchanged.
                    oDataSetMain.Tables("NotificationsHolder").AcceptChanges()

                    ' Affiche le Holder sélectionné dans le label associé.
                    If Me.oSelectedHolder.iIdHolder > 0 Then
                        LblSecteur.Text = oRM.GetString("msgHolderSelected") & SpaceEx(1) & _
                                                   Me.oSelectedHolder.stNameDecrypted
                    Else
                        LblSecteur.Text = oRM.GetString("msgNoHolderSelected")
                    End If
                    ' Affiche les données chargées dans la grille de la fenêtre principale.
                    DgvWait.RowCount = 0
                    Try
                        ' If this fails, the grid stays at zero rows.
                        DgvWait.RowCount = oDataSetMain.Tables("NotificationsHolder").Rows.Count

                    Catch psError As Exception
                    End Try

                    ' Every exit path re-enables the form, which was disabled during the load.
                    Enabled = True
                    NtfIMain.Text = (oRM.GetString("msgWaitPlease"))
                    Return True
                End If
                Enabled = True
                NtfIMain.Text = (oRM.GetString("msgWaitPlease"))
                Return False
            Else
                ' Affiche le message d'absence de données dans le label associé.
                LblSecteur.Text = oRM.GetString("msgNoData")
                ' Vide la grille de la fenêtre principale.
                DgvWait.RowCount = 0
                ' Réactive les éléments de la fenêtre principale.
                Enabled = True
                NtfIMain.Text = (oRM.GetString("msgWaitPlease"))
                Return False
            End If


        Catch pError As Exception
            ' An error clears fbEndApp before the message is shown.
            fbEndApp = False
            Enabled = True
            NtfIMain.Text = (oRM.GetString("msgWaitPlease"))
            oMsg.ShowDialog(pError.Message & Environment.NewLine & pError.StackTrace, "msgError", _
                            MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, _
                            Windows.Forms.FormStartPosition.CenterScreen)
            Return False
        End Try

    End Function

End Class
