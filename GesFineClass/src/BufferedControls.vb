''' <summary>Controls of GesFine drawn through a double buffer, so that they do not flicker while they fill.</summary>
Public Class BufferedTreeView
    Inherits TreeView

    Public Sub New()
        MyBase.New()
        Me.DoubleBuffered = True
    End Sub

End Class

Public Class BufferedListView
    Inherits ListView

    Public Sub New()
        MyBase.New()
        Me.DoubleBuffered = True
    End Sub

End Class

Public Class BufferedDateTimePicker
    Inherits DateTimePicker

    Public Sub New()
        MyBase.New()
        Me.DoubleBuffered = True
    End Sub

End Class
