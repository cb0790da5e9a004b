Partial Class lexatt
    Inherits System.Windows.Forms.Form

    Private WithEvents att_hook As LEX.SubClassing.Hook
    Private WithEvents cmp_hook As LEX.SubClassing.Hook
End Class
