Option Compare Text

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class dlg_filterfac_edit
    Inherits System.Windows.Forms.Form

    'Needed by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents chk_userAccountControl_rodc As System.Windows.Forms.CheckBox
    Friend WithEvents editGUID As System.Windows.Forms.Panel
    Friend WithEvents btn_guid_br As System.Windows.Forms.Button
    Friend WithEvents lbl_guid1 As System.Windows.Forms.Label
    Friend WithEvents txt_guid As System.Windows.Forms.TextBox
    Friend WithEvents editObjectClass As System.Windows.Forms.Panel
    Friend WithEvents cmb_objclass As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_editobjclass_1 As System.Windows.Forms.Label

#Region " Private Data "
''' <summary>
''' Fields declared with Dim at class level are Private, so they can only be used from the parts of
''' this partial class.
''' </summary>
Dim parentLex As lex
''' <summary>
''' Typed as Object, so calling a member on it needs a cast or late binding, and a mismatch only
''' shows up at run time.
''' </summary>
Dim parentControl As Object

''' <summary>
''' Public, so other forms can read or replace this reference. The form it holds stays reachable for
''' as long as this field points to it.
''' </summary>
Public childDlg As Form

' When insertMode is true we are in Insert Mode, else we are in ReplaceMode
Dim insertMode As Boolean
Dim mode As Integer
Dim othersAreChanging As Boolean

Dim attrNameAdded As Boolean

''' <summary>
''' Although written like a constant, this is an ordinary field that starts at 0 until code assigns
''' it.
''' </summary>
Dim CLM_SIZE As Integer

''' <summary>
''' String fields start as Nothing, not as an empty string. Member calls such as Length or Trim
''' throw until a value is assigned, but the &amp; operator treats Nothing as an empty string.
''' </summary>
Dim attrName As String
Dim valueString As String
Dim opStr As String
Dim opStrStart As String
Dim opStrEnd As String
Dim opWildcard As Boolean
Dim opData As String
Dim opMatchRule As String

Private yOffset As Integer

''' <summary>
''' Boolean fields start False, so every flag here is off on a new dialog until code sets it.
''' </summary>
Dim fillValue As Boolean
Dim firstTime As Boolean
Dim focusChange As Boolean

''' <summary>
''' Both names are declared on one line, each with its own type. The TextBox stays Nothing until
''' assigned.
''' </summary>
Dim browseResult As TextBox, browseResultWithFilter As Boolean
''' <summary>
''' Nothing until assigned, and a ListViewItem is a reference type, so changes made through it reach
''' the item it points to.
''' </summary>
Dim item As ListViewItem

Private currentControl As Control

Private emtpyOld As Boolean

Dim valueCameFromServer As Boolean
#Region " Generic Atribute Editor Data "

Dim strData As String
''' <summary>
''' Integer is signed 32-bit. Any bit pattern with bit 31 set reads as negative, and arithmetic past
''' 2147483647 throws OverflowException unless overflow checks are turned off.
''' </summary>
Dim valData As Integer

#End Region
#Region " Int Atribute Editor Data "

Dim editIntBitWise As Boolean

''' <summary>
''' These arrays have no size and stay Nothing until assigned or sized with ReDim, so indexing them
''' earlier throws a NullReferenceException.
''' </summary>
Dim bitFormChk() As CheckBox
Dim bitFormMnu() As ToolStripMenuItem

''' <summary>
''' These Hashtables stay Nothing until created, and any use before that throws. Keys match by
''' Equals and GetHashCode. Add throws on a duplicate key, while an indexer assignment overwrites
''' it. Reading a missing key returns Nothing, and values come back as Object and need a cast.
''' </summary>
Dim bitField As Hashtable
Dim bitMenu As Hashtable
Dim bitChecks1 As Hashtable
Dim bitChecks2 As Hashtable
Dim bitBlink As Boolean

''' <summary>
''' RadioButton is a reference type, so storing one here refers to the same control on the form, not
''' a copy. These stay Nothing until assigned.
''' </summary>
Dim current_rdb_bit_and As RadioButton
Dim current_rdb_bit_or As RadioButton

Dim current_rdb_value As RadioButton
Dim bitWiseHandling As Boolean

#End Region

    ''' <summary>
    ''' Public, so callers can set it before or after the dialog is shown. Like the other strings,
    ''' it is Nothing until assigned.
    ''' </summary>
    Public relativeDateTime As String
#End Region

    ''' <summary>
    ''' Insert mode: edits a term for the attribute row item of parentControl's list (a lex or
    ''' lexatt) and puts it into the factory filter. Otherwise values are attribute, operator,
    ''' matching rule and value of the term to edit, which goes back to parentControl.
    ''' </summary>
    Public Sub New(ByVal insertModeVar As Boolean, ByVal parentLexVar As lex, ByVal parentControlVar As Form, ByVal itemVar As ListViewItem, ByVal ParamArray values() As Object)

        InitializeComponent()

        insertMode = insertModeVar
        parentLex = parentLexVar
        parentControl = parentControlVar
        item = itemVar
        firstTime = True
        opStr = "="
        If insertMode Then
            CLM_SIZE = parentControl.CLM_SIZE
            attrName = item.Text
        Else
            cmb.Text = values(0)
            opStr = values(1)
            opMatchRule = values(2)
            valueString = values(3)
        End If
    End Sub

End Class
