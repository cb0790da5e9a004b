' Declares one part of the partial form class lex: the designer-created menu items, toolbar
' buttons, timers, image lists and status controls, plus the fields that hold the form's
' connection, layout, list, attribute and tree-caching state. No methods appear here, so these
' fields only carry state that other members of the class read and write. The public fields can
' also be reached from any code holding a lex reference, such as the parentLex and nextParent
' links between instances. Option Compare Text makes the string comparisons written in this file
' case-insensitive, in the culture's text order; it does not change comparisons in other files of
' the class.
Option Compare Text
#Region " Imports "
Imports System
Imports LEX.CONSTANTS
Imports LEX.Localization
Imports System.Threading
Imports System.Drawing
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.DirectoryServices
Imports System.Security.Principal
Imports System.Runtime.InteropServices
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.DirectoryServices.Protocols
Imports System.Security.Cryptography.X509Certificates
#End Region
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class lex
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend WithEvents lets methods in other parts of the partial class bind to these controls'
    ''' events with Handles clauses. Assigning a new object to one of these fields moves those
    ''' handlers to the new object, and assigning Nothing detaches them.
    ''' </summary>
    Friend WithEvents mnu_edit_edit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctx_lst_cmp_2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctx_trv_cmp_2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctx_trv_cmp_1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctx_lst_cmp_1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctx_lst_objecttype As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctx_lst_datemodified As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctx_lst_modifiersname As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctx_lst_sep4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ctx_lst_more As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctx_lst_datecreated As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctx_lst_creatorsname As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_view_bars As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_view_adr As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_view_buttons As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_view_status As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_view_fieldchooser As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_view_field_sep1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnu_view_field_objecttype As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_view_field_more As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_view_field_datemodified As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_view_field_modifiersname As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_view_field_datecreated As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_view_field_creatorsname As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctx_att_addcolm As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_view_attlstcolm As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_tools_sep3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ctx_lst_export As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctx_lst_sep3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnu_view_sep1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_lst_novdns As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnu_view_reload As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_view_lst_deeptree As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_view_lst_friendly As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_view_lst_shownovdns As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_view_lst_hexout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctx_att_sep2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ctx_att_export As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_view_jump As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_con_disconnect As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_addons As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_tools_convert_int As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_tools_convert_sids As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_con_info As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_help_updates As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_view_attview_dd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_view_att_filled As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_view_att_multi As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_view_att_hexout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_lst_create As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_lst_delete As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_att_add_d As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_att_remove_d As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_att_add_r As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_att_remove_r As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnu_view_lstview_dd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_edit_sep2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnu_edit_create As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_edit_delete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_edit_sep3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnu_edit_rename As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_edit_addmember As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_edit_removeatt As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctx_lst_create As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctx_lst_delete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctx_lst_rename As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctx_att_sep4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ctx_trv_create As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctx_trv_delete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctx_trv_rename As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctx_att_addmember As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctx_att_removeatt As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_con_attributes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menu_con_sep3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnu_edit_copy_attname As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_edit_copy_attvalue As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctx_trv_move As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctx_lst_move As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_edit_move As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_help_onlinesupport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_att_addatt_d As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_att_addatt_r As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnu_edit_addattribute As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctx_att_addattribute As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' A Windows Forms Timer raises Tick on the UI thread that owns the form. Handlers for
    ''' timer_ro_buttons, timer_lst_keyjump and timer_button can therefore touch the controls
    ''' directly without Invoke, and they never run while another UI event handler is still
    ''' executing.
    ''' </summary>
    Friend WithEvents timer_ro_buttons As System.Windows.Forms.Timer
    Friend WithEvents ctx_trv_perm As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctx_lst_perm As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_edit_perm As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lbl_status3 As System.Windows.Forms.Label
    Friend WithEvents pgb_status2 As System.Windows.Forms.ProgressBar
    Friend WithEvents ctx_lst_clmload As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctx_lst_clmsave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_view_clmload As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_view_clmsave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctx_lst_sep5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnu_view_field_sep2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ctx_trv_import As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctx_att_empty_value As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_edit_empty_value As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_help_license As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctx_trv_expand As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctx_trv_collapse As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_view_reload_entiretree As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents timer_lst_keyjump As System.Windows.Forms.Timer
    Friend WithEvents timer_button As System.Windows.Forms.Timer
    Friend WithEvents btn_att_filter_d As System.Windows.Forms.ToolStripButton
    Friend WithEvents btn_att_filter_r As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' The ImageList holds the images shared by the controls that reference it, and those controls
    ''' pick an image by index or key. Removing or reordering entries shifts the indexes that
    ''' existing items already point to.
    ''' </summary>
    Friend WithEvents img_lst As System.Windows.Forms.ImageList
    Friend WithEvents pic_ssl As System.Windows.Forms.PictureBox
    Friend WithEvents tt_ssl As System.Windows.Forms.ToolTip
    Friend WithEvents ctx_att_filterdisplay As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_view_attfilterdisplay As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lbl_ro_status As System.Windows.Forms.Label
    Friend WithEvents mnu_edit_undelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctx_lst_undelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_edit_password As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctx_lst_password As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents img_pipe As System.Windows.Forms.ImageList
    Friend WithEvents ctx_trv_pipe As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctx_lst_pipe As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_tools_convert_guids As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnu_tools_convert_hex As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ctx_att_sidresolve As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_lst_filter As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents btn_lst_filter_options As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents sep_lst_filter As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btn_lst_filter_empty As System.Windows.Forms.ToolStripMenuItem

#Region " defs "
#Region " structs & enums "
#End Region
#Region " connection vars "
    'connection-dependent properties
    Public disconnected As Boolean
    ''' <summary>
    ''' Because the field is typed as lex, one form instance can hold a reference to another
    ''' instance of the same class. It starts as Nothing, so code that follows it must check for
    ''' Nothing.
    ''' </summary>
    Public parentLex As lex
    Public nextParent As lex 'refresh after disconnect = refresh of first child, not parent
    Public searchResultMode As Boolean
    Public selectMode As Boolean
    ''' <summary>
    ''' Both arrays start as Nothing and have no length until an array is assigned. Reading .Length
    ''' or indexing them before then throws a NullReferenceException.
    ''' </summary>
    Public selectedObjectDN As String()
    Public selectedObjectClass As String()
    Public silentClose As Boolean
    'Class-Global Application Variables
    Public isOnShutDown As Boolean
    Public isFirstLstLoad As Boolean
    ''' <summary>
    ''' currentProf starts as an empty string, while firstProf starts as Nothing. VB's = operator
    ''' treats Nothing and "" as equal for strings, but calling an instance method such as .Length
    ''' on firstProf before it is assigned throws.
    ''' </summary>
    Public currentProf As String = ""
    Public firstProf As String
    Public passSet As Boolean
    'CLI-Options
    Public cliConnect As Boolean
    Public cliForce As Boolean
    Public cliRO As Boolean
    ''' <summary>
    ''' No Hashtable is created here, so cliParams stays Nothing until one is assigned. Lookups need
    ''' a Nothing check first.
    ''' </summary>
    Public cliParams As Hashtable


    'connection vars
    Public ldapConInfo As LdapConnectionInfo
    ''' <summary>
    ''' ldapCon and adGCCon at 205 are separate LdapConnection objects, so each one has its own
    ''' session, bind state and options. Disposing or replacing one does not affect the other.
    ''' </summary>
    Public ldapCon As System.DirectoryServices.Protocols.LdapConnection
    Public ldapFilter As String
    Public ldapContainerFilter As String
    Public ldapContainerFilterPseudo As String
    Public ldapFilterPure As String
    Public ldapCert As X509Certificate2
    Public ldapBaseObjectClass As String
    Public ldapFirstObj As String = ""
    Public ldapLinkedAttrHandling As Boolean
    Public schIdx As Integer
    Public dirType As Integer
    Public dirVersion As String
    Public dirUserType As Integer
    ''' <summary>
    ''' Because dirTypeWorkerCount is declared as Object, it can hold any value. Operations on it
    ''' are resolved at run time, so a value of an unsuitable type fails only when the operation
    ''' runs, not at compile time.
    ''' </summary>
    Public dirTypeWorkerCount As Object
    Public dirTypeWorkerCancel As Boolean
    ''' <summary>
    ''' containerClasses and pseudoContainers are built with ciComparer, so key hashing and equality
    ''' go through that comparer. A key only matches if ciComparer says it does. namingContextes at
    ''' 199 has no initializer and stays Nothing until a table is assigned.
    ''' </summary>
    Public containerClasses As New Hashtable(ciComparer)
    Public namingContextes As Hashtable
    Public pseudoContainers As New Hashtable(ciComparer)
    Public gotSchema As Boolean
    Public translateLDAPSyntaxes As Boolean
    Public timeStringSyntax As Integer
    Public adGC As String = ""
    Public adGCCon As System.DirectoryServices.Protocols.LdapConnection
    Public adressBar As Boolean
    Public toolBar As Boolean
    Public statusBar As Boolean
    Public trv_exploded As Boolean
    Public att_exploded As Boolean
    Public att_bottom As Boolean
    Public keySuppress As Boolean
    ''' <summary>
    ''' A SortedList keeps its entries ordered by key through the keys' own IComparable. All keys
    ''' must be non-null and comparable with one another, and adding a key that already exists
    ''' throws an ArgumentException.
    ''' </summary>
    Public mruList As New SortedList
    ''' <summary>
    ''' moveList uses the default Hashtable comparer, unlike the tables built with ciComparer. Its
    ''' keys match only under their own Equals and GetHashCode, so for string keys the case must
    ''' match exactly.
    ''' </summary>
    Public moveList As New Hashtable
    Public moveIdx As Integer
    Public moveMax As Integer
    Public favLabel As String

    'window-layout controls
    Public firstPaint As Boolean
    Public mySplitterLeft As Integer
    Public mySplitterRight As Integer
    Public mySplitterDown As Integer
    ''' <summary>
    ''' All four column-width arrays start as Nothing. Any code that indexes them needs an array
    ''' assigned first, with at least as many elements as the columns it reads.
    ''' </summary>
    Public myColumnsLstFull As Integer()
    Public myColumnsLstHalf As Integer()
    Public myColumnsAttFull As Integer()
    Public myColumnsAttHalf As Integer()
    Public myColumnsLstChanging As Boolean
    Public normalX As Integer
    Public normalY As Integer
    Public normalWidth As Integer
    Public normalHeight As Integer
    Public childDlg As Form

    'window-layout custom contols
    Public pnl_specialHeader As TableLayoutPanel
    ''' <summary>
    ''' These layout controls are declared without WithEvents, so Handles clauses cannot bind to
    ''' them. Any event handlers for them have to be attached with AddHandler.
    ''' </summary>
    Private pnl_specialHeaderBtns As Panel
    Public specialHeaderBase As Label
    Public specialHeaderText As Label
    Private specialHeaderBaseBtn As Button
    Private specialHeaderTextBtn As Button
    Private specialHeaderTextDDBtn As Button
    Public lstColumnHeight As Integer

    'Misc controls
    Private buttonToShow As Integer
    Private trvMouseX As Integer
    Private lstMouseX As Integer
    Private lstMouseY As Integer
    Private attMouseX As Integer
    Private attMouseY As Integer
    Private pnlMouseX As Integer
    ''' <summary>
    ''' Boolean fields here default to False when the form is constructed. Any state they track
    ''' therefore starts out as "off" until code sets it.
    ''' </summary>
    Private oldROState As Boolean
    Private blinkIsRed As Boolean
    Private stateIsRed As Boolean

    'Background Worker Thread for Full Treeview Caching
    Public isFullyCached As Boolean
    ''' <summary>
    ''' All these reference fields start as Nothing. The TreeNode fields ouTree, oldNode and ctxNode
    ''' in particular have to be checked before their members are used.
    ''' </summary>
    Public isOnCache As Boolean
    Public nodeHit As Boolean
    Public attShowTrvItem As Boolean
    Public cacheFile As String
    Public th_fill_cache As get_trv_worker
    Public ouTree As TreeNode
    Public oldNode As TreeNode
    Public ctxNode As TreeNode
    Public oldLabelText As String
    Public supressTrvHandler As Boolean
    Public lastForm As Form
    Public lastFormByCtx As Boolean
    Public ctxNewContainer As Boolean
    Public reloadError As Boolean
    Public searchDlgToClose As Form

    'List (main) shared variables
    Public lstCache As New ArrayList
    ''' <summary>
    ''' lstCache is created with the form and is never Nothing at first, so it can be enumerated or
    ''' counted right away. lstAttrColumnsStr and lstAttrColumns have no initializer and stay
    ''' Nothing until they are assigned.
    ''' </summary>
    Public lstAttributes As String
    Public lstAttrColumnsStr As String()
    Public lstAttrColumns As SortedList
    Public lstAttrSet As String
    Public outDeepTree As Boolean
    Public outFriendlyNames As Boolean
    Public outNovDNs As Boolean
    Public lstSortAsc As Boolean
    Public lstSortColumn As Integer
    Public multiChoice As Boolean
    Public lstHighWater As Integer
    Public focusObj As String
    Public focusNewList As Boolean
    Public addMRU As Boolean
    Public lstOldDn As String = ""

    Public lstEmptyClicked As Boolean
    Public lstEmptyOldItem As ListViewItem
    Public hexColumnThere As Boolean
    Public createObjClass As String
    Private lstKeyJump As String
    Public lstKeyJumpStart As Integer
    ''' <summary>
    ''' This is the only Boolean in the class that starts as True; every other Boolean field starts
    ''' as False.
    ''' </summary>
    Private lstSelectionHandlerActive As Boolean = True
    ''' <summary>
    ''' All nine lst_attr_ tables share ciComparer, so an attribute name gives the same lookup
    ''' result in each of them. lst_standard_columns at 309 uses a SortedList with the key type's
    ''' default ordering instead.
    ''' </summary>
    Public lst_attr_DN As New Hashtable(ciComparer)
    Public lst_attr_Octet As New Hashtable(ciComparer)
    Public lst_attr_Time As New Hashtable(ciComparer)
    Public lst_attr_Int As New Hashtable(ciComparer)
    Public lst_attr_MSDT As New Hashtable(ciComparer)
    Public lst_attr_MSInterval As New Hashtable(ciComparer)
    Public lst_attr_NovTimer As New Hashtable(ciComparer)
    Public lst_attr_MSSids As New Hashtable(ciComparer)
    Public lst_attr_GUIDs As New Hashtable(ciComparer)
    Public lst_standard_columns As New SortedList

    'Attribute (Right lower) shared variables
    Public outHex As Boolean
    ''' <summary>
    ''' widthOut, attSortColumn and attHighWater are Integers that start at 0, and attObj,
    ''' attObjClass and focusAtt start as Nothing. These default values are what this state holds
    ''' before it is first set.
    ''' </summary>
    Public outMulti As Boolean
    Public widthOut As Integer
    Public outText As Boolean
    Public outFilled As Boolean
    Public outOnlyValues As Boolean
    Public wantUseSchema As Boolean
    Public attUseSchema As Boolean
    Public attSortAsc As Boolean
    Public attSortColumn As Integer
    Public attHighWater As Integer
    Public attObj As String
    Public attObjClass As String
    Public focusAtt As String
    Public topMostAtt As lexatt
    Public inPlaceEdit As Boolean
    Public inPlaceNumeric As Boolean
    ''' <summary>
    ''' Color is a structure, so quickEditColor starts as Color.Empty rather than Nothing.
    ''' quickEditFont is a reference type and stays Nothing until a Font is assigned.
    ''' </summary>
    Public quickEditColor As Color
    Public quickEditFont As Font

    'AutoColumn Width
    Public CLM_SIZE As Integer 'Font-Height + margin

    'Attribute Expansion
    Public attExpandedLines As New Hashtable(ciComparer)

    'some worker status variables
    Public attWorking As Boolean
    ''' <summary>
    ''' attWorking and attRequesting are plain Booleans without locking or the volatile semantics of
    ''' Volatile.Read. If they are ever written from a worker thread, a UI-thread reader is not
    ''' guaranteed to see the latest value at once.
    ''' </summary>
    Public attRequesting As Boolean
#End Region
#End Region

    'Hook for SubClassing

    Private adrChanged As Boolean
    ''' <summary>
    ''' Both address-bar flags are private, so only members of the lex class can read or change
    ''' them, and both start as False.
    ''' </summary>
    Private adrOthersChanging As Boolean
End Class
