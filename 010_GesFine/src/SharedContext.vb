''' <summary>
''' Process-wide shared references: run and cancel flags, two forms, one background worker and one
''' stopwatch.
''' </summary>
Public Module SharedContext
    Public IsRunning As Boolean = False
    Public MainForm As GesFine.F_Main
    Public IsCancelled As Boolean = False
    Public SelectorForm As GesFine.F_Selector
    Public Worker As New System.ComponentModel.BackgroundWorker
    Public Timer As New Stopwatch
End Module
