Imports System.Threading
Imports System.DirectoryServices
Imports System.DirectoryServices.Protocols
Imports System.Xml.Serialization

Partial Public Class lex
    Inherits System.Windows.Forms.Form

End Class
