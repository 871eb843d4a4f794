Imports GesFineClass

Partial Public Class SelectAccountForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents, so methods can handle its events through Handles clauses.
    ''' </summary>
    Friend WithEvents DataGridViewTextBoxColumn81 As DataGridViewTextBoxColumn

End Class
