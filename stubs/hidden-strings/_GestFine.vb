' Stand-in for the hidden-string class _GestFine of 012_MainAccountBook (the button texts and text keys of the import review (F_TCI)).
' It decodes nothing: these members have no number, so each one returns its own name as the id's text.
' Parts add only the members they call.

Friend NotInheritable Class _GestFine

    Friend Const ApplyImport As String = "ApplyImport"
    Friend Const CancelImport As String = "CancelImport"
    Friend Const Indent As String = "Indent"

End Class
