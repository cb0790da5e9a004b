Imports System.DirectoryServices
Imports System.DirectoryServices.Protocols
Partial Public Class dlg_options
    Inherits System.Windows.Forms.Form

End Class
