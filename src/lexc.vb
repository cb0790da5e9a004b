' Gathers the program-wide settings in one module: version and trial switches, registry paths,
' numeric codes for attribute syntaxes, display flags, directory kinds, security rights and help
' topics, plus marker strings, regular-expression patterns and shared fonts. Other code reads
' these as globals, so the module is shared state for the whole program: the Public non-Const
' fields can be reassigned anywhere, and several tables, strings, colors and fonts stay Nothing or
' empty until other code fills them. Const values are compiled into every place that uses them.
' Field initializers run once, in text order, when the module is first initialized, and that is
' when C_hexTest calls printout_hex. Option Compare Text makes = and Like on strings in this file
' compare without regard to case.
Option Compare Text

Module lexc

    ' Version smbole
    Public Const C_version As String = "1.3"
    Public Const C_build As String = "006"

    ' Trial and timebomb switch
    Public C_trial As Boolean = True
    Public Const C_timebomb As Boolean = False

    ' Timebomb period
    Public C_period As Date = #4/30/2008#


    ' Icon mode
    Public C_newClassIcons As Boolean = True

    ' Sonstiges
    Public Const C_regRoot As String = "HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\"
    ''' <summary>
    ''' Both roots name the same key. C_regRoot includes the HKEY_CURRENT_USER hive name, which is
    ''' the form a full key path takes in Microsoft.Win32.Registry.GetValue and SetValue.
    ''' C_regRootShort is relative to the hive, which is the form Registry.CurrentUser.OpenSubKey
    ''' takes. Both end in a backslash, so a subkey such as C_favRegSubKey can be appended directly.
    ''' </summary>
    Public Const C_regRootShort As String = "SOFTWARE\CyviTor\LEX\"
    Public Const C_name As String = "LEX - The LDAP Explorer"
    Public Const C_ver As String = "1"

    ' --------------------------------------------------------------
    ' --- Konstanten
    ' --------------------------------------------------------------

    ' --- Index der Lizenz-Inis
    Public Const C_purchase_id_pos As Integer = 0
    ''' <summary>
    ''' With C_purchase_id_pos these are zero-based positions 0 through 5, one for each of six
    ''' fields in a license entry. Reordering the stored fields means renumbering these constants as
    ''' well.
    ''' </summary>
    Public Const C_name_pos As Integer = 1
    Public Const C_reg_name_pos As Integer = 2
    Public Const C_purchase_date_pos As Integer = 3
    Public Const C_email_pos As Integer = 4
    Public Const C_ver_pos As Integer = 5

    ' --- Profile
    Public Const C_profileHeaderv4 As String = "LEX LDAP connection profile [v4]"
    Public Const C_profileHeaderv3 As String = "LEX LDAP connection profile [v3]"
    Public Const C_profileHeaderv2 As String = "LEX LDAP connection profile [v2]"
    ''' <summary>
    ''' There are four header texts, one per profile format. The v1 text has a different shape and
    ''' ends in a space, so any exact comparison against it must keep that trailing space.
    ''' </summary>
    Public Const C_profileHeaderv1 As String = "LEX v1.0 connect profile "

    ' --- Internet-URLs
    Public Const C_lexURL As String = "http://www.product-site.example"
    Public Const C_selfadsiURL As String = "http://www.scripting-guide.example"
    Public Const C_downloadURL As String = "http://www.product-site.example/en/download.htm"
    Public Const C_purchaseURL As String = "http://www.product-site.example/en/purchase.htm"
    Public Const C_checkURL As String = "http://www.product-site.example/update/checkupdate.txt"
    Public Const C_supportURL As String = "http://www.product-site.example/en/support.htm"

    ' --- Attributes
    Public Const C_attrUnknown As Integer = 0
    ''' <summary>
    ''' Syntax codes are grouped in ranges. Plain syntaxes run from 0 to 23 without gaps, bit-flag
    ''' attributes start at 1001, and the object-class attribute has 2001. A new code must not reuse
    ''' a number from any range. C_attrUnknown at 0 is also the value of an Integer that was never
    ''' assigned.
    ''' </summary>
    Public Const C_attrBool As Integer = 1
    Public Const C_attrInteger As Integer = 2
    Public Const C_attrLong As Integer = 3
    Public Const C_attrString As Integer = 4
    Public Const C_attrDN As Integer = 5
    Public Const C_attrOctet As Integer = 6
    Public Const C_attrUTCTime As Integer = 7
    Public Const C_attr_MS_DateTime As Integer = 8
    Public Const C_attr_MS_Interval As Integer = 9
    Public Const C_attr_MS_DNwithBinary As Integer = 10
    Public Const C_attr_MS_DNwithString As Integer = 11
    Public Const C_attr_Nov_Backlink As Integer = 12
    Public Const C_attr_Nov_EMail As Integer = 13
    Public Const C_attr_Nov_Path As Integer = 14
    Public Const C_attr_Nov_TypedName As Integer = 15
    Public Const C_attr_Nov_ObjectACL As Integer = 16
    Public Const C_attr_Nov_TimeStamp As Integer = 17
    Public Const C_attr_MS_SID As Integer = 18
    Public Const C_attr_MS_NTSec As Integer = 19
    Public Const C_attr_Gen_PWText As Integer = 20
    Public Const C_attr_Gen_PWBinary As Integer = 21
    Public Const C_attr_Bitmap As Integer = 22
    Public Const C_attr_GUID As Integer = 23
    ''' <summary>
    ''' Each of these six codes pairs with one flag-valued attribute. The separate range from 1001
    ''' keeps them apart from the syntax codes, so one Integer can carry either kind.
    ''' </summary>
    Public Const C_attr_Flag_AD_groupType As Integer = 1001
    Public Const C_attr_Flag_AD_userAccountControl As Integer = 1002
    Public Const C_attr_Flag_AD_dsHeuristics As Integer = 1003
    Public Const C_attr_Flag_AD_sAMAccountType As Integer = 1004
    Public Const C_attr_Flag_AD_systemFlags As Integer = 1005
    Public Const C_attr_Flag_AD_searchFlags As Integer = 1006
    Public Const C_attr_ObjectClass As Integer = 2001

    ' ----------------------------------------------------------------------------------
    ' --- Display Konstanten  
    ' ----------------------------------------------------------------------------------
    Public Const ATT_HEX As Integer = &H2S
    ''' <summary>
    ''' Display flags are single bits from &amp;H2 up to &amp;H8000, so they combine with Or and are
    ''' tested with And. For example, ATT_MULTI Or ATT_MULTI_HEAD is &amp;H8 + &amp;H20 = &amp;H28,
    ''' and &amp;H28 And ATT_MULTI_HIDE is 0. Bit &amp;H1 is not assigned here. The S suffix makes
    ''' each literal a Short, which is widened to Integer, and the values up to &amp;H4000 stay
    ''' positive.
    ''' </summary>
    Public Const ATT_HEX_TEXT As Integer = &H4S
    Public Const ATT_MULTI As Integer = &H8S
    Public Const ATT_MULTI_HIDE As Integer = &H10S
    Public Const ATT_MULTI_HEAD As Integer = &H20S
    Public Const ATT_ERROR As Integer = &H40S
    Public Const ATT_EMPTY As Integer = &H80S
    Public Const ATT_COMPARE_EMPTY As Integer = &H100S
    Public Const ATT_NEW_EMPTY_MEMBER As Integer = &H200S
    Public Const ATT_UNUSED_ATT As Integer = &H400S
    Public Const ATT_ERASE As Integer = &H800S
    Public Const ATT_SET_EMPTY As Integer = &H1000S
    Public Const ATT_BITFIELD_OR As Integer = &H2000S
    Public Const ATT_BITFIELD_XOR As Integer = &H4000S
    ''' <summary>
    ''' This literal has no S suffix. As a Short, &amp;H8000S would be -32768 and would set every
    ''' bit from 15 upward after widening. The Integer &amp;H8000 is 32768, which is bit 15 alone.
    ''' </summary>
    Public Const ATT_ERASE_MEMBER As Integer = &H8000

    ' ----------------------------------------------------------------------------------
    ' --- Marker fuer den LDIF Import
    ' ----------------------------------------------------------------------------------
    Public Const LST_TRIAL As String = "TRIAL"
    ''' <summary>
    ''' LST_TRIAL and C_trialText are whole words rather than single letters, so they cannot be
    ''' confused with the one-letter type markers that follow.
    ''' </summary>
    Public Const C_trialText As String = ">>> Trial Version Limitation"
    ''' <summary>
    ''' Each marker is one distinct letter for one value kind: octet, time, integer, MS date-time,
    ''' MS interval, DN, short DN, Nov timestamp, MS SID and GUID. A new marker needs a letter not
    ''' yet taken. Because of Option Compare Text, comparisons with = in this file treat "h" and "H"
    ''' alike.
    ''' </summary>
    Public Const C_lstOctetMarker As String = "H"
    Public Const C_lstTimeMarker As String = "T"
    Public Const C_lstIntMarker As String = "I"
    Public Const C_lstMSDTMarker As String = "D"
    Public Const C_lstMSIntervalMarker As String = "V"
    Public Const C_lstDNMarker As String = "N"
    Public Const C_lstShortDNMarker As String = "S"
    Public Const C_lstNovTimeStampMarker As String = "O"
    Public Const C_lstMSSidMarker As String = "A"
    Public Const C_lstGUIDMarker As String = "G"

    ' ----------------------------------------------------------------------------------
    ' --- Attribut-Editorfeldposition
    ' ----------------------------------------------------------------------------------
    Public Const CLM_ATTRNAME As Integer = 0
    ''' <summary>
    ''' These are column positions 0 through 7 of the attribute editor list. Each must equal the
    ''' index of its column, so adding or moving a column means renumbering the constants after it.
    ''' </summary>
    Public Const CLM_VAL As Integer = 1
    Public Const CLM_TYPE As Integer = 2
    Public Const CLM_SIZE_G As Integer = 3
    Public Const CLM_SINGLE As Integer = 4
    Public Const CLM_MUST As Integer = 5
    Public Const CLM_RO As Integer = 6
    Public Const CLM_OP_IDX As Integer = 7

    ' ----------------------------------------------------------------------------------
    ' --- Directory Typen
    ' ----------------------------------------------------------------------------------
    Public Const C_dirUnknown As Integer = 0                                            ' das ist noch gar kein Verzeichnis
    ''' <summary>
    ''' Directory kinds run from 0 to 7 without gaps, and 7 is the catch-all kind. The
    ''' C_phantomMusts arrays below follow the same order, one array for each kind from 1 to 7.
    ''' </summary>
    Public Const C_dirOpenLDAP As Integer = 1
    Public Const C_dirADS As Integer = 2
    Public Const C_dirEDir As Integer = 3
    Public Const C_dirE55 As Integer = 4
    Public Const C_dirDirX As Integer = 5
    Public Const C_diriPlanet As Integer = 6
    Public Const C_dirGeneric As Integer = 7                                             ' ein sonstiges Verzeichnis


    ' ----------------------------------------------------------------------------------
    ' --- User-Icon Typen
    ' ----------------------------------------------------------------------------------
    Public Const C_userIconBasic As Integer = 0
    Public Const C_userIconW2K8 As Integer = 1


    ' ----------------------------------------------------------------------------------
    ' --- AuthTypes
    ' ----------------------------------------------------------------------------------
    Public Const C_AuthTypeAutoDiscovery As Integer = 9999
    ''' <summary>
    ''' These fields are not constants. Like the tables further down, they hold
    ''' Nothing until assigned, so using them earlier raises NullReferenceException.
    ''' </summary>
    Public C_AuthTypeDefault As String
    Public C_AuthTypeValue As System.Collections.SortedList
    Public C_AuthTypeString As System.Collections.SortedList

    ' ----------------------------------------------------------------------------------
    ' --- Standard LDAP filter and null-attributes
    ' ----------------------------------------------------------------------------------
    Public Const C_default_LDAPFilter As String = "(objectClass=*)"
    ''' <summary>
    ''' In an LDAP search, the attribute list "1.1" asks the server for no attributes, so only entry
    ''' names come back. The default filter above matches every entry that has an objectClass value.
    ''' </summary>
    Public Const C_default_LDAPNullAttribs As String = "1.1"

    ' ----------------------------------------------------------------------------------
    ' --- Bekannte Directory Controls
    ' ----------------------------------------------------------------------------------
    Public Const C_ldapControlPagedResult As String = "1.2.840.113556.1.4.319"
    ''' <summary>
    ''' Control OIDs are held as dotted text. Every entry in this block shares the prefix
    ''' 1.2.840.113556.1.4, and only the last number tells them apart, so compare them as whole
    ''' strings.
    ''' </summary>
    Public Const C_ldapControlShowDeleted As String = "1.2.840.113556.1.4.417"
    Public Const C_ldapControlSDFlags As String = "1.2.840.113556.1.4.801"
    Public Const C_ldapControlDomainScope As String = "1.2.840.113556.1.4.1339"
    Public Const C_ldapControlForceUpdate As String = "1.2.840.113556.1.4.1974"
    Public Const C_ldapControlShowRecycled As String = "1.2.840.113556.1.4.2064"
    Public Const C_ldapControlPermissiveModify As String = "1.2.840.113556.1.4.1413"
    Public Const C_ldapControlActiveDirectory As String = "1.2.840.113556.1.4.800"
    Public Const C_ldapControlAD_W2K3 As String = "1.2.840.113556.1.4.1670"
    Public Const C_ldapControlAD_ADAM As String = "1.2.840.113556.1.4.1851"
    Public Const C_ldapControlAD_W2K8 As String = "1.2.840.113556.1.4.1935"
    Public Const C_ldapControlAD_W2K8_R2 As String = "1.2.840.113556.1.4.2080"

    ' ----------------------------------------------------------------------------------
    ' --- Bekannte Directory Versions
    ' ----------------------------------------------------------------------------------
    Public Const C_versionStringAD_W2K As String = "Windows Server 2000"
    Public Const C_versionStringAD_W2K3 As String = "Windows Server 2003"
    Public Const C_versionStringAD_W2K3_ADAM As String = "Windows Server 2003 ADAM"
    Public Const C_versionStringAD_W2K8 As String = "Windows Server 2008 AD DS"
    Public Const C_versionStringAD_W2K8_ADLDS As String = "Windows Server 2008 AD LDS"
    Public Const C_versionStringAD_W2K8_R2 As String = "Windows Server 2008 R2 AD DS"
    Public Const C_versionStringAD_W2K8_R2_ADLDS As String = "Windows Server 2008 R2 AD LDS"


    ' ----------------------------------------------------------------------------------
    ' --- undokumentierte ldap rules
    ' ----------------------------------------------------------------------------------
    Public Const C_ldapMatchingRuleBitAnd As String = ":1.2.840.113556.1.4.803:"
    ''' <summary>
    ''' Both rule strings carry their own leading and trailing colon, so they fit between the
    ''' attribute name and the operator. For example, "(userAccountControl" &amp;
    ''' C_ldapMatchingRuleBitAnd &amp; "=2)" yields (userAccountControl:1.2.840.113556.1.4.803:=2).
    ''' The rule group (:.+:)? of the filter patterns below captures that part.
    ''' </summary>
    Public Const C_ldapMatchingRuleBitOr As String = ":1.2.840.113556.1.4.804:"

    ' ------------------------------------------------------------------------------------------------------------------------------------------------------
    ' --- Sonstige STrings
    ' ------------------------------------------------------------------------------------------------------------------------------------------------------
    Public Const C_nullGUID As String = "00000000-0000-0000-0000-000000000000"

    ' ----------------------------------------------------------------------------------
    ' --- Base fuer die schema
    ' ----------------------------------------------------------------------------------
    Public C_defaultSchemaBaseEDir As String
    ''' <summary>
    ''' Unlike Consts, both schema bases are fields. The EDir base is Nothing until assigned, and
    ''' the LDAP default "cn=Subschema" can be replaced at run time.
    ''' </summary>
    Public C_defaultSchemaBaseLDAP As String = "cn=Subschema"

    ' ----------------------------------------------------------------------------------
    ' --- Zusatzliche Attribute in der rootDSE
    ' ----------------------------------------------------------------------------------
    Public C_rootDSEOperationals() As String = {"namingContexts", "subschemaSubentry", "altServer", "supportedExtension", _
                                                "supportedControl", "supportedSASLMechanisms", "supportedLDAPVersion", _
                                                "supportedFeatures", "vendorName", "vendorVersion", "structuralObjectClass"}

    ' ----------------------------------------------------------------------------------
    ' --- Zusaetzliche Pflichtattribute
    ' ----------------------------------------------------------------------------------
    ' MUST attributes of the schema that the server fills itself when an object is created
    Public C_phantomMustsOpenLDAP() As String = {}
    ''' <summary>
    ''' Only the ADS array lists names, six of them. Every other kind gets an empty array, whose
    ''' Length is 0 rather than Nothing, so a loop over any of the seven arrays needs no null check.
    ''' Because these are fields, their elements can still be changed at run time.
    ''' </summary>
    Public C_phantomMustsADS() As String = {"instanceType", "nTSecurityDescriptor", "objectCategory", "objectSid", "sAMAccountName", "groupType"}
    Public C_phantomMustsEDir() As String = {}
    Public C_phantomMustsE55() As String = {}
    Public C_phantomMustsDirX() As String = {}
    Public C_phantomMustsiPlanet() As String = {}
    Public C_phantomMustsGeneric() As String = {}


    ' --------------------------------------------------------------------------
    ' --- Standard String-Syntax for UTC Time 
    ' --------------------------------------------------------------------------
    Public Const C_timeStringSyntax_UTC As Integer = 0
    ''' <summary>
    ''' There are three time text forms. Form 0 is the two-digit-year form read by
    ''' C_UTCTimeStringRegExp. Forms 1 and 2 are the four-digit-year form read by
    ''' C_generalizedTimeStringRegExp, and form 2 adds a fractional seconds part.
    ''' </summary>
    Public Const C_timeStringSyntax_Generalized As Integer = 1
    Public Const C_timeStringSyntax_GeneralizedFraction As Integer = 2


    ' --------------------------------------------------------------------------
    ' --- AD Userflags in useraccountcontrol
    ' --------------------------------------------------------------------------
    Public Const C_AD_userAccountControl_MACHINE_ACCOUNT As Integer = &H1000

    ' --------------------------------------------------------------------------
    ' --- Defaults for Active Directory security
    ' --------------------------------------------------------------------------

    Public Const ADS_RIGHT_DS_CREATE_CHILD As Integer = &H1
    ''' <summary>
    ''' These are single-bit directory rights, and the DEF values further down are sums of them.
    ''' DS_CREATE_CHILD &amp;H1 through DS_CONTROL_ACCESS &amp;H100 are nine bits that add up to
    ''' &amp;H1FF.
    ''' </summary>
    Public Const ADS_RIGHT_DS_DELETE_CHILD As Integer = &H2
    Public Const ADS_RIGHT_ACTRL_DS_LIST As Integer = &H4
    Public Const ADS_RIGHT_DS_SELF As Integer = &H8
    Public Const ADS_RIGHT_DS_READ_PROP As Integer = &H10
    Public Const ADS_RIGHT_DS_WRITE_PROP As Integer = &H20
    Public Const ADS_RIGHT_DS_DELETE_TREE As Integer = &H40
    Public Const ADS_RIGHT_DS_LIST_OBJECT As Integer = &H80
    Public Const ADS_RIGHT_DS_CONTROL_ACCESS As Integer = &H100
    Public Const ADS_RIGHT_DELETE As Integer = &H10000
    Public Const ADS_RIGHT_READ_CONTROL As Integer = &H20000
    Public Const ADS_RIGHT_WRITE_DAC As Integer = &H40000
    Public Const ADS_RIGHT_WRITE_OWNER As Integer = &H80000

    ''' <summary>
    ''' The generic rights occupy the top four bits. &amp;H80000000 does not fit a positive Integer,
    ''' so ADS_RIGHT_GENERIC_READ is -2147483648. Use these as masks with And and Or, and never
    ''' compare them by size.
    ''' </summary>
    Public Const ADS_RIGHT_GENERIC_READ As Integer = &H80000000
    Public Const ADS_RIGHT_GENERIC_WRITE As Integer = &H40000000
    Public Const ADS_RIGHT_GENERIC_EXECUTE As Integer = &H20000000
    Public Const ADS_RIGHT_GENERIC_ALL As Integer = &H10000000

    ''' <summary>
    ''' DEF_FULL is &amp;H1FF (all nine DS bits) + DELETE &amp;H10000 + READ_CONTROL &amp;H20000 +
    ''' WRITE_DAC &amp;H40000 + WRITE_OWNER &amp;H80000, which gives &amp;HF01FF. No generic bit is
    ''' included.
    ''' </summary>
    Public Const ADS_RIGHT_DEF_FULL As Integer = &HF01FF
    ''' <summary>
    ''' DEF_READ is READ_CONTROL &amp;H20000 + READ_PROP &amp;H10 + ACTRL_DS_LIST &amp;H4, which
    ''' gives &amp;H20014.
    ''' </summary>
    Public Const ADS_RIGHT_DEF_READ As Integer = &H20014
    ''' <summary>
    ''' READREAD adds LIST_OBJECT &amp;H80 to DEF_READ: &amp;H20014 + &amp;H80 = &amp;H20094.
    ''' </summary>
    Public Const ADS_RIGHT_DEF_READREAD As Integer = &H20094
    ''' <summary>
    ''' DEF_WRITE is WRITE_PROP &amp;H20 + SELF &amp;H8, which gives &amp;H28. WRITEGENERIC adds
    ''' READ_CONTROL to it, which gives &amp;H20028.
    ''' </summary>
    Public Const ADS_RIGHT_DEF_WRITE As Integer = &H28
    Public Const ADS_RIGHT_DEF_WRITEGENERIC As Integer = &H20028
    ''' <summary>
    ''' READWRITE is DEF_READ Or DEF_WRITE: &amp;H20014 Or &amp;H28 = &amp;H2003C. Likewise
    ''' READREADWRITE is &amp;H20094 Or &amp;H28 = &amp;H200BC.
    ''' </summary>
    Public Const ADS_RIGHT_DEF_READWRITE As Integer = &H2003C
    Public Const ADS_RIGHT_DEF_READREADWRITE As Integer = &H200BC
    Public Const ADS_RIGHT_DEF_LIST As Integer = &H4
    ''' <summary>
    ''' All three delete sets include DELETE &amp;H10000. DELFULL adds DELETE_TREE &amp;H40 and
    ''' DELETE_CHILD &amp;H2 for &amp;H10042, DELTREE adds only &amp;H40 for &amp;H10040, and
    ''' DELOBJS adds only &amp;H2 for &amp;H10002. DEF_LIST above is ACTRL_DS_LIST alone.
    ''' </summary>
    Public Const ADS_RIGHT_DEF_DELFULL As Integer = &H10042
    Public Const ADS_RIGHT_DEF_DELTREE As Integer = &H10040
    Public Const ADS_RIGHT_DEF_DELOBJS As Integer = &H10002
    ' --------------------------------------------------------------------------
    ' --- Trennzeichen fuer Multivalues
    ' --------------------------------------------------------------------------
    Public Const C_attMulti As String = "_______ [ARRAY] _______"
    Public Const C_attSeparator As String = "________________________________________________________________________________"
    Public Const C_attEraseMulti As String = "*** WILL BE ERASED ***"
    Public Const C_attSetEmptyValue As String = "*** SET EMPTY VALUE ***"
    Public Const C_attSetBitFieldOR As String = "(BITS WILL BE ADDED)"
    Public Const C_attSetBitFieldXOR As String = "(BITS WILL BE REMOVED)"

    ' --------------------------------------------------------------------------
    ' --- ImageListen Indices
    ' --------------------------------------------------------------------------
    Public Const C_folderImageIdx As Integer = 11
    ''' <summary>
    ''' These are positions in an image list, and each must match the slot of its picture.
    ''' Reordering the images means changing these numbers: pipes use 0 and 1, favorites 9, unknown
    ''' items 10 and folders 11.
    ''' </summary>
    Public Const C_favFolderImageIdx As Integer = 9
    Public Const C_pipeFolderImageIdx As Integer = 0
    Public Const C_pipeUnknownImageIdx As Integer = 1
    Public Const C_unknownImageIdx As Integer = 10

    ' --------------------------------------------------------------------------
    ' --- Key fuer die Verschluesselung der Profile
    ' --------------------------------------------------------------------------
    Public Const C_cryptKey As String = "PROFILE_CRYPT_KEY_PLACEHOLDER"

    ' --------------------------------------------------------------------------
    ' --- Extension fuer Profile und Profile-Prefix 
    ' --------------------------------------------------------------------------
    Public Const C_profileExtension As String = ".ini"
    Public Const C_profilePrefix As String = "LEXProfile-"
    Public Const C_profileListTop As String = "New connection"
    Public Const C_profilePassDummy As String = "xxxxxxxx"

    ' --------------------------------------------------------------------------
    ' --- Fuer externe Input-Files in LDIF-Import
    ' --------------------------------------------------------------------------
    Public Const C_ldifExternFileSpec As String = "file://"

    ' -------------------------------------------------------------------------------
    ' --- Forbidden characters for naming Favorites and Connections
    ' -------------------------------------------------------------------------------
    Public C_forbidden() As String = {"?", "*", ".", """", "/", "\", "[", "]", ":", ";", "|", "="}

    ' -------------------------------------------------------------------------------
    ' --- Indicator for comparison result of single values
    ' -------------------------------------------------------------------------------
    Public Const C_compareEmpty As String = "---"

    ' -------------------------------------------------------------------------------
    ' --- Sub item tag for pipe/favorite menu
    ' -------------------------------------------------------------------------------
    Public Const C_menuSubItemTag As String = "MNU"

    ' -------------------------------------------------------------------------------
    ' --- Modes for Fav/Pipe Menus
    ' -------------------------------------------------------------------------------
    Public Const C_menuModeFavs As Integer = 1
    Public Const C_menuModePipes As Integer = 2

    ' -------------------------------------------------------------------------------
    ' --- Favourites, Pipes, Widhts and Columnsets Inofmation is stored in Registry
    ' -------------------------------------------------------------------------------
    Public Const C_favRegSubKey As String = "Favorites\"                                ' fav subkey
    ''' <summary>
    ''' Each subkey ends with a backslash, so C_regRootShort &amp; C_pipeRegSubKey forms a relative
    ''' path without adding another separator.
    ''' </summary>
    Public Const C_pipeRegSubKey As String = "Pipes\"                                   ' pipe subkey
    Public Const C_clmWidthRegSubKey As String = "Window\ColumnWidths\"                 ' column widths
    Public Const C_multiEditString As String = "multi"                                  ' Multi-Edit separator
    Public Const C_converterInt As String = "converter_int"                             ' converter numeric
    Public Const C_converterHex As String = "converter_hex"                             ' converter hex
    Public Const C_converterGUID As String = "converter_guid"                           ' converter GUID
    Public Const C_converterSID As String = "converter_sid"                             ' converter SID
    ''' <summary>
    ''' This is a directory name rather than a registry subkey, so it has no trailing backslash.
    ''' </summary>
    Public Const C_oldClmsetSubDir As String = "ColumnSets"                             ' old columnset directory

    ' -------------------------------------------------------------------------------
    ' --- The attribute name of the ~~objectType~~ column
    ' -------------------------------------------------------------------------------
    Public Const C_clmObjectType As String = "~~objectType~~"

    ' -------------------------------------------------------------------------------
    ' --- GeneralizedTime and MS DateTime filter values
    ' -------------------------------------------------------------------------------
    Public Const C_filterNowGT As String = "%NowGT%"
    ''' <summary>
    ''' These are placeholder tokens for time-relative filters. The GT set has 17 tokens, and the MS
    ''' set below mirrors it name for name. Every token is wrapped in % and none contains another,
    ''' so replacing one token in a filter text cannot alter a different one.
    ''' </summary>
    Public Const C_filterYesterdayMidnightGT As String = "%YesterdayMidnightGT%"
    Public Const C_filterTodayMidnightGT As String = "%TodayMidnightGT%"
    Public Const C_filterOneHourBeforeGT As String = "%OneHourBeforeGT%"
    Public Const C_filterOneDayBeforeGT As String = "%OneDayBeforeGT%"
    Public Const C_filterOneWeekBeforeGT As String = "%OneWeekBeforeGT%"
    Public Const C_filterOneMonthBeforeGT As String = "%OneMonthBeforeGT%"
    Public Const C_filterThreeMonthBeforeGT As String = "%ThreeMonthBeforeGT%"
    Public Const C_filterSixMonthBeforeGT As String = "%SixMonthBeforeGT%"
    Public Const C_filterOneYearBeforeGT As String = "%OneYearBeforeGT%"

    ''' <summary>
    ''' The seven Ahead tokens mirror the seven Before spans, from one hour to one year.
    ''' </summary>
    Public Const C_filterOneHourAheadGT As String = "%OneHourAheadGT%"
    Public Const C_filterOneDayAheadGT As String = "%OneDayAheadGT%"
    Public Const C_filterOneWeekAheadGT As String = "%OneWeekAheadGT%"
    Public Const C_filterOneMonthAheadGT As String = "%OneMonthAheadGT%"
    Public Const C_filterThreeMonthAheadGT As String = "%ThreeMonthAheadGT%"
    Public Const C_filterSixMonthAheadGT As String = "%SixMonthAheadGT%"
    Public Const C_filterOneYearAheadGT As String = "%OneYearAheadGT%"

    ''' <summary>
    ''' These are the same 17 names with the MS suffix in place of GT, so a token from one set maps
    ''' to the other by swapping that suffix.
    ''' </summary>
    Public Const C_filterNowMS As String = "%NowMS%"
    Public Const C_filterYesterdayMidnightMS As String = "%YesterdayMidnightMS%"
    Public Const C_filterTodayMidnightMS As String = "%TodayMidnightMS%"
    Public Const C_filterOneHourBeforeMS As String = "%OneHourBeforeMS%"
    Public Const C_filterOneDayBeforeMS As String = "%OneDayBeforeMS%"
    Public Const C_filterOneWeekBeforeMS As String = "%OneWeekBeforeMS%"
    Public Const C_filterOneMonthBeforeMS As String = "%OneMonthBeforeMS%"
    Public Const C_filterThreeMonthBeforeMS As String = "%ThreeMonthBeforeMS%"
    Public Const C_filterSixMonthBeforeMS As String = "%SixMonthBeforeMS%"
    Public Const C_filterOneYearBeforeMS As String = "%OneYearBeforeMS%"

    Public Const C_filterOneHourAheadMS As String = "%OneHourAheadMS%"
    Public Const C_filterOneDayAheadMS As String = "%OneDayAheadMS%"
    Public Const C_filterOneWeekAheadMS As String = "%OneWeekAheadMS%"
    Public Const C_filterOneMonthAheadMS As String = "%OneMonthAheadMS%"
    Public Const C_filterThreeMonthAheadMS As String = "%ThreeMonthAheadMS%"
    Public Const C_filterSixMonthAheadMS As String = "%SixMonthAheadMS%"
    Public Const C_filterOneYearAheadMS As String = "%OneYearAheadMS%"

    ' -------------------------------------------------------------------------------
    ' --- Special RDN Labels for describeObject
    ' -------------------------------------------------------------------------------
    Public C_specialRDNLabels As System.Collections.Hashtable

    ' -------------------------------------------------------------------------------
    ' --- Column set cache keys
    ' -------------------------------------------------------------------------------
    Public Const C_headerSearchResult As String = "Search Result"
    Public Const C_headerSelectResult As String = "Select Object"

    ' -------------------------------------------------------------------------------
    ' --- hexEdit width and hex test strings
    ' -------------------------------------------------------------------------------
    Public C_hexEditWidthMini As Object
    ''' <summary>
    ''' The two widths are typed Object and start as Nothing. The cursor colors are structures and
    ''' stay Color.Empty until assigned.
    ''' </summary>
    Public C_hexEditWidthMicro As Object
    Public C_hexEditNormalCursor As Drawing.Color
    Public C_hexEditOverCursor As Drawing.Color

    ' -------------------------------------------------------------------------------
    ' --- Options form tab constants
    ' -------------------------------------------------------------------------------
    Public Const C_optionsTab_general As Object = 0
    ''' <summary>
    ''' These tab indexes are typed Object and hold the boxed Integers 0, 2 and 3. Index 1 has no
    ''' constant here.
    ''' </summary>
    Public Const C_optionsTab_objfilter As Object = 2
    Public Const C_optionsTab_attrfilter As Object = 3

    ' -------------------------------------------------------------------------------
    ' --- Maximale Anzahl der zu generierenden Hex OCTET-STRINGs in der Attributliste
    ' ----------------------------------------------------------------------------------
    Public Const C_maxHexOut As Integer = 1024

    ' -------------------------------------------------------------------------------
    ' --- Treshold ab wann eine progressbar angezeigt werden soll
    ' ----------------------------------------------------------------------------------
    Public Const C_pgbTreshold As Integer = 50

    ''' <summary>
    ''' All six names share one As String, so each is a String field that is Nothing until assigned.
    ''' </summary>
    Public C_hexTest8, C_hexTest10, C_hexTest16, C_hexTest20, C_hexTest32, C_hexTest64 As String
    ''' <summary>
    ''' A hex output of each width, widest first: auto_adjust_width takes the first that fits into
    ''' the window.
    ''' </summary>
    Public C_hexTest() As Object = {New Object() {printout_hex(New Byte(63) {}, 64), 64}, _
                                    New Object() {printout_hex(New Byte(31) {}, 32), 32}, _
                                    New Object() {printout_hex(New Byte(19) {}, 20), 20}, _
                                    New Object() {printout_hex(New Byte(15) {}, 16), 16}, _
                                    New Object() {printout_hex(New Byte(9) {}, 10), 10}, _
                                    New Object() {printout_hex(New Byte(7) {}, 8), 8}}

    ' -------------------------------------------------------------------------------
    ' --- Allgemeine Fonts
    ' ----------------------------------------------------------------------------------
    Public C_font_system_bold As Drawing.Font = New Drawing.Font("Microsoft Sans Serif", 8.25!, Drawing.FontStyle.Bold)
    ''' <summary>
    ''' Each font is created once, when the module is initialized, and shared by every user. Font is
    ''' IDisposable, so disposing one of these would break every control still drawing with it.
    ''' 8.25! is a Single literal giving the point size.
    ''' </summary>
    Public C_font_courier As Drawing.Font = New Drawing.Font("Courier New", 8.25!)
    ''' <summary>
    ''' The bold Courier and Lucida variants have no initializer and stay Nothing until code assigns
    ''' them.
    ''' </summary>
    Public C_font_courier_bold As Drawing.Font
    Public C_font_lucida As Drawing.Font = New Drawing.Font("Lucida Sans Unicode", 8.25!)
    Public C_font_lucida_bold As Drawing.Font
    Public C_font_lucida_underline As Drawing.Font = New Drawing.Font("Lucida Sans Unicode", 8.25!, Drawing.FontStyle.Underline)

    ' -------------------------------------------------------------------------------
    ' --- Regular Expressions als Strings 
    ' ----------------------------------------------------------------------------------
    Public Const C_filterRegExp As String = "^\((?<attr>[a-zA-z][\w\d\-]*)(?<rule>(:.+:)?)(?<op><=|>=|~=|<(?!=)|>(?!=)|(?<![<~>])=)(?<value>.*)\)$"
    ''' <summary>
    ''' This pattern matches one comparison, optionally wrapped in a NOT. For example, "(!(cn=x))"
    ''' gives opStart "!(", attr cn, op "=", value x and opEnd ")". Unlike the plain pattern above,
    ''' value excludes ")", so the closing parentheses stay outside it. Operator order matters: the
    ''' two-character forms &lt;=, &gt;= and ~= are tried first. The lookarounds stop &lt; or &gt;
    ''' from taking the start of &lt;= or &gt;=, and stop = from matching right after &lt;, ~ or
    ''' &gt;.
    ''' </summary>
    Public Const C_filterWithNotRegExp As String = "^\((?<opStart>!\()?(?<attr>[a-zA-z][\w\d\-]*)(?<rule>(:.+:)?)(?<op><=|>=|~=|<(?!=)|>(?!=)|(?<![<~>])=)(?<value>[^\)]*)(?<opEnd>\))?\)$"
    ''' <summary>
    ''' This pattern is anchored only at the start and ends in .*, so it checks that a text begins
    ''' like a comparison, as partly typed input would. The leading "(", "!" and "(" are each
    ''' optional, and the rule part may hold only digits and dots. So "(!(cn=" matches while
    ''' "(cn:x:=" does not.
    ''' </summary>
    Public Const C_filterWithNotFragmentRegExp As String = "^\(?!?\(?(?<attr>[a-zA-z][\w\d\-]*)((:[\d\.]*:)?)(<=|>=|~=|<(?!=)|>(?!=)|(?<![<~>])=).*$"
    ''' <summary>
    ''' This matches an attribute placeholder such as "(cn...)" and captures attr cn. The three dots
    ''' are literal and are the same text as strATT.
    ''' </summary>
    Public Const C_filterTemplateRegExp As String = "^\((?<attr>[a-zA-z][\w\d\-]*)\.\.\.\)$"
    ''' <summary>
    ''' This is a whole-string test for backslash-escaped bytes. "\0a\FF" matches, but an empty
    ''' string does not, and neither does an escape followed by any other character.
    ''' </summary>
    Public Const C_octetRegExp As String = "^(\\[0-9A-Fa-f]{2})+$"
    ''' <summary>
    ''' For example, "B:8:0123ABCD:cn=x" gives len 8, data 0123ABCD and dn cn=x. The data must be
    ''' hex digits. The length and the data are captured separately, and the pattern does not check
    ''' that they agree.
    ''' </summary>
    Public Const C_DNWithBinRegExp As String = "^B:(?<len>\d+):(?<data>[0-9A-Fa-f]+):(?<dn>.+)$"
    ''' <summary>
    ''' This uses the same layout with an S prefix. Here data is any run without a colon, so the
    ''' first colon after it starts the DN, and the DN may itself contain colons. For example,
    ''' "S:3:abc:cn=a:b" gives dn cn=a:b.
    ''' </summary>
    Public Const C_DNWithStrRegExp As String = "^S:(?<len>\d+):(?<data>[^:]+):(?<dn>.+)$"
    ''' <summary>
    ''' The text is a two-digit year, then month, day, hour and minute, two digits each. Seconds are
    ''' optional, and the zone is Z, a +hhmm or -hhmm offset, or absent. The offset's sign sits in
    ''' an unnamed group, so only biashour and biasmin can be read by name.
    ''' </summary>
    Public Const C_UTCTimeStringRegExp As String = "^(?<year>\d\d)(?<month>\d\d)(?<day>\d\d)(?<hour>\d\d)(?<minute>\d\d)(?<second>\d\d)?(((\+|-)(?<biashour>\d\d)(?<biasmin>\d\d))|Z)?$"
    ''' <summary>
    ''' This form has a four-digit year and requires seconds. An optional fraction follows a dot or
    ''' a comma, so ",5" and ".5" both fill fraction with 5. The zone works as in the UTC pattern.
    ''' </summary>
    Public Const C_generalizedTimeStringRegExp As String = "^(?<year>\d\d\d\d)(?<month>\d\d)(?<day>\d\d)(?<hour>\d\d)(?<minute>\d\d)(?<second>\d\d)((\.|,)(?<fraction>\d+))?(((\+|-)(?<biashour>\d\d)(?<biasmin>\d\d))|Z)?$"
    ''' <summary>
    ''' "control: 1.2.840.113556.1.4.417 true" gives that OID and isCritical true, with no value.
    ''' Value takes all text after the colon, so a base64 line "control: 1.2 true:: abc" leaves
    ''' value as ": abc", keeping the second colon and the space.
    ''' </summary>
    Public Const C_ldifControlRegExp As String = "^control: *(?<oid>\d[\d\.]*)( *(?<isCritical>true|false))?(:(?<value>.*))?$"
    ''' <summary>
    ''' This pattern is not anchored, so it finds a tag anywhere in the text; "{SSHA}xyz" gives algo
    ''' SSHA and hash xyz. Both cases are spelled out because matching is case-sensitive unless
    ''' IgnoreCase is passed, so "{Sha}" finds nothing. Although sha comes before sha256 in the
    ''' list, "{sha256}" still matches sha256, because sha fails at the closing brace and the later
    ''' choices are tried.
    ''' </summary>
    Public Const C_hashRegExp As String = "{(?<algo>crypt|CRYPT|md5|MD5|smd5|SMD5|sha|SHA|sha256|SHA256|sha384|SHA384|sha512|SHA512|ssha|SSHA|ssha256|SSHA256|ssha384|SSHA384|ssha512|SSHA512)}(?<hash>.*)"
    ''' <summary>
    ''' This is the unanchored form of the octet pattern, for runs of escaped bytes inside a DN. In
    ''' "cn=a\c3\a4b" it matches "\c3\a4".
    ''' </summary>
    Public Const C_UTF8inDN As String = "(\\[0-9A-Fa-f]{2})+"
    ''' <summary>
    ''' This is an unanchored 8-4-4-4-12 hex pattern, and C_nullGUID has this shape. Match also
    ''' finds a GUID inside longer text, so a whole-string check needs ^ and $ added.
    ''' </summary>
    Public Const C_GUIDRegExp As String = "[0-9A-Fa-f]{8}-[0-9A-Fa-f]{4}-[0-9A-Fa-f]{4}-[0-9A-Fa-f]{4}-[0-9A-Fa-f]{12}"

    ' -------------------------------------------------------------------------------
    ' --- Dummy fuer Filter Templates
    ' ----------------------------------------------------------------------------------
    Public Const C_commaDummy As String = "~~c~~"
    ''' <summary>
    ''' These tokens stand in for characters with meaning in filters and DNs: comma, plus, equals,
    ''' quote, backslash, less-than, greater-than, semicolon and #. Each is ~~, one distinct
    ''' character, then ~~, so none is a substring of another.
    ''' </summary>
    Public Const C_plusDummy As String = "~~p~~"
    Public Const C_eqDummy As String = "~~e~~"
    Public Const C_quoteDummy As String = "~~q~~"
    Public Const C_bslashDummy As String = "~~b~~"
    Public Const C_ltDummy As String = "~~l~~"
    Public Const C_gtDummy As String = "~~g~~"
    Public Const C_semiDummy As String = "~~m~~"
    Public Const C_rauteDummy As String = "~~r~~"
    Public Const C_separator As String = " / "
    Public Const C_favDummy As String = "~~s~~"
    ''' <summary>
    ''' C_facDummy2 holds the acute accent ´, a non-ASCII character, so the source file must be
    ''' saved in an encoding that keeps it. The grave accent ` in C_facDummy1 is plain ASCII.
    ''' </summary>
    Public Const C_facDummy1 As String = "~~`~~"
    Public Const C_facDummy2 As String = "~~´~~"

    ' -------------------------------------------------------------------------------
    ' --- Keine Ahnung ob die noch irgendwo gebraucht werden
    ' ----------------------------------------------------------------------------------
    Public Const strAND As String = "AND"
    Public Const strOR As String = "OR"
    Public Const strNOT As String = "NOT"
    Public Const strATT As String = "..."
    Public Const strINVALID As String = "INVALID"

    ' -------------------------------------------------------------------------------
    ' --- Help Id's der LEX-Hilferubriken
    ' ----------------------------------------------------------------------------------

    ' --- LEX GUI elements
    Public Const C_help_lex_gui_elements As Integer = 101020000
    ''' <summary>
    ''' Help topic IDs are nine-digit numbers that nest by section. For example, the converter
    ''' topics 103050902 to 103050905 sit in the tools-menu block under 1030508xx and 1030509xx.
    ''' Each value must match the ID of its topic in the help file.
    ''' </summary>
    Public Const C_help_attribute_list_filter As Integer = 101020304
    Public Const C_help_the_attribute_window As Integer = 101020700
    Public Const C_help_attribute_window_filter As Integer = 101020704
    Public Const C_help_attribute_window_textoutput As Integer = 101020705

    ' --- Connection menu
    Public Const C_help_connection_connectioninfo As Integer = 103010500

    ' --- Edit menu
    Public Const C_help_edit_undelete As Integer = 103020500
    Public Const C_help_edit_setpassword As Integer = 103020600

    ' --- Favorites menu
    Public Const C_help_favorites_add As Integer = 103040100
    Public Const C_help_favorites_organize As Integer = 103040200

    ' --- Tools menu
    Public Const C_help_tools_pipefactory As Integer = 103050800
    Public Const C_help_tools_tools_converter_numeric As Integer = 103050902
    Public Const C_help_tools_tools_converter_hex As Integer = 103050903
    Public Const C_help_tools_tools_converter_guid As Integer = 103050904
    Public Const C_help_tools_tools_converter_sid As Integer = 103050905

    ' --- Options
    Public Const C_help_options_general As Integer = 104010000
    Public Const C_help_options_ldap_settings As Integer = 104020000
    Public Const C_help_options_object_filter As Integer = 104030000
    Public Const C_help_options_attribute_filter As Integer = 104040000
    Public Const C_help_options_contanier_classes As Integer = 104050000
    Public Const C_help_options_attribute_syntaxes As Integer = 104060000
    Public Const C_help_options_linked_attributes As Integer = 104070000
    Public Const C_help_options_dialog_settings As Integer = 104080000
    Public Const C_help_options_colors As Integer = 104090000

    ' --- Connections
    Public Const C_help_ldap_connections_dialog As Integer = 106010000
    ''' <summary>
    ''' The dialog page topics step by 100 under 106010000: server is 106010100, advanced 106010200,
    ''' filter 106010300 and columns 106010400.
    ''' </summary>
    Public Const C_help_ldap_connections_dialog_server As Integer = 106010100
    Public Const C_help_ldap_connections_dialog_advanced As Integer = 106010200
    Public Const C_help_ldap_connections_dialog_filter As Integer = 106010300
    Public Const C_help_ldap_connections_dialog_columns As Integer = 106010400
    Public Const C_help_LDAP_SSL As Integer = 106030000

    ' --- Directory objects
    Public Const C_help_creating_directory_objects As Integer = 107010000
    Public Const C_help_renaming_directory_objects As Integer = 107020000
    Public Const C_help_editing_multiple_objects As Integer = 107050000
    Public Const C_help_ldap_object_classes As Integer = 107060000

    ' --- Attribute editors
    Public Const C_help_attribute_editors As Integer = 107070200
    ''' <summary>
    ''' The editor topics run without gaps from 107070201 to 107070224, all under
    ''' C_help_attribute_editors, which is 107070200.
    ''' </summary>
    Public Const C_help_editor_string As Integer = 107070201
    Public Const C_help_editor_integer As Integer = 107070202
    Public Const C_help_editor_boolean As Integer = 107070203
    Public Const C_help_editor_dn As Integer = 107070204
    Public Const C_help_editor_time As Integer = 107070205
    Public Const C_help_editor_binary As Integer = 107070206
    Public Const C_help_editor_password As Integer = 107070207
    Public Const C_help_editor_bitmap As Integer = 107070208
    Public Const C_help_editor_guid As Integer = 107070209
    Public Const C_help_editor_ms_securitydescriptor As Integer = 107070210
    Public Const C_help_editor_ms_accesscontrolentry As Integer = 107070211
    Public Const C_help_editor_ms_sid As Integer = 107070212
    Public Const C_help_editor_ms_largeinteger As Integer = 107070213
    Public Const C_help_editor_ms_timestamp As Integer = 107070214
    Public Const C_help_editor_ms_interval As Integer = 107070215
    Public Const C_help_editor_ms_dnbinary As Integer = 107070216
    Public Const C_help_editor_ms_dnstring As Integer = 107070217
    Public Const C_help_editor_novell_acl As Integer = 107070218
    Public Const C_help_editor_novell_path As Integer = 107070219
    Public Const C_help_editor_novell_emailaddress As Integer = 107070220
    Public Const C_help_editor_novell_timestamp As Integer = 107070221
    Public Const C_help_editor_novell_backlink As Integer = 107070222
    Public Const C_help_editor_novell_typedname As Integer = 107070223
    Public Const C_help_editor_bitflags As Integer = 107070224

    ' --- Filter
    Public Const C_help_the_filter_factory As Integer = 109020000
    Public Const C_help_the_filter_constructor As Integer = 109030000
    Public Const C_help_the_single_filter_editor As Integer = 109040000

    ' --- Columns
    Public Const C_help_object_attribute_columns As Integer = 101020205

    ' --- Searching
    Public Const C_help_searching_the_directory As Integer = 110000000

    ' --- Comparing objects
    Public Const C_help_comparing_objects As Integer = 111000000

    ' --- Export
    Public Const C_help_exporting_object_list_data As Integer = 112010000
    Public Const C_help_exporting_attribute_list_data As Integer = 112020000

    ' --- Import
    Public Const C_help_importing_directory_data As Integer = 113000000

    ''' <summary>
    ''' This enum has the single member None = 0, which is also the value any unassigned field or
    ''' variable of this type holds.
    ''' </summary>
    Public Enum attFilterDisplayMode
        None = 0
    End Enum

End Module
