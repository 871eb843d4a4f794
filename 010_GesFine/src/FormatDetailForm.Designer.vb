<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormatDetailForm
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso _components IsNot Nothing Then _components.Dispose()
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private _components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.L_Format = New Label : Me.CB_Format = New ComboBox : Me.B_New = New Button : Me.B_Delete = New Button
        Me.L_Name = New Label : Me.TB_Name = New TextBox : Me.L_Extension = New Label : Me.TB_Extension = New TextBox
        Me.CB_StartRow = New CheckBox : Me.L_FieldSeparator = New Label : Me.CB_FieldSeparator = New ComboBox
        Me.L_TextSeparator = New Label : Me.TB_TextSeparator = New TextBox : Me.L_Columns = New Label
        Me.DGV_Columns = New DataGridView : Me.DGV_Columns_Column = New DataGridViewComboBoxColumn
        Me.OK = New Button : Me.Cancel = New Button
        CType(Me.DGV_Columns, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        Me.L_Format.Location = New Point(12, 15) : Me.L_Format.Size = New Size(110, 18) : Me.L_Format.Name = "L_Format"
        Me.CB_Format.Location = New Point(125, 12) : Me.CB_Format.Size = New Size(210, 21) : Me.CB_Format.Name = "CB_Format"
        Me.CB_Format.DropDownStyle = ComboBoxStyle.DropDownList
        Me.B_New.Location = New Point(340, 11) : Me.B_New.Size = New Size(80, 23) : Me.B_New.Name = "B_New"
        Me.B_Delete.Location = New Point(425, 11) : Me.B_Delete.Size = New Size(80, 23) : Me.B_Delete.Name = "B_Delete"
        Me.L_Name.Location = New Point(12, 48) : Me.L_Name.Size = New Size(110, 18) : Me.L_Name.Name = "L_Name"
        Me.TB_Name.Location = New Point(125, 45) : Me.TB_Name.Size = New Size(380, 20) : Me.TB_Name.Name = "TB_Name"
        Me.TB_Name.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        Me.L_Extension.Location = New Point(12, 76) : Me.L_Extension.Size = New Size(110, 18) : Me.L_Extension.Name = "L_Extension"
        Me.TB_Extension.Location = New Point(125, 73) : Me.TB_Extension.Size = New Size(80, 20) : Me.TB_Extension.Name = "TB_Extension"
        Me.CB_StartRow.Location = New Point(225, 74) : Me.CB_StartRow.Size = New Size(280, 20) : Me.CB_StartRow.Name = "CB_StartRow"
        Me.L_FieldSeparator.Location = New Point(12, 104) : Me.L_FieldSeparator.Size = New Size(110, 18) : Me.L_FieldSeparator.Name = "L_FieldSeparator"
        Me.CB_FieldSeparator.Location = New Point(125, 101) : Me.CB_FieldSeparator.Size = New Size(120, 21) : Me.CB_FieldSeparator.Name = "CB_FieldSeparator"
        Me.CB_FieldSeparator.DropDownStyle = ComboBoxStyle.DropDownList
        Me.L_TextSeparator.Location = New Point(260, 104) : Me.L_TextSeparator.Size = New Size(110, 18) : Me.L_TextSeparator.Name = "L_TextSeparator"
        Me.TB_TextSeparator.Location = New Point(375, 101) : Me.TB_TextSeparator.Size = New Size(40, 20) : Me.TB_TextSeparator.Name = "TB_TextSeparator"
        Me.TB_TextSeparator.MaxLength = 1
        Me.L_Columns.Location = New Point(12, 132) : Me.L_Columns.Size = New Size(300, 18) : Me.L_Columns.Name = "L_Columns"
        Me.DGV_Columns.Location = New Point(12, 152) : Me.DGV_Columns.Size = New Size(493, 210) : Me.DGV_Columns.Name = "DGV_Columns"
        Me.DGV_Columns.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        Me.DGV_Columns.Columns.Add(Me.DGV_Columns_Column)
        Me.DGV_Columns.AllowUserToAddRows = True
        Me.DGV_Columns.RowHeadersVisible = True
        Me.DGV_Columns_Column.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        Me.DGV_Columns_Column.Name = "DGV_Columns_Column"
        Me.OK.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        Me.OK.Location = New Point(320, 372) : Me.OK.Size = New Size(90, 25) : Me.OK.Name = "OK"
        Me.Cancel.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        Me.Cancel.Location = New Point(415, 372) : Me.Cancel.Size = New Size(90, 25) : Me.Cancel.Name = "Cancel"
        Me.AutoScaleDimensions = New SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = AutoScaleMode.Font
        Me.ClientSize = New Size(517, 407)
        Me.Controls.AddRange(New Control() {Me.L_Format, Me.CB_Format, Me.B_New, Me.B_Delete, Me.L_Name, Me.TB_Name, Me.L_Extension, Me.TB_Extension,
                                            Me.CB_StartRow, Me.L_FieldSeparator, Me.CB_FieldSeparator, Me.L_TextSeparator, Me.TB_TextSeparator,
                                            Me.L_Columns, Me.DGV_Columns, Me.OK, Me.Cancel})
        Me.MinimumSize = New Size(533, 446)
        Me.Name = "FormatDetailForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.CenterParent
        CType(Me.DGV_Columns, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents L_Format As Label
    Friend WithEvents CB_Format As ComboBox
    Friend WithEvents B_New As Button
    Friend WithEvents B_Delete As Button
    Friend WithEvents L_Name As Label
    Friend WithEvents TB_Name As TextBox
    Friend WithEvents L_Extension As Label
    Friend WithEvents TB_Extension As TextBox
    Friend WithEvents CB_StartRow As CheckBox
    Friend WithEvents L_FieldSeparator As Label
    Friend WithEvents CB_FieldSeparator As ComboBox
    Friend WithEvents L_TextSeparator As Label
    Friend WithEvents TB_TextSeparator As TextBox
    Friend WithEvents L_Columns As Label
    Friend WithEvents DGV_Columns As DataGridView
    Friend WithEvents DGV_Columns_Column As DataGridViewComboBoxColumn
    Friend WithEvents OK As Button
    Friend WithEvents Cancel As Button
End Class
