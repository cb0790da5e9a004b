Imports System
Imports System.IO.Path
Imports System.ComponentModel
Imports Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports System.Resources
Imports System.Drawing
Imports System.Security.Cryptography.X509Certificates
Imports System.Net.Security
Imports System.DirectoryServices.Protocols
Imports System.Security.Cryptography
Imports LEX.CONSTANTS


Partial Public Class lex
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

End Class
