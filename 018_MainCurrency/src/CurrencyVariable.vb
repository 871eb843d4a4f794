''' <summary>
''' Module fields are process-wide; the forms raise bGlobalInProgress while they change controls from
''' code, and clear bDeSelectOnLostFocusMain while one of their dialogs is open.
''' </summary>
Public Module CurrencyVariable
    Public bGlobalInProgress As Boolean = False 'Si "True", un traitement est en cours et les événements des contrôles ne font rien
    Public bDeSelectOnLostFocusMain As Boolean = True 'Si "True", la grille perd sa sélection en perdant le focus
End Module
