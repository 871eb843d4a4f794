' Fills a SelectAccountForm's navigation tree, window title, captions, column headers and tooltips
' with localized text, then reports success as a Boolean. InitializeForm works on the form
' instance passed in rather than on Me. Every label is read through oRM.GetString with a key from
' StringLookup.ao. The title is chosen by the form's eFormType: in Add mode it comes from a
' decrypted value returned by a plugin call, and in Modification mode it is built from the account
' key. Any exception stops the setup and returns False, which can leave the form only partly
' captioned.
Imports System.IO
Imports GesFineBdd.BddMod

Partial Public Class SelectAccountForm
    Inherits Form

#Region " Init/Load "

    ''' <summary>
    ''' Returns True after all captions are assigned, and False if any step throws. fKey is trimmed
    ''' in both modes, because the holder-delete button text at the end uses it regardless of
    ''' eFormType. A Nothing fKey therefore raises a NullReferenceException, which is caught and
    ''' returns False.
    ''' </summary>
    Private Function InitializeForm(frm As SelectAccountForm, fKey As String) As Boolean
        Try

            ' A single ToolTip serves every control below, so each SetToolTip call on the same
            ' control replaces that control's earlier text. AutoPopDelay is in milliseconds, so
            ' 10000 keeps a tip visible for ten seconds.
            Dim oTT As New ToolTip
            oTT.AutoPopDelay = 10000

            frm.TV_Account.ImageList = oIcon.ImageList_generic
            ' The existing nodes are cleared first, so calling this again rebuilds the eight nodes
            ' instead of appending duplicates.
            frm.TV_Account.Nodes.Clear()
            ' Each node's key is the Name of its tab page, its text is localized, and its image
            ' key selects an icon from the generic ImageList assigned above, so a node and its
            ' page share one identifier.
            frm.TV_Account.Nodes.Add(frm.TP_Kind.Name, oRM.GetString(StringLookup.ao(1398025960)), StringLookup.ao(1398025859))
            frm.TV_Account.Nodes.Add(frm.TP_Property.Name, oRM.GetString(StringLookup.ao(1398025917)), StringLookup.ao(1398024531))
            frm.TV_Account.Nodes.Add(frm.TP_Transaction.Name, oRM.GetString(StringLookup.ao(1398024518)), StringLookup.ao(1398024546))
            frm.TV_Account.Nodes.Add(frm.TP_Doc.Name, oRM.GetString(StringLookup.ao(1398024452)), StringLookup.ao(1398024504))
            frm.TV_Account.Nodes.Add(frm.TP_CB.Name, oRM.GetString(StringLookup.ao(1398024656)), StringLookup.ao(1398024645))
            frm.TV_Account.Nodes.Add(frm.TP_Cheque.Name, oRM.GetString(StringLookup.ao(1398024695)), StringLookup.ao(1398024593))
            frm.TV_Account.Nodes.Add(frm.TP_Holder.Name, oRM.GetString(StringLookup.ao(1398024583)), StringLookup.ao(1398024636))
            frm.TV_Account.Nodes.Add(frm.TP_Advanced.Name, oRM.GetString(StringLookup.ao(1398024274)), StringLookup.ao(1398024262))

            ' eFormType values other than Add and Modification have no branch here, so they leave
            ' the title as it was and skip the two to-term tooltips.
            Select Case frm.eFormType

                Case FormType.Add
                    Dim the_EncryptData As GesFineClass.EncryptData
                    ' Builds the plugin path from the application directory plus two lookup
                    ' strings, calls a static function in it, and takes the result as text to use
                    ' as the key for EncryptData. A Nothing result would fail on ToString, and
                    ' that failure is caught below.
                    Dim decryptKey As String = Run_FunctionStaticFromPlugin(Path.Combine(Path.Combine(My.Application.Info.DirectoryPath, StringLookup.ao(1398026050)), StringLookup.ao(1398026104)), StringLookup.ao(1398026001), StringLookup.ao(1398024318), Nothing).ToString
                    ' The first constructor argument is whatever Get_StringId returns for the
                    ' range 0 to Integer.MaxValue. The second argument is the key obtained from
                    ' the plugin.
                    the_EncryptData = New GesFineClass.EncryptData(Get_StringId(0, Integer.MaxValue), decryptKey)
                    ' Makes a second call to the same plugin and file with a different function
                    ' argument, decrypts its text, and inserts the upper-cased result into the
                    ' localized title format.
                    frm.Text = String.Format(oRM.GetString(StringLookup.ao(1398024193)), the_EncryptData.DecryptData(Run_FunctionStaticFromPlugin(Path.Combine(Path.Combine(My.Application.Info.DirectoryPath, StringLookup.ao(1398026050)), StringLookup.ao(1398026104)), StringLookup.ao(1398026001), StringLookup.ao(1398026047), Nothing).ToString).ToUpper)

                Case FormType.Modification
                    ' The title shows the edited account key trimmed and upper-cased, so " acc1 "
                    ' is shown as "ACC1".
                    frm.Text = String.Format(oRM.GetString(StringLookup.ao(1398024246)), fKey.Trim.ToUpper)

                    ' These two to-term controls get their tooltips only when an existing account
                    ' is modified, and both use the same message.
                    oTT.SetToolTip(frm.NUD_InitialBalancePaidToTerm, oRM.GetString(StringLookup.ao(1398024402)))
                    oTT.SetToolTip(frm.DTP_DateBeginToTerm, oRM.GetString(StringLookup.ao(1398024402)))
            End Select

            ' The Cancel caption is a fixed lookup prefix joined to the localized word, not a
            ' single resource string.
            frm.Cancel.Text = StringLookup.ao(1398024396) & oRM.GetString(StringLookup.ao(1398024436))
            frm.L_Account.Text = oRM.GetString(StringLookup.ao(1398024427))
            frm.L_Currency.Text = oRM.GetString(StringLookup.ao(1398024325))
            oTT.SetToolTip(frm.Btn_Currency, oRM.GetString(StringLookup.ao(1398024377)))


            oTT.SetToolTip(frm.Btn_ConvertAmount, oRM.GetString(StringLookup.ao(1398025043)))
            frm.Label45.Text = oRM.GetString(StringLookup.ao(1398025039))

            oTT.AutoPopDelay = 10000
            oTT.SetToolTip(frm.Btn_ClassificationAdd, oRM.GetString(StringLookup.ao(1398025065)))
            oTT.SetToolTip(frm.Btn_ClassificationModify, oRM.GetString(StringLookup.ao(1398024964)))
            oTT.SetToolTip(frm.Btn_ClassificationDel, oRM.GetString(StringLookup.ao(1398024996)))

            frm.L_Alert5.Text = oRM.GetString(StringLookup.ao(1398025155))
            frm.L_Alert4.Text = oRM.GetString(StringLookup.ao(1398025187))
            oTT.SetToolTip(frm.Btn_Currency, oRM.GetString(StringLookup.ao(1398025108)))
            frm.GroupBox1.Text = oRM.GetString(StringLookup.ao(1398025102))
            frm.RB_ToTerm.Text = oRM.GetString(StringLookup.ao(1398025127))

            frm.RB_ByPeriod.Text = oRM.GetString(StringLookup.ao(1398024794))
            ' One resource key labels three separate controls. The same pattern follows with
            ' Label1, Label6 and Label8, so these groups always show identical text.
            frm.Label2.Text = oRM.GetString(StringLookup.ao(1398024819))
            frm.Label7.Text = oRM.GetString(StringLookup.ao(1398024819))
            frm.Label9.Text = oRM.GetString(StringLookup.ao(1398024819))
            frm.Label4.Text = oRM.GetString(StringLookup.ao(1398024814))
            frm.Label1.Text = oRM.GetString(StringLookup.ao(1398024713))
            frm.Label6.Text = oRM.GetString(StringLookup.ao(1398024713))
            frm.Label8.Text = oRM.GetString(StringLookup.ao(1398024713))

            frm.Label5.Text = oRM.GetString(StringLookup.ao(1398024737))

            frm.L_PaymentDate.Text = oRM.GetString(StringLookup.ao(1398024919))
            frm.Label11.Text = oRM.GetString(StringLookup.ao(1398024945))


            ' The rate grid's second column header reuses the key of Label4, so the column and
            ' that label read the same.
            frm.DGV_Rate_d.HeaderText = oRM.GetString(StringLookup.ao(1398024939))
            frm.DGV_Rate_f_r.HeaderText = oRM.GetString(StringLookup.ao(1398024814))
            frm.DGV_Rate_f_m.HeaderText = oRM.GetString(StringLookup.ao(1398024832))


            ' Both simulation buttons share one caption; only their tooltips below tell them
            ' apart.
            frm.Btn_SimulByPeriod.Text = oRM.GetString(StringLookup.ao(1398024890))
            frm.Btn_SimulToTerm.Text = oRM.GetString(StringLookup.ao(1398024890))
            frm.Btn_RateAdd.Text = oRM.GetString(StringLookup.ao(1398023507))
            frm.Btn_RateDelete.Text = oRM.GetString(StringLookup.ao(1398023497))

            oTT.SetToolTip(frm.Btn_SimulToTerm, oRM.GetString(StringLookup.ao(1398023520)))
            oTT.SetToolTip(frm.Btn_SimulByPeriod, oRM.GetString(StringLookup.ao(1398023450)))


            frm.Label12.Text = oRM.GetString(StringLookup.ao(1398023478))
            frm.Label16.Text = oRM.GetString(StringLookup.ao(1398023471))
            frm.L_IBAN.Text = oRM.GetString(StringLookup.ao(1398023616))
            frm.L_BIC.Text = oRM.GetString(StringLookup.ao(1398023669))
            frm.Label19.Text = oRM.GetString(StringLookup.ao(1398023655))

            frm.Label15.Text = oRM.GetString(StringLookup.ao(1398023579))
            frm.CB_Notification.Text = oRM.GetString(StringLookup.ao(1398023562))

            oTT.SetToolTip(frm.NUD_Alert1, oRM.GetString(StringLookup.ao(1398023591)))
            oTT.SetToolTip(frm.NUD_Alert2, oRM.GetString(StringLookup.ao(1398023258)))

            oTT.SetToolTip(frm.NUD_Alert3, oRM.GetString(StringLookup.ao(1398023281)))

            frm.Label13.Text = oRM.GetString(StringLookup.ao(1398023268))
            frm.Label14.Text = oRM.GetString(StringLookup.ao(1398023198))
            frm.L_Locking.Text = oRM.GetString(StringLookup.ao(1398023203))
            frm.L_CheckDate.Text = oRM.GetString(StringLookup.ao(1398023385))
            frm.Label10.Text = oRM.GetString(StringLookup.ao(1398023416))
            frm.CB_CheckBalance.Text = oRM.GetString(StringLookup.ao(1398023312))
            frm.CB_CheckPointed.Text = oRM.GetString(StringLookup.ao(1398023348))

            frm.CB_AddLine.Text = oRM.GetString(StringLookup.ao(1398024024))
            frm.Label22.Text = oRM.GetString(StringLookup.ao(1398024057))
            frm.Label20.Text = oRM.GetString(StringLookup.ao(1398024046))
            frm.Label17.Text = oRM.GetString(StringLookup.ao(1398023950))
            frm.Label18.Text = oRM.GetString(StringLookup.ao(1398023977))
            frm.Btn_CBAdd.Text = oRM.GetString(StringLookup.ao(1398024130))
            frm.Btn_CBModify.Text = oRM.GetString(StringLookup.ao(1398024177))
            frm.Btn_CBUp.Text = oRM.GetString(StringLookup.ao(1398024161))
            frm.Btn_CBDown.Text = oRM.GetString(StringLookup.ao(1398024175))
            ' The context-menu items reuse the keys of the matching CB buttons, so a menu item and
            ' its button keep the same wording.
            frm.TSMI_CBModify.Text = oRM.GetString(StringLookup.ao(1398024177))
            frm.TSMI_CBFirst.Text = oRM.GetString(StringLookup.ao(1398024095))
            frm.TSMI_CBUp.Text = oRM.GetString(StringLookup.ao(1398024161))
            frm.TSMI_CBDown.Text = oRM.GetString(StringLookup.ao(1398024175))

            frm.TSMI_CBLast.Text = oRM.GetString(StringLookup.ao(1398024078))
            frm.TSMI_CBAdd.Text = oRM.GetString(StringLookup.ao(1398024130))
            frm.TSMI_CBDelete.Text = oRM.GetString(StringLookup.ao(1398024126))

            frm.DGV_CB_f_d.HeaderText = oRM.GetString(StringLookup.ao(1398024110))
            frm.DGV_CB_a.HeaderText = oRM.GetString(StringLookup.ao(1398023749))
            frm.DGV_CB_f_k.HeaderText = oRM.GetString(StringLookup.ao(1398023800))
            frm.DGV_CB_f_df.HeaderText = oRM.GetString(StringLookup.ao(1398023698))
            frm.DGV_CB_f_dd.HeaderText = oRM.GetString(StringLookup.ao(1398023684))
            frm.DGV_CB_f_et.HeaderText = oRM.GetString(StringLookup.ao(1398023734))
            frm.DGV_CB_f_dwd.HeaderText = oRM.GetString(StringLookup.ao(1398023896))

            frm.Btn_ChequeAdd.Text = oRM.GetString(StringLookup.ao(1398023886))
            frm.Btn_ChequeModify.Text = oRM.GetString(StringLookup.ao(1398023906))
            frm.TSMI_ChequeModify.Text = oRM.GetString(StringLookup.ao(1398023906))
            frm.TSMI_ChequeAdd.Text = oRM.GetString(StringLookup.ao(1398023886))

            frm.TSMI_ChequeDelete.Text = oRM.GetString(StringLookup.ao(1398023835))

            frm.DGV_Cheque_a.HeaderText = oRM.GetString(StringLookup.ao(1398023856))
            frm.DGV_Cheque_d_r.HeaderText = oRM.GetString(StringLookup.ao(1398023852))

            frm.DGV_Cheque_f_d.HeaderText = oRM.GetString(StringLookup.ao(1398022472))
            frm.DGV_Cheque_f_b.HeaderText = oRM.GetString(StringLookup.ao(1398022500))
            frm.DGV_Cheque_f_e.HeaderText = oRM.GetString(StringLookup.ao(1398022431))

            frm.TSL_Associate.Text = oRM.GetString(StringLookup.ao(1398022452))
            frm.Btn_HolderAssociate.Text = oRM.GetString(StringLookup.ao(1398022617))
            ' The delete button's format string gets the trimmed account key, for example "ACC1"
            ' from " ACC1 ".
            frm.Btn_HolderDelete.Text = String.Format(oRM.GetString(StringLookup.ao(1398022647)), fKey.Trim)
            frm.Label38.Text = oRM.GetString(StringLookup.ao(1398022544))
            frm.Label39.Text = oRM.GetString(StringLookup.ao(1398022535))
            frm.Label36.Text = oRM.GetString(StringLookup.ao(1398022573))
            frm.Label73.Text = oRM.GetString(StringLookup.ao(1398022263))
            frm.Label72.Text = oRM.GetString(StringLookup.ao(1398022248))


            ' Reached only when every assignment above succeeded.
            Return True
        Catch ex As Exception
            ' The exception is discarded without being logged. The caller sees only False, and the
            ' captions already set stay in place.
            Return False
        End Try
    End Function

#End Region

End Class
