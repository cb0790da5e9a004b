' Declares the designer half of this form: its disposal and the fields holding its state, from
' links to parent and child forms to output flags and quick-edit styling. Option Compare Text
' makes string comparisons in this file case-insensitive.
Option Compare Text

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class dlg_attributes
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components stays Nothing unless the designer created a container, so the check prevents
        ' a null dereference; it is released only on an explicit dispose.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Base disposal runs in every case.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ctx_empty_value As ToolStripMenuItem
    Friend WithEvents ctx_erase_member As ToolStripMenuItem
    Friend WithEvents img_lst As System.Windows.Forms.ImageList

    Public parentLex As lex
    Public parentLexForm As Form
    Public childDlg As Form

    Public multiEdit As Boolean
    Public addObjectClass As Boolean
    Public dirType As Integer

    Public schIdx As Integer
    Public ouDN As String
    Public objClass As String
    Private objDN As String
    Private multiItems() As ListViewItem

    Public outHex As Boolean
    Public outMulti As Boolean
    Public outFriendlyNames As Boolean
    Public outNovDNs As Boolean
    Public outFilled As Boolean
    Private gotSchema As Boolean
    Private attUseSchema As Boolean

    Public CLM_SIZE As Integer

    Public inPlaceNumeric As Boolean

    Public quickEditColor As Drawing.Color
    Public quickEditFont As Drawing.Font

    Public focusAtt As String

    Private auxArray As Hashtable

End Class
