Partial Class lexatt
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WithEvents lets Handles clauses receive each hook's events, and assigning a new hook rewires
    ''' them.
    ''' </summary>
    Private WithEvents att_hook As SubClassing.Hook
    Private WithEvents cmp_hook As SubClassing.Hook
End Class
