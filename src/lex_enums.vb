Option Compare Text

' --------------------------------------------------------------------------
' --- Names that are only imported (Imports LEX.xxx); no member of them is used
' --------------------------------------------------------------------------
Namespace CONSTANTS
End Namespace
Namespace Localization
End Namespace
Namespace ROOTDSE
End Namespace
Namespace FILTER
End Namespace
Namespace LEXException
End Namespace
Namespace mod_ldap_native
End Namespace

' --------------------------------------------------------------------------
' --- ListViewItem.Tag bits of the attribute lists
' --------------------------------------------------------------------------
Public Enum AttTags
    Value = 2               'value is binary (hex view possible)
    Hex = 4                 'shown as hex
    Multivalue = 8
    MultiLine = 16          'all values in one row, SubItems(1).Tag holds the value array
    Header = 32             'bold header row of a multivalue
    Base64 = 64
    NonPrintable = 128
    RemProperty = 256
    OpDirXml = 512
    AddProperty = 1024      'row without a value
End Enum

Public Enum LvItemTags
    multiVal = 16
    subitemAdded = 32
End Enum

' --------------------------------------------------------------------------
' --- Attribute type codes of lex_type (SubItems(CLM_SIZE).Tag(0))
' --------------------------------------------------------------------------
Public Enum AttributeSyntax
    DN = 5
    OctetString = 6
    GeneralizedTime = 7
    Interval = 8
    LargeInteger = 9
    ReplicaLink = 17
    SID = 18
    AccessPointDN = 19
    PresentationAddress = 21
    FAXNumber = 22
End Enum

' --------------------------------------------------------------------------
' --- Directory types (lex.dirType, profile line 13, tree root image index)
' --------------------------------------------------------------------------
Public Enum LDAP_TYPE
    OpenLDAP = 1
    AD = 2
    eDirectory = 3
    eDirectory55 = 4
    DirX = 5
    iPlanet = 6
    Generic = 7
End Enum

Public Enum dirTypeE
    OpenLDAP = 1
    eADS = 2
    NovelleDirectory = 3
    eDir88 = 4
    DirX = 5
    Sun = 6
    Generic = 7
End Enum

Public Enum eLdapType
    openLDAP = 1
    ADS = 2
    eDir = 3
    E2k = 4
    dirX = 5
    iPlanet = 6
    generic = 7
End Enum

Public Enum lexDirTypes
    Unknown = 0
    OpenLDAP = 1
    ADS = 2
    E2k3 = 3
    E55 = 4
    DirX = 5
    OpenDJ = 6
    Generic = 7
End Enum

''' <summary>
''' Results of get_dir_type. DOMINO and ORACLE have no configuration of their own, so the
''' connect goes on with config_for_Unknown.
''' </summary>
Public Enum DIR
    OPENLDAP = 1
    AD = 2
    EDIR = 3
    IPLANET = 6
    GENERIC = 7
    DOMINO = 8
    ORACLE = 9
End Enum

' --------------------------------------------------------------------------
' --- Attribute filter mode (LdapConnectionInfo.ldapAttrFilterMode, profile line 16)
' --------------------------------------------------------------------------
Public Enum attrFilterModes
    Off = 0
    Exclude = 1             'black list
    Include = 2             'white list
End Enum

Public Enum LDAP_attr_filter_mode
    no_filter = 0
End Enum

Public Enum ldapFltMode
    none = 0
End Enum

' --------------------------------------------------------------------------
' --- rootDSE attribute names (keys of the rootDSE hashtable)
' --------------------------------------------------------------------------
Public NotInheritable Class RDSE
    Public Const SUP_CAPABILITIES As String = "supportedCapabilities"
    Public Const VENDOR_VERSION As String = "vendorVersion"
End Class

' --------------------------------------------------------------------------
' --- Slots of a G_schema record (built in search_schema_array, mod_ldap.ConnectionAndFilters.vb)
' --------------------------------------------------------------------------
Public Enum generic
    dirVersion = 1                  '{dirType, dirVersion}
    namingContexts = 2
    containers = 3
    objClass_schema = 5
    attributeTypesBasic = 6         'name -> {syntax, singleValue, notModifiable}
    attributeTypesEntryACP = 7      'operational attributes
    objectClasses = 8               'raw schema lines
    attributeTypes = 9
    namingContexts_schema_MS = 11   'subschema DN
    namingContexts_schema = 12
    schemaRead = 13
End Enum

Public Enum SCHEMA
    ALL_ATTRIBUTE_TYPES = 6
    OPERATIONAL_MAY = 7
End Enum

Public Enum target_type
    sch_attr_info = 6
End Enum

''' <summary>
''' Index into an entry of G_schema(i)(6): {syntax, singleValue, notModifiable}.
''' </summary>
Public Enum attr_info
    attr_string = 1
End Enum

' --------------------------------------------------------------------------
' --- mode of select_list_schema_dialog
' --------------------------------------------------------------------------
Public Enum selectListContext
    GUIDAttributes = 43
    BitmapAttributes = 44
    ShortenDNs = 46
    MSIntervalAttributes = 47
    MSDateTimeAttributes = 48
    ContainerClasses_OpenLDAP = 51
    ContainerClasses_ADS = 52
    ContainerClasses_EDir = 53
    ContainerClasses_eDir88 = 54
    ContainerClasses_dirX = 55
    ContainerClasses_iPlanet = 56
    ContainerClasses_generic = 57
    PseudoContainersOpenLDAP = 101
    PseudoContainersADS = 102
    PseudoContainersEdir = 103
    PseudoContainersE55 = 104
    PseudoContainersDirX = 105
    PseudoContainersiPlanet = 106
    PseudoContainersGeneric = 107
End Enum

' --------------------------------------------------------------------------
' --- Others
' --------------------------------------------------------------------------
''' <summary>
''' lex.dirUserType; admin switches the AD user and group icons (classIcon).
''' </summary>
Public Enum dirUserType
    user = 0
    admin = 1
End Enum

''' <summary>
''' lex.timeStringSyntax, numbered as lexc.C_timeStringSyntax_*; MS is the fraction form
''' YYYYMMDDhhmmss.0Z that config_for_ADS sets.
''' </summary>
Public Enum lexTimeStringSyntax
    MS = 2
End Enum

Public Enum NativeWinMsgs
    WM_HSCROLL = &H114
    WM_VSCROLL = &H115
End Enum

''' <summary>
''' labelHeight of dlg_msgbox for boxes without a data field, where it is not used.
''' </summary>
Public Enum LoadPOS
    [DEFAULT] = 0
End Enum
