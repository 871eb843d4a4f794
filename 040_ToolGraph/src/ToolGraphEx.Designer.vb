Partial Class ToolGraphEx
    Inherits System.Windows.Forms.UserControl

    'La méthode substituée Dispose du UserControl pour nettoyer la liste des composants.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (Me.components Is Nothing) Then
                Me.components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.Container = Nothing

    Public oF_ToolGraph As F_ToolGraph

    'La procédure suivante est requise par le Concepteur Windows Forms
    'Elle peut être modifiée à l'aide du Concepteur Windows Forms.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    Private Sub InitializeComponent()

        oF_ToolGraph = New F_ToolGraph

        '
        'ToolGraphEx
        '
        Me.SuspendLayout()
        ' 
        '  Form Child as a UserControl
        ' 
        oF_ToolGraph.TopLevel = False
        oF_ToolGraph.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Controls.Add(oF_ToolGraph)
        oF_ToolGraph.Dock = DockStyle.Fill
        Me.ResumeLayout(False)

        oF_ToolGraph.Handler_ToolGraph()

        oF_ToolGraph.Translate_ToolGraph(oF_ToolGraph)

        oF_ToolGraph.Presentation_ToolGraph(oF_ToolGraph)

        oF_ToolGraph.Show()


    End Sub

End Class
