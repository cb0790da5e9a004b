' Declares the controls and per-instance fields of a designer-generated partial Windows Forms
' dialog class; the methods that use them live in other parts of the class. The controls are
' grouped by name into attribute include/exclude settings, password, binary, bitmap and GUID
' syntax options, filter buttons and one linked-attribute list per directory family. The fields
' hold a page size, an attribute filter table and mode, and string arrays kept apart per family
' (OpenLDAP, ADS, EDir, E55, DirX, iPlanet, Generic). Option Compare Text makes =, <>, Like and
' the Visual Basic string functions compare without regard to case anywhere in this file.
Option Compare Text

Imports System.Security.Cryptography
Imports System.ComponentModel
Imports System.DirectoryServices.Protocols
Imports System.DirectoryServices

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class dlg_options
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because the control fields are declared WithEvents, any Handles clause in another part of
    ''' the class is wired to the object they hold, and assigning a new control to one of them moves
    ''' those handlers to the new object.
    ''' </summary>
    Friend WithEvents lst_attr As System.Windows.Forms.ListBox
    Friend WithEvents btn_attr_add As System.Windows.Forms.Button
    Friend WithEvents btn_attr_select As System.Windows.Forms.Button
    Friend WithEvents btn_attr_delete As System.Windows.Forms.Button
    Friend WithEvents lbl_attr_2 As System.Windows.Forms.Label
    ''' <summary>
    ''' When these three radio buttons share a container and keep AutoCheck on, WinForms lets only
    ''' one of them be checked at a time, so together they act as a single three-way choice.
    ''' </summary>
    Friend WithEvents rdb_attr_exclude As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_attr_include As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_attr_off As System.Windows.Forms.RadioButton
    Friend WithEvents ctx_loadattr As System.Windows.Forms.ContextMenuStrip
    ''' <summary>
    ''' One ToolTip component can supply hover text for any number of controls on the form; the text
    ''' is set per control on this one instance.
    ''' </summary>
    Friend WithEvents tt As System.Windows.Forms.ToolTip
    Friend WithEvents lbl_syntax_pw1 As System.Windows.Forms.Label
    Friend WithEvents line_syntax_2 As System.Windows.Forms.GroupBox
    Friend WithEvents lbl_syntax_pw3 As System.Windows.Forms.Label
    Friend WithEvents txt_syntax_pw As System.Windows.Forms.TextBox
    Friend WithEvents lbl_syntax_pw2 As System.Windows.Forms.Label
    Friend WithEvents btn_filter_load As System.Windows.Forms.Button
    Friend WithEvents btn_edit As System.Windows.Forms.Button
    Friend WithEvents btn_filter_factory As System.Windows.Forms.Button
    Friend WithEvents txt_filter_fa As System.Windows.Forms.TextBox
    Friend WithEvents txt_filter_br As System.Windows.Forms.TextBox
    Friend WithEvents btn_filter_empty As System.Windows.Forms.Button
    Friend WithEvents btn_filter_construct As System.Windows.Forms.Button
    Friend WithEvents chk_dlg_attrsetempty_warn As System.Windows.Forms.CheckBox
    Friend WithEvents btn_binary_attr As System.Windows.Forms.Button
    Friend WithEvents lbl_syntax_bin2 As System.Windows.Forms.Label
    Friend WithEvents lbl_syntax_bin1 As System.Windows.Forms.Label
    Friend WithEvents line_syntax_5 As System.Windows.Forms.GroupBox
    Friend WithEvents btn_bitmap_attr As System.Windows.Forms.Button
    Friend WithEvents lbl_syntax_bitmap_2 As System.Windows.Forms.Label
    Friend WithEvents lbl_syntax_bitmap_1 As System.Windows.Forms.Label
    Friend WithEvents line_syntax_3 As System.Windows.Forms.GroupBox
    Friend WithEvents chk_dlg_ro_indicate As System.Windows.Forms.CheckBox
    Friend WithEvents btn_dlg_reset As System.Windows.Forms.Button
    Friend WithEvents chk_dlg_passclear_warn As System.Windows.Forms.CheckBox
    Friend WithEvents lbl_syntax_guid_2 As System.Windows.Forms.Label
    Friend WithEvents lbl_syntax_guid_1 As System.Windows.Forms.Label
    Friend WithEvents line_syntax_4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents btn_attr_GUID As System.Windows.Forms.Button
    ''' <summary>
    ''' The linked-attribute tab pairs one list box and one count label with each directory family,
    ''' matching the seven temp_linkedAttribs arrays below.
    ''' </summary>
    Friend WithEvents tab_linked As System.Windows.Forms.TabPage
    Friend WithEvents lbl_linked_1 As System.Windows.Forms.Label
    Friend WithEvents lbl_linked_2 As System.Windows.Forms.Label
    Friend WithEvents btn_linked_generic As System.Windows.Forms.Button
    Friend WithEvents btn_linked_DirX As System.Windows.Forms.Button
    Friend WithEvents btn_linked_E55 As System.Windows.Forms.Button
    Friend WithEvents btn_linked_iPlanet As System.Windows.Forms.Button
    Friend WithEvents btn_linked_eDir As System.Windows.Forms.Button
    Friend WithEvents btn_linked_ADS As System.Windows.Forms.Button
    Friend WithEvents btn_linked_OpenLDAP As System.Windows.Forms.Button
    Friend WithEvents chk_linked As System.Windows.Forms.CheckBox
    Friend WithEvents lbl_linked_3 As System.Windows.Forms.Label
    Friend WithEvents lst_linked_generic As System.Windows.Forms.ListBox
    Friend WithEvents lbl_linked_9 As System.Windows.Forms.Label
    Friend WithEvents lst_linked_E55 As System.Windows.Forms.ListBox
    Friend WithEvents lbl_linked_8 As System.Windows.Forms.Label
    Friend WithEvents lst_linked_DirX As System.Windows.Forms.ListBox
    Friend WithEvents lbl_linked_7 As System.Windows.Forms.Label
    Friend WithEvents lst_linked_iPlanet As System.Windows.Forms.ListBox
    Friend WithEvents lbl_linked_6 As System.Windows.Forms.Label
    Friend WithEvents lst_linked_eDir As System.Windows.Forms.ListBox
    Friend WithEvents lbl_linked_5 As System.Windows.Forms.Label
    Friend WithEvents lst_linked_ADS As System.Windows.Forms.ListBox
    Friend WithEvents lbl_linked_4 As System.Windows.Forms.Label
    Friend WithEvents lst_linked_OpenLDAP As System.Windows.Forms.ListBox
    Friend WithEvents lbl_linkedCount_Generic As System.Windows.Forms.Label
    Friend WithEvents lbl_linkedCount_E55 As System.Windows.Forms.Label
    Friend WithEvents lbl_linkedCount_DirX As System.Windows.Forms.Label
    Friend WithEvents lbl_linkedCount_iPlanet As System.Windows.Forms.Label
    Friend WithEvents lbl_linkedCount_EDir As System.Windows.Forms.Label
    Friend WithEvents lbl_linkedCount_ADS As System.Windows.Forms.Label
    Friend WithEvents lbl_linkedCount_OpenLDAP As System.Windows.Forms.Label
    Friend WithEvents chk_show_multi_list As System.Windows.Forms.CheckBox

#Region "Declaration"

    ''' <summary>
    ''' Private fields like this start as Nothing, and Integer fields start at 0, until other code
    ''' of the class assigns them.
    ''' </summary>
    Private parentLex As lex
    Private choosenProf As String
    Private choosenDirType As Integer

    ''' <summary>
    ''' These fields are Public, so other forms holding a reference to this dialog can read or
    ''' overwrite them directly without going through any property.
    ''' </summary>
    Public childDlg As Form
    Public oldObjDN As String
    ''' <summary>
    ''' The flag starts False for each new instance of the dialog.
    ''' </summary>
    Private ignore_events As Boolean
    Private old_AuthType As Integer

    ' Filter form
    Public realtiveFilter As String

    ' Params and Defaults form
    Public tempPass As String
    ''' <summary>
    ''' Integer here is a 32-bit signed value, so any page size kept in this field lies between
    ''' -2147483648 and 2147483647.
    ''' </summary>
    Public temp_PageSize As Integer
    ''' <summary>
    ''' Option Compare Text does not change how this Hashtable matches its keys, because a Hashtable
    ''' uses its own comparer, so lookups can still tell "cn" and "CN" apart even though string
    ''' comparisons written in this file cannot.
    ''' </summary>
    Public temp_attrFilterList As Hashtable
    Public temp_attrFilterMode As Integer

    ' Syntaxes form
    Private temp_containersOpenLDAP() As String
    Private temp_containersADS() As String
    Private temp_containersEDir() As String
    Private temp_containersE55() As String
    Private temp_containersDirX() As String
    Private temp_containersiPlanet() As String
    Private temp_containersGeneric() As String

    ''' <summary>
    ''' Each pseudo-container array has a container array above with the same family suffix, giving
    ''' one pair per directory family.
    ''' </summary>
    Private temp_pseudoContainersOpenLDAP() As String
    Private temp_pseudoContainersADS() As String
    Private temp_pseudoContainersEDir() As String
    Private temp_pseudoContainersE55() As String
    Private temp_pseudoContainersDirX() As String
    Private temp_pseudoContainersiPlanet() As String
    Private temp_pseudoContainersGeneric() As String

    ''' <summary>
    ''' Unlike the container arrays, the linked-attribute arrays are Public, so code outside the
    ''' class can replace them or read them after the dialog closes.
    ''' </summary>
    Public temp_linkedAttribsOpenLDAP() As String
    Public temp_linkedAttribsADS() As String
    Public temp_linkedAttribsEDir() As String
    Public temp_linkedAttribsE55() As String
    Public temp_linkedAttribsDirX() As String
    Public temp_linkedAttribsiPlanet() As String
    Public temp_linkedAttribsGeneric() As String

    ''' <summary>
    ''' These six attribute arrays carry no family suffix, so one list of each kind applies to every
    ''' directory family alike.
    ''' </summary>
    Private temp_shortDNAttribs() As String
    Private temp_MSDateTimeAttributes() As String
    Private temp_MSIntervalAttributes() As String
    Private temp_BinaryOptionAttributes() As String
    Private temp_BitmapAttributes() As String
    Private temp_GUIDAttributes() As String

    ''' <summary>
    ''' Like ignore_events, this Boolean starts False and keeps its value between calls for the
    ''' lifetime of the dialog instance.
    ''' </summary>
    Private keySuppress As Boolean

#End Region

End Class
