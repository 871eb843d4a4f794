Imports GesFineBdd.BddMod
Imports Xunit

Public Class MainBillBookTests

    ''' <summary>
    ''' Runs oAction while the periodic-transaction dialog it opens is validated once (OK) and then cancelled; every
    ''' other modal form (a message) is closed. Returns the texts of the messages shown after the validation.
    ''' </summary>
    Private Shared Function Validate_ThenCancel(ByVal oAction As Action) As List(Of String)
        Dim oMessages As New List(Of String)
        Dim bValidated As Boolean = False
        Dim iTicks As Integer = 0
        Using oTimer As New Timer With {.Interval = 100}
            AddHandler oTimer.Tick,
                Sub()
                    iTicks += 1
                    Dim aoModal As Form() = Application.OpenForms.Cast(Of Form).Where(Function(f) f.Modal AndAlso f.Visible).ToArray()
                    Dim oMessage As Form = aoModal.FirstOrDefault(Function(f) TypeOf f IsNot MainBillBook.F_TCP)
                    If oMessage IsNot Nothing Then
                        If bValidated Then oMessages.Add(Get_Texts(oMessage))
                        oMessage.BeginInvoke(Sub() oMessage.Close())
                        Return
                    End If
                    Dim oDialog As Form = aoModal.FirstOrDefault(Function(f) TypeOf f Is MainBillBook.F_TCP)
                    If oDialog Is Nothing Then Return
                    If Not bValidated Then
                        bValidated = True
                        oDialog.BeginInvoke(Sub() SelectFixture.Find(Of Button)(oDialog, "OK").PerformClick())
                    ElseIf oMessages.Count > 0 OrElse iTicks > 100 Then
                        oDialog.BeginInvoke(Sub() oDialog.Close())
                    End If
                End Sub
            oTimer.Start()
            oAction()
            oTimer.Stop()
        End Using
        Return oMessages
    End Function

    Private Shared Function Get_Texts(ByVal oControl As Control) As String
        Return String.Join(" ", {oControl.Text}.Concat(oControl.Controls.Cast(Of Control).Select(Function(c) Get_Texts(c))))
    End Function

    <Fact>
    Public Sub NewPeriodicTransaction_WithoutAmount_IsRefusedWithTheProgramsMessage_AndNothingIsSaved()
        SelectFixture.New_Database()
        Dim oPlugin As New MainBillBook.PluginClass
        Dim oTCP As New TransactionPeriodic With {.dDateBegin = Date.Today}

        Dim oMessages = Validate_ThenCancel(Sub() oPlugin.OpenForm1(FormType.Add, IntPtr.Zero, New Object() {oTCP, False, False, False, 0D, False}))

        Assert.Contains(oMessages, Function(m) m.Contains(oRM.GetString("msgNoCompleteData")))
        Assert.Equal(0L, CLng(SelectFixture.Scalar("SELECT COUNT(*) FROM TransactionPeriodic")))
    End Sub

End Class
