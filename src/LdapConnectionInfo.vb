' Holds the settings for one LDAP connection, plus per-connection state for attribute filtering
' and schema use. The first constructor builds it from individual options, loads the attribute
' filter names into a Hashtable keyed by mod_helper.ciComparer, sets protocol version 3 and marks
' the schema as not yet read. The second constructor copies another instance field by field,
' cloning the controls array and both hashtables so later additions to the copy do not reach the
' source.
Imports System.DirectoryServices.Protocols

Public Class LdapConnectionInfo
    Public ldapServer As String
    Public ldapPort As String
    Public ldapUser As String
    Public ldapPass As String
    Public ldapBase As String
    Public ldapPageSize As Integer
    Public ldapAuthType
    Public ldapSSL As Boolean
    Public ldapIgnoreServerCertErrors
    Public ldapUDP As Boolean
    Public ldapUseCurrentCreds As Boolean
    Public ldapControls() As DirectoryControl
    Public ldapAttrFilterMode As Integer
    Public ldapAttrFilterList As Hashtable
    Public ldapAttrHash As Hashtable
    Public ldapProtocolVersion As Integer
    Public gotSchema As Boolean
    Public schIdx As Integer
    Public attUseSchema As Boolean

    Public Enum filterModeEnum
        OFF = 0
        BLACKLIST = 1
        WHITELIST = 2
    End Enum

    Public Sub New(ByVal server As String, ByVal port As String, ByVal user As String, ByVal pass As String, ByVal base As String, ByVal pageSize As Integer, ByVal authtype As Object, ByVal ssl As Boolean, ByVal ignoreServerCertErrors As Boolean, ByVal udp As Boolean, ByVal useCurrentCreds As Boolean, ByVal controls() As DirectoryControl, ByVal attrFilterMode As Integer, ByVal attrFilter() As String)
        ldapServer = server
        ldapPort = port
        ldapUser = user
        ldapPass = pass
        ldapBase = base
        ldapPageSize = pageSize
        ldapAuthType = authtype
        ldapSSL = ssl
        ldapIgnoreServerCertErrors = ignoreServerCertErrors
        ldapUDP = udp
        ldapUseCurrentCreds = useCurrentCreds
        ' Array.Clone gives a new array that still refers to the same DirectoryControl objects,
        ' and a Nothing controls argument throws here.
        ldapControls = controls.Clone()
        ldapAttrFilterMode = attrFilterMode
        ldapAttrFilterList = New Hashtable(mod_helper.ciComparer)
        ' Only the keys matter for filtering, so each value is 0. Hashtable.Add throws on a key
        ' already present under the comparer, so a repeated name in attrFilter makes construction
        ' fail.
        For i As Integer = 0 To attrFilter.Length - 1
            ldapAttrFilterList.Add(attrFilter(i), 0)
        Next
        ldapAttrHash = New Hashtable(mod_helper.ciComparer)
        ldapProtocolVersion = 3
        gotSchema = False
        ' The index starts at -1 while gotSchema is False.
        schIdx = -1
        attUseSchema = False
    End Sub

    Public Sub New(ByVal lConInfo As LdapConnectionInfo)
        ldapServer = lConInfo.ldapServer
        ldapPort = lConInfo.ldapPort
        ldapUser = lConInfo.ldapUser
        ldapPass = lConInfo.ldapPass
        ldapBase = lConInfo.ldapBase
        ldapPageSize = lConInfo.ldapPageSize
        ldapAuthType = lConInfo.ldapAuthType
        ldapSSL = lConInfo.ldapSSL
        ldapIgnoreServerCertErrors = lConInfo.ldapIgnoreServerCertErrors
        ldapUDP = lConInfo.ldapUDP
        ldapUseCurrentCreds = lConInfo.ldapUseCurrentCreds
        ldapControls = DirectCast(lConInfo.ldapControls.Clone(), DirectoryControl())
        ldapAttrFilterMode = lConInfo.ldapAttrFilterMode
        ' Hashtable.Clone copies the table shallowly: the copy gets its own table but shares the
        ' key and value objects.
        ldapAttrFilterList = DirectCast(lConInfo.ldapAttrFilterList.Clone(), Hashtable)
        ldapAttrHash = DirectCast(lConInfo.ldapAttrHash.Clone(), Hashtable)
        ldapProtocolVersion = lConInfo.ldapProtocolVersion
        gotSchema = lConInfo.gotSchema
        schIdx = lConInfo.schIdx
        attUseSchema = lConInfo.attUseSchema
    End Sub
End Class
