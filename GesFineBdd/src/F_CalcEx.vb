''' <summary>
''' The small calculator of the amount cells (012 F_TCV, 015): an expression typed (+ - * / and brackets) is
''' computed; OK gives its result to the caller.
''' </summary>
Public Class F_CalcEx
    Inherits Form

    Public oHandleParent As IntPtr
    Private ReadOnly TB_Expression As New TextBox With {.Dock = DockStyle.Top}
    Private ReadOnly L_Result As New Label With {.Dock = DockStyle.Top, .TextAlign = ContentAlignment.MiddleRight, .Height = 20}
    Private ReadOnly Btn_OK As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Dock = DockStyle.Right, .Width = 60}
    Private ReadOnly Btn_Cancel As New Button With {.DialogResult = DialogResult.Cancel, .Dock = DockStyle.Right, .Width = 60}
    Private _dcResult As Decimal

    Public Sub New()
        Text = If(BddMod.oRM.GetString("CalcEx_Title"), String.Empty)
        Btn_Cancel.Text = If(BddMod.oRM.GetString("CalcEx_Cancel"), String.Empty)
        FormBorderStyle = FormBorderStyle.FixedToolWindow
        StartPosition = FormStartPosition.Manual
        ShowInTaskbar = False
        ClientSize = New Size(220, 70)
        Dim oButtons As New Panel With {.Dock = DockStyle.Bottom, .Height = 26}
        oButtons.Controls.Add(Btn_OK)
        oButtons.Controls.Add(Btn_Cancel)
        Controls.Add(oButtons)
        Controls.Add(L_Result)
        Controls.Add(TB_Expression)
        AcceptButton = Btn_OK
        CancelButton = Btn_Cancel
        AddHandler TB_Expression.TextChanged, Sub() L_Result.Text = If(Compute(TB_Expression.Text, _dcResult), _dcResult.ToString("N", Globalization.CultureInfo.CurrentCulture), String.Empty)
    End Sub

    ''' <summary>The value of the expression stExpression (the current culture's decimal separator or a point); False when it is not one.</summary>
    Public Shared Function Compute(ByVal stExpression As String, ByRef dcResult As Decimal) As Boolean
        Dim stText As String = If(stExpression, String.Empty).Replace(Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator, ".").Replace(" ", String.Empty)
        If stText = String.Empty OrElse stText.Any(Function(c) Not (Char.IsDigit(c) OrElse "+-*/().".IndexOf(c) >= 0)) Then Return False
        Try
            Using oTable As New DataTable
                dcResult = Convert.ToDecimal(oTable.Compute(stText, String.Empty), Globalization.CultureInfo.InvariantCulture)
            End Using
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>Opens the calculator on dcValue; on OK dcResult gets the result (else dcValue).</summary>
    Public Sub Open(ByVal dcValue As Decimal, ByVal oOption As Object, ByRef dcResult As Decimal)
        TB_Expression.Text = If(dcValue = 0, String.Empty, dcValue.ToString(Globalization.CultureInfo.CurrentCulture))
        dcResult = dcValue
        If ShowDialog() = DialogResult.OK AndAlso Compute(TB_Expression.Text, _dcResult) Then dcResult = _dcResult
    End Sub

End Class
