''' <summary>
''' Module fields are process-wide; ApplyParameters raises bGlobalInProgress only while setting
''' search text.
''' </summary>
Public Module PassVariable
    Public bGlobalInProgress As Boolean = False 'Si "True", l'utilisateur a fait une action et il y a un traitement en cours, si "False", alors aucun traitement en cours
    Public bDeSelectOnLostFocusMain As Boolean = True 'Si "True", l'utilisateur a prendra le focus et perdra la sélection de données, si "False", alors il conservera la sélection de données
End Module
