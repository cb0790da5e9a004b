Partial Class dlg_attributes
    Inherits System.Windows.Forms.Form

End Class
