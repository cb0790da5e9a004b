' Sets up a window that shows the attributes of one directory object, or of two objects side by
' side when cmpMode is True. Each side keeps its own parent, connection, object DN, class and
' schema flags in the Li and Re field sets, and the constructor fills these in. The unsuffixed
' fields have the same types as those per-side sets. Option Compare Text makes every = and <> on
' strings here case-insensitive.
Option Compare Text

Imports la = System.DirectoryServices.Protocols

Partial Public Class lexatt : Inherits Form

    ''' <summary>
    ''' Chooses whether the Re fields get filled; when it is False they stay Nothing, 0 or False.
    ''' </summary>
    Public cmpMode As Boolean
    Public attWorking As Boolean
    Public attHighWater As Integer
    Public childDlg As Form
    Public parentLex As lex
    Public att As ListView
    Public ldapCon As la.LdapConnection
    Public ldapConInfo As LdapConnectionInfo
    Public schIdx As Integer
    Public objDN As String
    Public objClass As String
    Public gotSchema As Boolean
    Public attUseSchema As Boolean

    ''' <summary>
    ''' The left side is always filled by the constructor, and ldapConInfoLi must not be Nothing
    ''' because its members are read right away.
    ''' </summary>
    Public parentLexLi As lex
    Public ldapConInfoLi As LdapConnectionInfo
    Public ldapConLi As la.LdapConnection
    Public schIdxLi As Integer
    Public objDNLi As String
    Public objClassLi As String
    Public gotSchemaLi As Boolean
    Public attUseSchemaLi As Boolean

    ''' <summary>
    ''' Filled only when cmpMode is True, so read these only in compare mode.
    ''' </summary>
    Public parentLexRe As lex
    Public ldapConInfoRe As LdapConnectionInfo
    Public ldapConRe As la.LdapConnection
    Public schIdxRe As Integer
    Public objDNRe As String
    Public objClassRe As String
    Public gotSchemaRe As Boolean
    Public attUseSchemaRe As Boolean

    Public widthOut As Integer
    Public autoWidth As Boolean
    Public outText As Boolean
    Public outHex As Boolean
    Public outMulti As Boolean
    Public outFriendlyNames As Boolean
    Public outNovDNs As Boolean
    Public outFilled As Boolean
    Public outOnlyValues As Boolean
    Public attSortAsc As Boolean
    Public attSortColumn As Integer
    Public inPlaceEdit As Boolean
    Public inPlaceNumeric As Boolean
    Public textOutputHeader As String
    Public CLM_SIZE As Integer
    Public focusName As String
    Public focusSearch As ListView
    Public txtDummy As TextBox

    Private keySuppress As Boolean
    Private paintComplete As Boolean
    Private standardFont As Font
    Private mouseIsDown As Boolean
    Public startSize As Size
    Public startPos As Point
    Public startWindowState As FormWindowState

    Public quickEditWasInCmp As Boolean
    Public quickEditColor As Color
    Public quickEditFont As Font

    Private othersAreChanging As Boolean
    Private blinkIsRed As Boolean
    Private oldPos As IntPtr

    ''' <summary>
    ''' One object (cmpMode False, the right-hand arguments Nothing) or two objects side by side.
    ''' Each side gets its own connection on its connection info, as btn_choose_Click does.
    ''' </summary>
    Public Sub New(ByVal parentLexLiVar As lex, ByVal ldapConInfoLiVar As LdapConnectionInfo, ByVal objDNLiVar As String, ByVal objClassLiVar As String, _
                   ByVal cmpModeVar As Boolean, _
                   ByVal parentLexReVar As lex, ByVal ldapConInfoReVar As LdapConnectionInfo, ByVal objDNReVar As String, ByVal objClassReVar As String)

        InitializeComponent()

        cmpMode = cmpModeVar
        parentLexLi = parentLexLiVar
        ldapConInfoLi = ldapConInfoLiVar
        ldapConLi = get_ldapConnection(ldapConInfoLi, "", "")
        objDNLi = objDNLiVar
        objClassLi = objClassLiVar
        ' These are value types, so they are copied once here; later changes to the connection
        ' info do not show up in these fields.
        schIdxLi = ldapConInfoLi.schIdx
        gotSchemaLi = ldapConInfoLi.gotSchema
        ' Schema use needs the flag on the connection info, a non-empty class and a class other
        ' than rootDSE. For example, "user" with the flag set gives True, while "" or "ROOTDSE"
        ' gives False.
        attUseSchemaLi = ldapConInfoLi.attUseSchema AndAlso objClassLi <> "" AndAlso objClassLi <> "rootDSE"
        ' The right-hand arguments are ignored unless cmpMode is True; in that case
        ' ldapConInfoReVar must be non-Nothing.
        If cmpMode Then
            parentLexRe = parentLexReVar
            ldapConInfoRe = ldapConInfoReVar
            ldapConRe = get_ldapConnection(ldapConInfoRe, "", "")
            objDNRe = objDNReVar
            objClassRe = objClassReVar
            schIdxRe = ldapConInfoRe.schIdx
            gotSchemaRe = ldapConInfoRe.gotSchema
            attUseSchemaRe = ldapConInfoRe.attUseSchema AndAlso objClassRe <> "" AndAlso objClassRe <> "rootDSE"
        End If
        ' The shared fields start on the left side.
        attLi_Enter(Me, EventArgs.Empty)
    End Sub

End Class
