' Members of F_CG that its callers read and no file holds.
Partial Public Class F_CG
    ''' <summary>The name under which the option plug-in keeps the open gain calculator (hidden name: it holds its own name).</summary>
    Public Const stNamestSGraph As String = "stNamestSGraph"
End Class
