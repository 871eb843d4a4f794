<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class F_Donate
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer
    Friend WithEvents SplitContainerMain As System.Windows.Forms.SplitContainer
    Friend WithEvents PaymentTable As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents VisaPicture As System.Windows.Forms.PictureBox
    Friend WithEvents MasterCardPicture As System.Windows.Forms.PictureBox
    Friend WithEvents PaypalPicture As System.Windows.Forms.PictureBox
    Friend WithEvents DonateText As System.Windows.Forms.RichTextBox
    Friend WithEvents CancelButton As System.Windows.Forms.Button
    Friend WithEvents HelpProviderComponent As System.Windows.Forms.HelpProvider
    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SplitContainerMain = New System.Windows.Forms.SplitContainer()
        Me.PaymentTable = New System.Windows.Forms.TableLayoutPanel()
        Me.VisaPicture = New System.Windows.Forms.PictureBox()
        Me.MasterCardPicture = New System.Windows.Forms.PictureBox()
        Me.PaypalPicture = New System.Windows.Forms.PictureBox()
        Me.DonateText = New System.Windows.Forms.RichTextBox()
        Me.CancelButton = New System.Windows.Forms.Button()
        Me.HelpProviderComponent = New System.Windows.Forms.HelpProvider()
        CType(Me.SplitContainerMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerMain.Panel1.SuspendLayout()
        Me.SplitContainerMain.Panel2.SuspendLayout()
        Me.SplitContainerMain.SuspendLayout()
        Me.PaymentTable.SuspendLayout()
        CType(Me.VisaPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MasterCardPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PaypalPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SplitContainerMain
        '
        Me.SplitContainerMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerMain.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainerMain.IsSplitterFixed = True
        Me.SplitContainerMain.Location = New System.Drawing.Point(10, 10)
        Me.SplitContainerMain.Name = "SplitContainer1"
        Me.SplitContainerMain.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainerMain.Panel1
        '
        Me.SplitContainerMain.Panel1.Controls.Add(Me.PaymentTable)
        Me.SplitContainerMain.Panel1.Controls.Add(Me.DonateText)
        '
        'SplitContainerMain.Panel2
        '
        Me.SplitContainerMain.Panel2.Controls.Add(Me.CancelButton)
        Me.SplitContainerMain.Size = New System.Drawing.Size(524, 387)
        Me.SplitContainerMain.SplitterDistance = 358
        Me.SplitContainerMain.TabIndex = 2
        '
        'PaymentTable
        '
        Me.PaymentTable.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PaymentTable.ColumnCount = 3
        Me.PaymentTable.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.PaymentTable.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.PaymentTable.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.PaymentTable.Controls.Add(Me.VisaPicture, 2, 0)
        Me.PaymentTable.Controls.Add(Me.MasterCardPicture, 0, 0)
        Me.PaymentTable.Controls.Add(Me.PaypalPicture, 1, 0)
        Me.PaymentTable.Location = New System.Drawing.Point(147, 305)
        Me.PaymentTable.Name = "TLP_Paypal"
        Me.PaymentTable.RowCount = 1
        Me.PaymentTable.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.PaymentTable.Size = New System.Drawing.Size(217, 50)
        Me.PaymentTable.TabIndex = 6
        '
        'VisaPicture
        '
        Me.VisaPicture.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.VisaPicture.Cursor = System.Windows.Forms.Cursors.Hand
        Me.VisaPicture.Image = CType(ResourceAccessor.GetVisaBitmap(), System.Drawing.Image)
        Me.VisaPicture.Location = New System.Drawing.Point(147, 3)
        Me.VisaPicture.Name = "PB_Visa"
        Me.VisaPicture.Size = New System.Drawing.Size(67, 44)
        Me.VisaPicture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.VisaPicture.TabIndex = 4
        Me.VisaPicture.TabStop = False
        '
        'MasterCardPicture
        '
        Me.MasterCardPicture.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MasterCardPicture.Cursor = System.Windows.Forms.Cursors.Hand
        Me.MasterCardPicture.Image = CType(ResourceAccessor.GetMasterCardBitmap(), System.Drawing.Image)
        Me.MasterCardPicture.Location = New System.Drawing.Point(3, 3)
        Me.MasterCardPicture.Name = "PB_MasterCard"
        Me.MasterCardPicture.Size = New System.Drawing.Size(66, 44)
        Me.MasterCardPicture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.MasterCardPicture.TabIndex = 5
        Me.MasterCardPicture.TabStop = False
        '
        'PaypalPicture
        '
        Me.PaypalPicture.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PaypalPicture.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PaypalPicture.Image = CType(ResourceAccessor.GetPaypalBitmap(), System.Drawing.Image)
        Me.PaypalPicture.Location = New System.Drawing.Point(75, 3)
        Me.PaypalPicture.Name = "PB_Paypal"
        Me.PaypalPicture.Size = New System.Drawing.Size(66, 44)
        Me.PaypalPicture.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PaypalPicture.TabIndex = 1
        Me.PaypalPicture.TabStop = False
        '
        'DonateText
        '
        Me.DonateText.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DonateText.BackColor = System.Drawing.SystemColors.Control
        Me.DonateText.Location = New System.Drawing.Point(4, 4)
        Me.DonateText.Name = "RTB_Donate"
        Me.DonateText.ReadOnly = True
        Me.DonateText.Size = New System.Drawing.Size(518, 295)
        Me.DonateText.TabIndex = 3
        Me.DonateText.Text = String.Empty
        '
        'CancelButton
        '
        Me.CancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CancelButton.Location = New System.Drawing.Point(428, 0)
        Me.CancelButton.Name = "Cancel"
        Me.CancelButton.Size = New System.Drawing.Size(94, 25)
        Me.CancelButton.TabIndex = 14
        Me.CancelButton.Text = "&Fermer"
        '
        'HelpProviderComponent
        '
        Me.HelpProviderComponent.HelpNamespace = String.Empty
        '
        'F_Donate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(544, 407)
        Me.Controls.Add(Me.SplitContainerMain)
        Me.HelpProviderComponent.SetHelpKeyword(Me, "h_F_Donate.htm")
        Me.HelpProviderComponent.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(560, 445)
        Me.Name = "F_Donate"
        Me.Padding = New System.Windows.Forms.Padding(10)
        Me.HelpProviderComponent.SetShowHelp(Me, True)
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.SplitContainerMain.Panel1.ResumeLayout(False)
        Me.SplitContainerMain.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerMain.ResumeLayout(False)
        Me.PaymentTable.ResumeLayout(False)
        CType(Me.VisaPicture, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MasterCardPicture, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PaypalPicture, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
