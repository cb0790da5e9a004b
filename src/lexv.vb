Option Compare Text

Imports System.DirectoryServices.Protocols

''' <summary>
''' Module members are shared across the process, so every open window reads and writes the same
''' values. Fields without an initializer start as Nothing, False or 0. Const defaults are fixed at
''' compile time, while C_ fields can be reassigned.
''' </summary>
Module lexv

  ' global variables: with initialized default setting that are configurable by other means
  ' (config file, user settings, startup setting) should be named "C_xxx" with counterpart "G_xxx"
  ' global variables: with initialized default setting that may be changed by program flow ('constant' customized by user)
  ' should be named "G_xxx" and accept changes return to default (no G_xxx will have same initialization as counterpart "C_xxx")
  ' global variables: local default value, set elsewhere (i.e. from config file) should be set with "".
  ' global variables which default setting might be changed during runtime without counterpart - also dont need an initializer
  ' All global variables have initialization - except counters etc which are 0

  Public G_lexNum = 0 ' consecutive count of opened instances of LEX

  '*****************************************************************************************************
  '     License and working environment
  '*****************************************************************************************************

  ' if non-empty the LEX starts readonly - except not starting readonly is requested
  Public G_readonlyLEX As Boolean
  ''' <summary>
  ''' G_readonlyLEX starts False while this default is True, so until it is assigned the G_ flag
  ''' does not match its default.
  ''' </summary>
  Public C_readonlyLEX As Boolean = True

  ' setting if and how often the LEX checks for updates
  Public G_checkUpdates As Boolean
  Public G_checkUpdateFrequency As Integer
  ''' <summary>
  ''' Starts at Date.MinValue until assigned, so an elapsed time measured from it is very large.
  ''' </summary>
  Public G_checkUpdateLast As Date
  Public C_checkUpdates As Boolean = True
  Public C_checkUpdateFrequency As Integer = 1

  ' license info and user num used by instance
  Public Const C_licuser = "Trial and Evaluation Usage"
  ''' <summary>
  ''' Starts equal to C_licuser, so without stored licence data it carries the trial text. The mail
  ''' and number start empty.
  ''' </summary>
  Public G_licuser As String = C_licuser
  Public G_licmail As String = ""
  Public G_licnum As String = ""
  ''' <summary>
  ''' Starts at 0 until assigned, while its default C_appCounter is 1.
  ''' </summary>
  Public G_appCounter As Integer ' count of instances using the same application id which might be in concurrent use - stored in config file
  Public C_appCounter As Integer = 1
  Public G_trialCounter = 0
  Public Const G_trialFrequency As Integer = 4
  Public Const G_trialInterval As Integer = 600

  '*****************************************************************************************************
  '     Path settings and data file names
  '*****************************************************************************************************

  ' path parameters read-only loaded from registry

  Public G_appPath As String = "." ' application path - used for starting pipes
  ''' <summary>
  ''' The leading and trailing backslashes let this value sit between a base path and a subdirectory
  ''' name without adding separators. The cache path has the same default.
  ''' </summary>
  Public G_storePath As String = "\LEX\" ' local store path - stores path extension like: Application.StartupPath + G_storePath + Path.Directory
  Public G_cachePath As String = "\LEX\" ' cache path, to store server-delivered configurations of LDAP filters or attribute sets

  ' configuration path subdirs
  Public C_filterSubDir As String = "LDAPFilter"
  Public C_clmsetSubDir As String = "LDAPAttributeSets"
  ''' <summary>
  ''' Same subdirectory name as C_clmsetSubDir, so column sets and attribute sets resolve to one
  ''' folder name. Changing only one of the two separates them.
  ''' </summary>
  Public C_attrsetSubDir As String = "LDAPAttributeSets"
  Public C_profileSubDir As String = "PublicLDAPProfiles"

  ' file names without path or extension

  ' favorites and configuration with path extension: see file_helper

  Public G_favExist As Boolean = False

  ''' <summary>
  ''' Starts at 0 until assigned. Its default is C_mruListMax (16).
  ''' </summary>
  Public G_mruListMax As Integer
  ''' <summary>
  ''' Takes its value from C_defaultWidthOut, the multiline value width, so the default list length
  ''' is 16. It changes whenever that width constant changes. Constants resolve at compile time, so
  ''' it does not matter that the constant is declared further down.
  ''' </summary>
  Public C_mruListMax As Integer = C_defaultWidthOut

  '*****************************************************************************************************
  '     Common Client to LEX communication parameters
  '*****************************************************************************************************

  ' parameters used for exporting clipboard: A list of values might be copied to the clipboard to be pasted into 
  ' an attribute (user attributes have "edit attributes" with multivalue grid)

  Public G_clipboard(-1) As String ' clipboard values as strings to copy from
  Public G_clipboardRaw(-1) As Object ' clipboard values as object when pasting raw (e.g. binary) data
  Public G_clipboardAttName As String = "" ' attribute name from when copied to the clipboard
  Public G_clipboardAttType As Integer = 0 ' attribute type from (0=directory values, 1=binary) when copied to the clipboard
  Public G_clipboardMerge As Boolean = True ' switch the merge/replace (multi) or parse/raw (attrib) dialog to this value and indicate if this choise is active

  ' parameters used by Compare

  ' compare parameters - remote object stored here when comparing. Class used for selecting same-class object for comparison
  Public G_cmpObjDN As String = ""
  Public G_cmpObjClass As String = ""
  Public G_cmpConInfo As LdapConnectionInfo ' store ldapConInfo (which might have been modified by bind dialogs) to compare
  Public G_cmpLex As lex ' as the compare command sets the global - at closing the original instance will be restored 
  Public G_cmpLabel As String = "Compare with..."

  '*****************************************************************************************************
  '     Global schema store
  '*****************************************************************************************************

  ' list of files to be removed at app exit
  Public G_filesToRemove As New ArrayList

  ' list of pipe server icons that should be shifted to started servers
  Public G_pipeIcons As Windows.Forms.ImageList
  Public G_pipeIconFileName As String = "LEXPipeIcons.dat" ' name of images with path extension: see file_helper

  ' list of script demos that should be listed in the add pipe menu
  Public G_pipeDemoScripts As Object() = {New String() {"Pipe Demo: Show DN", "PipeFactorySamples\PipeDemo1.cmd"}, _
                                          New String() {"Pipe Demo: Try Direct Connect", "PipeFactorySamples\PipeDemo2.vbs"}}

  ' show list of items in multi-value columns vs showing DNs in list view 
  Public G_showMultiLst As Boolean = False

  ' temporary storage to visualize multiline values on the list view
  Public G_schema(-1) As Object ' schema as arraylist

  '*****************************************************************************************************
  '     Default parameters and basic connection
  '*****************************************************************************************************

  ' parameters stored in config file

  Public G_autoLogonLast As Boolean = True ' Retrieve last autoprofile
  Public G_autoLogonProfile As String = "" ' profile name to autologon
  Public G_autoLogonObj As String = "" ' DN to initialize object list after connecting as default profile

  ' global parameters for ldap connections that have to be used throughout the whole code
  Public G_connectTimeout As Integer = 5 ' connect timeout
  Public C_longLDAPTimeout As Integer = 30

  Public G_ldapFactoryFilter As String = "" ' combined ldap filters for ldapsearching from the factory window, stored relative->absolute
  Public G_ldapFactoryFilterRelative As String = "" ' combined ldap relative filter list. stored in config file

  Public G_ldapFactoryFilterChanged As Boolean = False 'set by filter frame to indicate that filter was modified

  Public G_attDontSort As Boolean = False ' attribute lists are sorted as default, setting is done with View menu

  ' translation of attribute values for presentation (+write (+multi-out)), but passing in newly made internal syntaxes in edit or export
  Public C_translateLDAPSyntaxes As Boolean = True

  ' switch to convert UTC to local time
  Public G_timeBias As Integer ' time bias, value set and stored the first time save/restore of the registry value is done
  Public G_convertToLocalTime As Boolean = True

  ' hash parameters
  Public G_hashUppercase As Boolean = False
  Public G_hashSaltLength As Integer = 8

  Public G_resolveFoundPerfectMatch As Boolean = True

  ''' <summary>
  ''' Nothing until set at login, so reading Length or indexing it before then throws
  ''' NullReferenceException.
  ''' </summary>
  Public G_AttShortDNs() As String ' short representation of attributes - set/updated at login, stored into config file
  Public G_AttShortDNsList As New Hashtable(ciComparer) ' synchronize the attsearchname 

  '*****************************************************************************************************
  '     List of attribute-linked constant parameters
  '*****************************************************************************************************

  ' default values of list attributes (field values)
  Public Const C_defaultHexOut = False
  Public Const C_defaultMultiOut = False
  Public Const C_defaultTextOut = False
  ''' <summary>
  ''' Also the default of C_mruListMax, so changing this width changes the default MRU list length
  ''' as well.
  ''' </summary>
  Public Const C_defaultWidthOut = 16 ' multiline value out width
  Public Const C_defaultFilledOut = True
  Public Const C_defaultOnlyValuesOut = False

  ' defining use of schema-based export of attributes
  Public Const C_attUseSchema = True


  ' List of default containers

  Public G_containersOpenLDAP As String()

  ''' <summary>
  ''' Each directory product has a C_ default list and a G_ list. The G_ list stays Nothing until
  ''' assigned.
  ''' </summary>
  Public C_containersOpenLDAP As String() = {"organization", "organizationalUnit", "country", "domain", "subtree", "locality", "olcSchemaConfig"}
  Public G_containersADS As String()

  ' https://docs.microsoft.com/en-us/windows/win32/adschema/c-organizationalunit#remarks
  Public C_containersADS As String() = {"organizationalUnit", "container", "builtinDomain", "dMD", "domainDNS", "lostAndFound", "dnsZone", _
                            "nTFRSSubscriptions", "msDS-QuotaContainer", _
                            "site", "sitesContainer", "serversContainer", "server", "subnetContainer", _
                            "interSiteTransportContainer", "interSiteTransport", "crossRefContainer", _
                            "addressBookContainer", "protocolCfg", "protocolCfgShared", "msExchSystemObjectsContainer", _
                            "msExchAdminGroup", "msExchMessageDeliveryConfig", "msExchSMTPTurfList", _
                            "msExchGenericPolicyContainer", "msExchContainer", "msExchConnectors", _
                            "msExchServersContainer", "msExchAdminGroupContainer", "msExchAdvancedSecurityContainer", _
                            "msExchConfigurationContainer", "msExchRoutingGroupContainer", "msExchTransportSettings", "msExchAvailabilityConfig", "msExchContentConfigContainer", _
                            "rpcContainer", "nTDSService", "fileLinkTracking", _
                            "nTFRSSettings", "nTFRSReplicaSet", "domainPolicy", _
                            "msDFSR-GlobalSettings", "msDFSR-ReplicationGroup", "msDFSR-Topology", _
                            "msFPCDomainRoot", "msFPCArrays", "msFPCArray", "msFPCAlerts", "msFPCAlert", _
                            "msFPCArrayPolicy", "msFPCProxyAccessRules", "msFPCProxyPacketFilters", _
                            "msFPCBandwidthRules", "msFPCCache", "msFPCProxyCacheConfiguration", _
                            "msFPCExtensions", "msFPCISAPIFilters", "msFPCProxyPlugins", "msFPCProxyPlugin", _
                            "msFPCLogs", "msFPCVendorParametersSets", "msFPCProxyPluginProtocols", _
                            "msFPCNetConfig", "msFPCPolicyElements", "msFPCProxyClientConfig", _
                            "msFPCServers", "msFPCServer", "msFPCProxyListenEntries", "msFPCBrowserClientConfig", "msFPCProxyClientAutoScript", "msFPCProxyRoutingRules", "msFPCProxyRoutingRule", "msFPCPrimaryRoute", "msFPCBackupRoute", _
                            "msFPCClientSets", "msFPCContentGroups", "msFPCDialupEntries", "msFPCEventDefinitions", _
                            "msFPCProtocols", "msFPCProtocol", "msFPCProtocolConnections", _
                            "msFPCProxyBandwidthClasses", "msFPCProxyDestinationSets", "msFPCProxyScheduleTemplates", _
                            "msFPCPublishing", "msFPCDummy", _
                            "configuration", "msDS-PasswordSettingsContainer", _
                            "dfsConfiguration", "msDFS-NamespaceAnchor", "msDFS-Namespacev2", "msDFS-Linkv2"}


  ' https://community.microfocus.com/t5/eDirectory-Tips/eDirectory-Basics-Importing-a-Container-from-a-Tree-to-Another/ta-p/1596329

  Public G_containersEDir As String()
  Public C_containersEDir As String() = {"organization", "organizationalUnit", "country", "domain", "rbsCollection", "rbsModule", "sLPScopeUnit", "apchadmnServer"}

  Public G_containersE55 As String()
  Public C_containersE55 As String() = {"organization", "organizationalUnit", "Container", "DMD", "View-Root", "Computer", "Protocol-Cfg-Shared-Server", "MSFT-DSA"}

  Public G_containersDirX As String()
  Public C_containersDirX As String() = {"organization", "organizationalUnit", "country", "domain", "subtree", "locality", "state", "quipuNonLeafObject"}

  Public G_containersiPlanet As String()
  Public C_containersiPlanet As String() = {"organization", "organizationalUnit", "country", "domain", "subtree", "locality", "groupofurls", "nsContainer", "state"}

  ' default values - that should be choosen in unspecified cases
  Public G_containersGeneric As String()
  Public C_containersGeneric As String() = {"organization", "organizationalUnit", "country", "domain", "subtree", "locality", "state"}

  ' List of attributes of certain type

  ' date+time attributes
  Public G_MSDateTimeAttributes As String()
  ''' <summary>
  ''' The lookup tables are created empty when the module loads, so they are never Nothing. Until
  ''' filled they match no attribute name. The same holds for the other List tables in this group.
  ''' </summary>
  Public G_MSDateTimeAttributesList As New Hashtable(ciComparer) ' synchronize the attsearchname 
  Public C_MSDateTimeAttributes As String() = {"lastLogoff", "lastLogon", "lastLogonTimestamp", "accountExpires", "badPasswordTime", "lockoutTime", "pwdLastSet", "creationTime", "msDS-UserPasswordExpiryTimeComputed", "msDS-Cached-Membership-Time-Stamp", "msDS-LastSuccessfulInteractiveLogonTime", "builtinCreationTime", "lSACreationTime"}

  ' interval time attributes
  Public G_MSIntervalAttributes As String()
  Public G_MSIntervalAttributesList As New Hashtable(ciComparer) ' synchronize the attsearchname 
  Public C_MSIntervalAttributes As String() = {"lockoutDuration", "lockOutObservationWindow", "maxPwdAge", "minPwdAge", "forceLogoff", "msDS-MaximumPasswordAge", "msDS-MinimumPasswordAge", "msDS-LockoutDuration", "msDS-LockoutObservationWindow"}

  ' binary option and bitmap-type attributes
  Public G_BinaryOptionAttributes As String() ' storing the default binary option attributes like certs
  Public G_BinaryOptionAttributesList As New Hashtable(ciComparer) ' synchronize the attsearchname 
  Public C_BinaryOptionAttributes As String() = {"userCertificate", "certificateRevocationList", "authorityRevocationList", "cACertificate"}
  Public G_BitmapAttributes As String() ' storing the default bitmap attributes like photos
  Public G_BitmapAttributesList As New Hashtable(ciComparer) ' synchronize the attsearchname 
  Public C_BitmapAttributes As String() = {"photo", "jpegPhoto", "thumbnailPhoto", "thumbnailLogo", "zen2appIcon", "appIcon", "zenAppIcon"}

  ' GUID attributes
  Public G_GUIDAttributes As String()
  Public G_GUIDAttributesList As New Hashtable(ciComparer) ' synchronize the attsearchname 
  Public C_GUIDAttributes As String() = {"guid", "objectGUID", "msExchMailboxGuid", "schemaIDGUID", "attributeSecurityGUID", "msDS-OptionalFeatureGUID", _
                             "msDFS-NamespaceIdentityGUIDv2", "msDFS-GenerationGUIDv2", "msDFS-LinkIdentityGUIDv2"}

  ' password attributes
  Public G_PasswordTextAttributes As String() ' store text attributes for passhash processing
  Public G_PasswordTextAttributesList As New Hashtable(ciComparer) ' synchronize the attsearchname 
  Public C_PasswordTextAttributes As String() = {"sambaLMPassword", "lmPassword", "sambaNTPassword", "ntPassword"}

  Public G_PasswordBinaryAttributes As String() ' store binary attributes for passhash processing
  Public G_PasswordBinaryAttributesList As New Hashtable(ciComparer) ' synchronize the attsearchname 
  Public C_PasswordBinaryAttributes As String() = {"userPassword"}

  ' List of default pseudo containers

  Public G_pseudoContainersOpenLDAP As String()
  ''' <summary>
  ''' Empty arrays rather than Nothing. For a product with no pseudo containers, a lookup finds zero
  ''' matches instead of hitting a null reference.
  ''' </summary>
  Public C_pseudoContainersOpenLDAP As String() = {}
  Public G_pseudoContainersADS As String()
  Public C_pseudoContainersADS As String() = {"computer", "nTFRSSubscriptions", "msDFSR-LocalSettings"}
  Public G_pseudoContainersEDir As String()
  Public C_pseudoContainersEDir As String() = {}
  Public G_pseudoContainersE55 As String()
  Public C_pseudoContainersE55 As String() = {}
  Public G_pseudoContainersDirX As String()
  Public C_pseudoContainersDirX As String() = {}
  Public G_pseudoContainersiPlanet As String()
  Public C_pseudoContainersiPlanet As String() = {"extensibleObject"}
  Public G_pseudoContainersGeneric As String()
  Public C_pseudoContainersGeneric As String() = {}

  ' attributes reflected as backlinks in peers

  ' the entry contains a ';' string encoding backlink-name+;+link-direction
  Public Const C_linkedAttr_WriteThisAndBackLink_L = " - DN -> "
  ''' <summary>
  ''' None of these labels contains ';', so splitting a linked-attribute entry on ';' always yields
  ''' exactly three parts. The leading and trailing spaces are part of each value, and a trimmed
  ''' label no longer equals its constant.
  ''' </summary>
  Public Const C_linkedAttr_WriteThisAndBackLink_R = " <- DN - "
  Public Const C_linkedAttr_WriteThisAndBackLink_Both = " <- DN -> "
  Public Const C_linkedAttr_OnlyBackLink_L = "  x DN -> "
  Public Const C_linkedAttr_OnlyBackLink_R = " <- DN x  "
  Public Const C_linkedAttr_WriteThisAndSame_L = " >>>>>> "
  Public Const C_linkedAttr_WriteThisAndSame_R = " <<<<<< "
  Public Const C_linkedAttr_WriteThisAndSame_Both = " <<<>>> "

  ' Literals to label the link direction with a string encoding backlink-name+;+link-direction

  Public G_linkedAttribsOpenLDAP As String() ' If one has write privileges on both sides, it is not known which DN is actually used and 
  Public C_linkedAttribsOpenLDAP As String() = {} ' if both- or only one-sided.Just writing the two values possibly doubling information
  Public Const C_linkedAttribsOpenLDAPDefault = False
  Public G_linkedAttribsADS As String() ' does not automove back to previous holder, backlink attributes are all multival and writeable
  ''' <summary>
  ''' Worked example: splitting "member;memberOf; &lt;- DN x  " on ';' gives "member", "memberOf"
  ''' and " &lt;- DN x  ". The direction keeps its padding spaces, so it only equals the
  ''' C_linkedAttr_ constant when compared untrimmed.
  ''' </summary>
  Public C_linkedAttribsADS As String() = {"member" & ";" & "memberOf" & ";" & C_linkedAttr_OnlyBackLink_R}
  Public Const C_linkedAttribsADSDefault = True
  Public G_linkedAttribsEDir As String() ' The existing attributes all multiple and two-way
  ''' <summary>
  ''' Entries have the form "name;partner;direction". groupMembership appears as the first field
  ''' twice, paired with member and with securityEquals, so code reading these lists must not treat
  ''' the first field as a unique key.
  ''' </summary>
  Public C_linkedAttribsEDir As String() = {"groupMembership" & ";" & "member" & ";" & C_linkedAttr_WriteThisAndBackLink_Both, _
                                "securityEquals" & ";" & "equivalentToMe" & ";" & C_linkedAttr_WriteThisAndBackLink_Both, _
                                "groupMembership" & ";" & "securityEquals" & ";" & C_linkedAttr_WriteThisAndSame_L, _
                                "uniqueMember" & ";" & "equivalentToMe" & ";" & C_linkedAttr_WriteThisAndSame_L, _
                                "member" & ";" & "equivalentToMe" & ";" & C_linkedAttr_WriteThisAndSame_L}
  Public Const C_linkedAttribsEDirDefault = True

  Public G_linkedAttribsE55 As String() ' no info available
  Public C_linkedAttribsE55 As String() = {"member" & ";" & "memberOf" & ";" & C_linkedAttr_OnlyBackLink_R}
  Public Const C_linkedAttribsE55Default = True

  Public G_linkedAttribsDirX As String() ' no info available
  Public C_linkedAttribsDirX As String() = {"member" & ";" & "memberOf" & ";" & C_linkedAttr_WriteThisAndBackLink_Both}
  Public Const C_linkedAttribsDirXDefault = False

  Public G_linkedAttribsiPlanet As String() ' no info available
  Public C_linkedAttribsiPlanet As String() = {"member" & ";" & "isMemberOf" & ";" & C_linkedAttr_OnlyBackLink_R}
  Public Const C_linkedAttribsiPlanetDefault = False

  Public G_linkedAttribsGeneric As String() ' will be used in minschema and export of linked attributes which can be set both ways
  Public C_linkedAttribsGeneric As String() = {"member" & ";" & "memberOf" & ";" & C_linkedAttr_WriteThisAndBackLink_Both}
  Public Const C_linkedAttribsGenericDefault = False

  '*****************************************************************************************************
  '     AttributeSet Export parameters
  '*****************************************************************************************************

  ' Set formatting parameters to be used or set accordingly to the override setting of the parameters in the export dialog

  Public G_export_type As String ' file export type
  Public G_export_separator As String ' field separator

  Public G_export_append As Boolean 'handle append ...
  Public G_export_header As Boolean
  Public G_export_ldapadd As Boolean

  ' multivalue, multiline and filelink rules
  Public G_export_hex As Boolean
  Public G_export_multi As Boolean
  Public G_export_multiline As Boolean
  Public G_export_lineseparator As String
  ''' <summary>
  ''' Nothing until assigned, whereas its default C_export_filelink is an empty array. The two
  ''' behave differently for Length and For Each.
  ''' </summary>
  Public G_export_filelink() As String
  Public G_export_shortname As Boolean
  Public G_export_arraysep As Boolean
  Public G_export_extractDNs As Boolean

  ' multi attset parameters
  Public G_export_aot As Boolean

  ' for attset: filename (with or w/o extension) and extension
  Public G_export_extension As String
  Public G_export_relativepaths As Boolean

  '*****************************************************************************************************
  '     AttributeSet Export standard output values
  '*****************************************************************************************************

  Public C_export_type As String = "TXT"
  Public C_export_separator As String = ";"
  Public C_export_header As Boolean = True
  Public C_export_append As Boolean = False
  Public C_export_hex As Boolean = False
  Public C_export_ldapadd As Boolean = False

  ' multivalue, multiline and filelink defaults
  Public C_export_multi As Boolean = True
  Public C_export_multiline As Boolean = False
  Public C_export_lineseparator As String = "%"
  ''' <summary>
  ''' Empty array, not Nothing.
  ''' </summary>
  Public C_export_filelink() As String = {}
  Public C_export_shortname As Boolean = True
  Public C_export_arraysep As Boolean = False
  Public C_export_extractnovdns As Boolean = False

  ' multi attset parameters
  Public C_export_aot As Boolean = True

  Public C_export_extension As String = "txt"
  Public C_export_relativepaths As Boolean = True

  '*****************************************************************************************************
  '     View parameters - usage see multiple panels sharing the same resources
  '*****************************************************************************************************

  ' standard view and column settings used at view-widgets for startup or reseting (not changable by user)
  Public Const C_defaultWidth As Integer = 800 ' width of main window
  Public Const C_defaultHeight As Integer = 600 ' main window heigt 
  Public Const C_defaultWindowMax As Boolean = False ' main window maximization state 

  ''' <summary>
  ''' Declared as a field, not Const like the right and down splitter defaults, so code can
  ''' overwrite this default at runtime.
  ''' </summary>
  Public C_defaultSplitterLeft As Integer = 130 ' tree-list splitter setting
  Public Const C_defaultSplitterRight As Integer = 240 ' info-main splitter setting
  Public Const C_defaultSplitterDown As Integer = 200 ' attribute-mru splitter setting

  Public C_defaultColumnsLstFull() As Integer = {273, 178}  ' columns size of full main and compare window
  Public C_defaultColumnsLstHalf() As Integer = {144, 131} ' columns size of info sub window and half compare window
  ''' <summary>
  ''' Nine widths indexed by column position. The seventh is C_defaultEditSDClmType (36), so these
  ''' columns share one width constant with the SD editor type column. Adding or reordering a column
  ''' means changing every nine-entry array of this shape (Full, Half, schema and pure defaults) the
  ''' same way.
  ''' </summary>
  Public C_defaultColumnsAttFull() As Integer = {143, 260, 102, 73, 43, 41, C_defaultEditSDClmType, 33, 28} ' columns size of attribute list 
  ''' <summary>
  ''' Same nine-column order as the full array. Only the first two widths differ: 140 and 205 here,
  ''' 143 and 260 there.
  ''' </summary>
  Public C_defaultColumnsAttHalf() As Integer = {140, 205, 102, 73, 43, 41, C_defaultEditSDClmType, 33, 28}
  Public C_defaultMinimalColumnWidth = 20 ' minimal column size (must not be smaller than 2)

  ' list of attributes in the list and attibutes frame
  Public C_lstAttribs As String() = {"~~objectType~~"} ' identifies attributes to be displayed in list

  ' view parameters stored in config file (only maximization setting)
  '   can be modified by user (currently not stored for each instance, stored for first instance and reused)
  '      window maximization (stored in config file)
  '      listview columns, subwindow listview and tree-list and info-main splitter, panel width and heigt

  ' list parameters (stored into config file)
  Public Const C_default_trvExploded As Boolean = True
  Public Const C_default_attExploded As Boolean = True
  Public Const C_default_attBottom As Boolean = False
  Public Const C_default_adressBar As Boolean = True
  Public Const C_default_toolBar As Boolean = True
  Public Const C_default_statusBar As Boolean = True

  ' naming setting
  Public Const C_listFriendlyNames = True
  Public Const C_listDeepTree = False
  Public Const C_listNovDNs = False

  ' main search window
  Public G_searchMax As Boolean = False ' store window maximization state 
  Public G_searchX As Integer = -1 ' store window coordinates and
  Public G_searchY As Integer = -1
  ''' <summary>
  ''' Starts at 600, taken from C_selectWindowWidth, so editing that width constant also changes
  ''' this width default.
  ''' </summary>
  Public G_searchWidth As Integer = C_selectWindowWidth ' store window dimensions
  Public G_searchHeight As Integer = 500
  Public Const C_selectWindowWidth As Integer = 600
  ''' <summary>
  ''' Default height of the search settings window.
  ''' </summary>
  Public Const C_selectWindowHeight As Integer = 450 ' height of search settings window

  ' attribute windows
  Public G_attWindowMax As Boolean = False ' window maximization setting
  Public G_attWindowWidth As Integer = 540 ' attribute value window width
  ''' <summary>
  ''' Starts at 420, the value of C_defaultcmpWindowHeight, so this default height follows any
  ''' change to the compare window height constant.
  ''' </summary>
  Public G_attWindowHeight As Integer = C_defaultcmpWindowHeight ' attribute value window height
  Public G_attWindowColumnsSchema() As Integer 'See menu setting schema: column width of schema-view attribute windows
  Public G_attWindowColumnsPure() As Integer 'See menu setting schema: column width of pure-view attribute windows
  ''' <summary>
  ''' Same nine-column layout as the attribute list arrays. The seventh entry is again 36, from
  ''' C_defaultEditSDClmType.
  ''' </summary>
  Public C_attWindowColumnsSchemaDefault() As Integer = {100, 175, 99, 70, 37, 43, C_defaultEditSDClmType, 32, 27}
  Public C_attWindowColumnsPureDefault() As Integer = {113, 251, 97, 44, 43, 41, C_defaultEditSDClmType, 33, 28}

  ' compare windows
  Public G_cmpWindowWidth As Integer ' compare window width
  Public G_cmpWindowHeight As Integer ' compare window height
  Public G_cmpWindowMax As Boolean ' compare window maximization setting
  Public G_cmpWindowSplitter As Integer 'Left/Right splitter
  Public G_cmpWindowColumnsLeft() As Integer
  Public G_cmpWindowColumnsRight() As Integer
  Public Const C_defaultcmpWindowWidth As Integer = 620 ' default compare window width (full)
  ''' <summary>
  ''' Also the starting value of G_attWindowHeight.
  ''' </summary>
  Public Const C_defaultcmpWindowHeight As Integer = 420 ' default compare window height
  Public Const C_defaultcmpSplitter As Integer = 290 ' default compare left-right splitter
  Public Const C_defaultcmpWindowMax As Boolean = False ' default compare window maximization
  Public C_cmpWindowColumnsLeftDefault() As Integer = {83, 99, 45, 44}
  Public C_cmpWindowColumnsRightDefault() As Integer = {83, 99, 45, 44}

  ' info window frame

  ' main panel
  Public G_searchSimple As Boolean = True ' store search setting

  ' addobject window
  Public Const C_defaultAddObjectWidth As Integer = 440 ' add window width
  Public Const C_defaultAddObjectHeight As Integer = 275 ' add window height

  ' edit window

  Public G_editWidth As Integer ' edit window width
  Public G_editHeight As Integer ' edit window heigt
  Public G_editMax As Boolean ' edit window maximization state 
  Public G_editHexWidth As Integer ' width of hex values in edit windows

  ' Widths of securitydescriptor editor columns
  Public G_editSDClmName As Integer ' start value for SD editor, but is set when called and reset when exiting edit dialog
  Public G_editSDClmScope As Integer
  Public G_editSDClmProp As Integer

  ' default values and behaviour settings
  Public Const C_defaultEditWidth As Integer = 590
  Public Const C_defaultEditHeight As Integer = 240
  Public Const C_defaultEditMax As Boolean = False
  Public Const C_defaultEditHexWith As Integer = 0
  ''' <summary>
  ''' Changing this also resizes the seventh column of the attribute list and attribute window
  ''' default width arrays, which embed it.
  ''' </summary>
  Public Const C_defaultEditSDClmType As Integer = 36
  ''' <summary>
  ''' Also seeds C_defaultEditSDClmName, so the name column starts at 90 as well.
  ''' </summary>
  Public Const C_defaultEditSDClmAudit As Integer = 90
  Public Const C_defaultEditSDClmInh As Integer = 18
  ''' <summary>
  ''' Follows C_defaultEditSDClmAudit, so it starts at 90. Unlike the Const widths around them,
  ''' Name, Scope and Prop are fields and can be reassigned at runtime.
  ''' </summary>
  Public C_defaultEditSDClmName As Integer = C_defaultEditSDClmAudit
  Public C_defaultEditSDClmScope As Integer = 95
  Public Const C_defaultEditSDClmPerm As Integer = 22
  Public C_defaultEditSDClmProp As Integer = 125

  ' switches selecting setting for editing attributes
  Public G_editFriendlyNames As Boolean = False ' show friendly names in edit
  Public G_editResolveDNs As Boolean = False ' resolve DNs in edit for dn values

  ' colors of actions in multiplex views
  Public G_attTextColor As Color
  Public G_noFilledColor As Color
  Public G_changedColor As Color
  Public G_CmpColorDiff As Color
  Public G_CmpColorSame As Color
  Public G_ColorNewObj As Color
  Public C_defaultAttTextColor As Color = color.DarkBlue
  Public C_defaultNoFilledColor As Color = color.Gray
  Public C_defaultChangedColor As Color = color.Red
  Public C_defaultCmpColorDiff As Color = color.Red
  Public C_defaultCmpColorSame As Color = color.Green
  ''' <summary>
  ''' The three-argument FromArgb sets alpha to 255, so this colour is fully opaque.
  ''' </summary>
  Public C_defaultColorNewObj As Color = color.FromArgb(0, 0, 192)
  ''' <summary>
  ''' Pale red and, below, pale green (one channel at 255, the other two at 220). Both are fully
  ''' opaque because the three-argument FromArgb sets alpha to 255.
  ''' </summary>
  Public C_defaultColorFalseFilter As Color = color.FromArgb(255, 220, 220)
  Public C_defaultColorCorrectFilter As Color = color.FromArgb(220, 255, 220)

  ' switches for consultation before warning
  Public G_objDeleteWarn As Boolean
  ''' <summary>
  ''' Every confirmation default in this group is True, while each G_ switch starts False until
  ''' assigned. A switch read before settings are applied therefore reads as off.
  ''' </summary>
  Public Const C_objDeleteWarn As Boolean = True
  Public G_objDeleteSubtreeWarn As Boolean
  Public Const C_objDeleteSubtreeWarn As Boolean = True
  Public G_attrRemoveWarn As Boolean
  Public Const C_attrRemoveWarn As Boolean = True
  Public G_passCleartextWarn As Boolean
  Public Const C_passCleartextWarn As Boolean = True
  Public G_attrSetEmptyWarn As Boolean
  Public Const C_attrSetEmptyWarn As Boolean = True
  Public G_asciiWarn As Boolean
  Public Const C_asciiWarn As Boolean = True
  Public G_readOnlyInform As Boolean
  Public Const C_readOnlyInform As Boolean = True
  Public G_readOnlyIndicate As Boolean
  Public Const C_readOnlyIndicate As Boolean = True
  Public G_filterBlink As Boolean
  Public Const C_filterBlink As Boolean = True
  Public G_subtreeCloneAsk As Boolean
  Public Const C_subtreeCloneAsk As Boolean = True

End Module
