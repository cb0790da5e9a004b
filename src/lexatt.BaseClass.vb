Partial Class lexatt
    Inherits System.Windows.Forms.Form

End Class
