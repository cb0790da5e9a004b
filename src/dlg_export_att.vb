' Lets the user write attribute values of one directory object, shown as rows of a parent window's
' ListView, to files on disk. The constructor takes either a lex window or a parent that is cast
' to lexatt, and copies that parent's ListView, object DN and syntax column index into fields.
' Load disables the parent, copies the global export settings in lexv into the checkboxes and
' fills the checked list with each distinct attribute name. Export either saves the parent's whole
' text rendering through export_all, or runs export_att once per checked attribute to convert the
' values and write them to a single file or to one file per value. Checkbox changes are written
' straight back to the lexv globals, and closing the dialog re-enables the parent.
Option Compare Text
Option Explicit On
Imports System.ComponentModel
Imports System.Threading.Thread
Imports System.Windows.Forms

Public Class dlg_export_att
  ''' <summary>
  ''' The object passed to the constructor; its type decides the branch taken in Load and
  ''' FormClosing, and export_att reads gotSchema and schIdx from it late-bound.
  ''' </summary>
  Private parentWin As Object
  Private parentLex As lex
  ''' <summary>
  ''' Stays Nothing when the parent is a lex window.
  ''' </summary>
  Private parentAtt As lexatt
  ''' <summary>
  ''' Mirrors rdb_all; True sends Export through export_all instead of the per-attribute path.
  ''' </summary>
  Private exportAll As Boolean = False
  Private att As ListView
  ''' <summary>
  ''' Used as a set of attribute names selected in the parent's ListView; the stored value 0 is
  ''' never read.
  ''' </summary>
  Private attrSelected As New Hashtable
  ''' <summary>
  ''' Set only by a multi-attribute export and always ending in a backslash, because
  ''' build_outputfile_name prefixes it to the file name unchanged.
  ''' </summary>
  Private outputDirName As String = ""
  Private objDN As String
  ''' <summary>
  ''' Index of the subitem whose Tag is an array whose first element is the attribute syntax that
  ''' export_att switches on.
  ''' </summary>
  Private clmSize As Integer
  ''' <summary>
  ''' True while Load sets the checkboxes, so chk_CheckedChanged does not copy a half-initialised
  ''' set of values back into lexv.
  ''' </summary>
  Private othersarechanging As Boolean = False

  Public Sub New(ByVal parentVar As Object)

    ' Dieser Aufruf ist für den Designer notwendig.
    InitializeComponent()

    ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
    parentWin = parentVar
    ' A lex parent supplies its own ListView and attObj; any other parent is treated as lexatt and
    ' reached through its parentLex.
    If TypeOf (parentVar) Is lex Then
      parentLex = parentVar
      att = parentLex.att
      objDN = parentLex.attObj
      clmSize = parentLex.CLM_SIZE
    Else
      parentAtt = parentVar
      ' parentLex is set on both paths, because Load, rdb_all_CheckedChanged and export_att read
      ' gotSchema, dirType and the output flags from it whatever the parent type.
      parentLex = parentAtt.parentLex
      att = parentAtt.att
      objDN = parentAtt.objDN
      clmSize = parentAtt.CLM_SIZE
    End If
  End Sub

  Private Sub dlg_export_att_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
    Dim attName As String

    othersarechanging = True

    'set position and Caption of dialog
    If TypeOf (parentWin) Is lex Then
      ' The parent stays disabled and points at this dialog until FormClosing undoes both.
      parentLex.Enabled = False
      parentLex.childDlg = Me
      ' Centres the dialog on the parent, e.g. parent X 100 and width 800 with dialog width 400
      ' gives 100 + 400 - 200 = 300.
      Me.Location = New Point(parentLex.Location.X + (parentLex.Width / 2) - Me.Width / 2, parentLex.Location.Y + (parentLex.Height / 2) - Me.Height / 2)
      Me.Text = "Export Attributes of " & parentLex.attObj
    Else
      parentAtt.Enabled = False
      parentAtt.childDlg = Me
      Me.Location = New Point(parentAtt.Location.X + (parentAtt.Width / 2) - Me.Width / 2, parentAtt.Location.Y + (parentAtt.Height / 2) - Me.Height / 2)
      Me.Text = "Export Attributes of " & objDN
    End If

    'set initial status of checkboxes
    chk_append.Checked = lexv.G_export_append
    lbl_file_extension.Text = "File extension for attribute files:  " & UCase(lexv.G_export_extension)
    chk_shortname.Checked = lexv.G_export_shortname
    chk_hex.Checked = lexv.G_export_hex
    ' Inverted: a checked box means G_export_arraysep is False, which export_att takes as writing
    ' all values of an attribute into one file.
    chk_array_sep.Checked = Not lexv.G_export_arraysep
    ' DN extraction needs the schema, so without it the option is forced off and locked.
    If parentLex.gotSchema Then
      chk_extractdns.Checked = lexv.G_export_extractDNs
    Else
      chk_extractdns.Checked = False
      chk_extractdns.Enabled = False
    End If
    ' The option is offered only when the parent's dirType is 3; otherwise it is forced off and
    ' locked.
    If parentLex.dirType = 3 Then
      chk_aot.Checked = lexv.G_export_aot
    Else
      chk_aot.Checked = False
      chk_aot.Enabled = False
    End If

    'get selected attribute names
    For Each slvItem As ListViewItem In att.SelectedItems()
      ' An attribute can fill several rows with the same name, and Hashtable.Add throws on a
      ' duplicate key, so each name is added once.
      If Not attrSelected.ContainsKey(slvItem.Text) Then
        attrSelected.Add(slvItem.Text, 0)
      End If
    Next

    For Each slvItem As ListViewItem In att.Items()
      attName = slvItem.Text
      ' Each name appears once in the checked list; it starts checked only if one of its rows was
      ' selected in the parent.
      If Not chl.Items.Contains(attName) Then
        If attrSelected.ContainsKey(attName) Then
          chl.Items.Add(attName, True)
        Else
          chl.Items.Add(attName, False)
        End If
      End If
    Next
    othersarechanging = False
  End Sub

  ''' <summary>
  ''' Runs for Cancel, for a finished export and for closing the window. Setting TopMost on and off
  ''' again brings the parent to the front without leaving it above other windows.
  ''' </summary>
  Private Sub dlg_export_att_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    If TypeOf (parentWin) Is lex Then
      parentLex.Enabled = True
      parentLex.childDlg = Nothing
      parentLex.TopMost = True
      parentLex.Focus()
      parentLex.TopMost = False
    Else
      parentAtt.Enabled = True
      parentAtt.childDlg = Nothing
      parentAtt.TopMost = True
      parentAtt.Focus()
      parentAtt.TopMost = False
    End If
  End Sub

  Private Sub dlg_export_att_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
    Select Case e.KeyCode
      Case Keys.F1
        ' F1 opens the online help with this dialog's fixed topic number.
        online_help(Me, 112020000)
    End Select
  End Sub

  Private Sub btn_cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_cancel.Click
    Me.Close()
  End Sub

  '*****************************************************************************************************
  'Export button clicked
  '*****************************************************************************************************
  Private Sub btn_export_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_export.Click
    Dim i As Integer

    ' Both buttons stay disabled while exporting; each early exit below turns them back on, and a
    ' finished export closes the dialog.
    btn_export.Enabled = 0
    btn_cancel.Enabled = 0

    If exportAll Then
      If Not export_all() Then
        btn_export.Enabled = 1
        btn_cancel.Enabled = 1
        Exit Sub
      End If
    ElseIf chl.CheckedItems.Count Then
      If chl.CheckedItems.Count = 1 Then
        'write selected file
        dlg_save.Filter = UCase(lexv.G_export_extension) & " Files|*." & LCase(lexv.G_export_extension) & "|All files|*.*"
        dlg_save.DefaultExt = lexv.G_export_extension
        ' In append mode the overwrite prompt is suppressed because the file will be extended, not
        ' replaced.
        dlg_save.OverwritePrompt = Not lexv.G_export_append
        ' i is still 0 here, so this picks the only checked attribute.
        dlg_save.FileName = build_outputfile_name("", objDN, chl.CheckedItems(i), lexv.G_export_shortname, lexv.G_export_extension)
        If dlg_save.ShowDialog() = Windows.Forms.DialogResult.OK Then
          export_att(chl.CheckedItems(i), dlg_save.FileName)
        Else
          btn_export.Enabled = 1
          btn_cancel.Enabled = 1
          Exit Sub
        End If
      Else
        'multiple attribute export
        If dlg_folder.ShowDialog <> Windows.Forms.DialogResult.OK Then
          btn_export.Enabled = 1
          btn_cancel.Enabled = 1
          Exit Sub
        End If
        outputDirName = dlg_folder.SelectedPath
        ' Adds a trailing backslash so that the file name built from outputDirName lands inside
        ' the chosen folder.
        If Strings.Right(outputDirName, 1) <> "\" Then outputDirName = outputDirName & "\"
        pgb_status.Visible = True
        lbl_status.Visible = True
        pgb_status.Maximum = chl.CheckedItems.Count
        pgb_status.Value = 0
        lbl_status.Update()
        Me.Update()
        Me.Refresh()
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        ' An empty fileName makes export_att build each attribute's file name itself inside
        ' outputDirName.
        For i = 0 To chl.CheckedItems.Count() - 1
          pgb_status.Value = i
          export_att(chl.CheckedItems(i), "")
        Next
      End If
    End If
    Me.Close()
  End Sub

  Private Sub chk_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
    chk_append.CheckedChanged, chk_shortname.CheckedChanged, chk_hex.CheckedChanged, chk_array_sep.CheckedChanged, _
    chk_extractdns.CheckedChanged, chk_aot.CheckedChanged
    ' Ignores the events raised while Load sets the initial states.
    If othersarechanging Then Exit Sub

    ' All six settings are copied on every change, not only the one that changed; a locked box
    ' therefore stores False for its setting.
    lexv.G_export_append = chk_append.Checked
    lexv.G_export_shortname = chk_shortname.Checked
    lexv.G_export_hex = chk_hex.Checked
    ' Same inversion as in Load: checked means all values go into one file.
    lexv.G_export_arraysep = Not chk_array_sep.Checked
    lexv.G_export_extractDNs = chk_extractdns.Checked
    lexv.G_export_aot = chk_aot.Checked
  End Sub

  ''' <summary>
  ''' The label works as a button. Only OK from the extension dialog stores the new extension, and
  ''' the label text is refreshed either way.
  ''' </summary>
  Private Sub lbl_file_extension_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbl_file_extension.Click
    Dim dlg As New dlg_export_extension(lexv.G_export_extension)

    dlg.Location = New Point(Me.Location.X + (Me.Width / 2) - dlg.Width / 2, Me.Location.Y + (Me.Height / 2) - dlg.Height / 2)
    If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
      lexv.G_export_extension = dlg.txt.Text
    End If
    lbl_file_extension.Text = "File extension for attribute files:  " & UCase(lexv.G_export_extension)
  End Sub

  Private Sub rdb_all_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdb_all.CheckedChanged
    ' Exporting the whole object ignores the per-attribute options, so their controls are locked
    ' while rdb_all is checked.
    exportAll = rdb_all.Checked

    chk_append.Enabled = Not exportAll
    lbl_file_extension.Enabled = Not exportAll
    chk_shortname.Enabled = Not exportAll
    chk_hex.Enabled = Not exportAll
    chk_array_sep.Enabled = Not exportAll
    ' When unlocked again, these two still obey the schema and dirType conditions used in Load.
    chk_extractdns.Enabled = Not exportAll AndAlso parentLex.gotSchema
    chk_aot.Enabled = Not exportAll AndAlso parentLex.dirType = 3
    chl.Enabled = Not exportAll
    chk_all.Enabled = Not exportAll
    lbl_chl.Enabled = Not exportAll
  End Sub

  '*****************************************************************************************************
  'Export all attributes in one text file
  '*****************************************************************************************************
  Private Function export_all() As Boolean
    ' Returns False when the user cancels or the file cannot be opened or written, which makes
    ' btn_export_Click re-enable its buttons and keep the dialog open.
    Dim i As Integer, ftext As String, sw As System.IO.StreamWriter = Nothing

    dlg_save.Filter = "Text Files|*.txt|All files|*.*"
    dlg_save.DefaultExt = "txt"
    dlg_save.OverwritePrompt = Not lexv.G_export_append
    ' The name always uses the short RDN and "AllAttributes" as the attribute part; with an empty
    ' extension no dot is added and the dialog's DefaultExt supplies txt.
    dlg_save.FileName = build_outputfile_name("", objDN, "AllAttributes", True, "")

    If dlg_save.ShowDialog() = Windows.Forms.DialogResult.OK Then
      Me.Update()
      Me.Refresh()
      Try
        ' Appends to an existing file when G_export_append is set, otherwise replaces it.
        sw = New System.IO.StreamWriter(dlg_save.FileName, lexv.G_export_append)
      Catch ex As Exception
        Dim msgdlg As New dlg_msgbox("Export Error", "Could open export file " & dlg_save.FileName, ex.Message & " (" & Err.Number & ")", MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, False, True, Me)
        msgdlg.ShowDialog()
        Return False
      End Try

      pgb_status.Visible = True
      lbl_status.Visible = True
      pgb_status.Value = 0
      lbl_status.Update()
      Me.Update()
      Me.Refresh()
      Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
      btn_export.Enabled = False
      btn_cancel.Enabled = False

      ' The progress bar only moves from 0 to 50 before and from 50 to 100 after the single call
      ' that builds the text; it shows nothing while that call runs.
      For i = 0 To 50
        pgb_status.Value = i
        pgb_status.Refresh()
      Next
      ' The text written is whatever redraw_ascii_text renders from the parent window, not the
      ' converted values that export_att produces.
      ftext = redraw_ascii_text(parentWin)
      For i = 50 To 100
        pgb_status.Value = i
        pgb_status.Refresh()
      Next

      Try
        sw.Write(ftext)
      Catch ex As Exception
        Dim msgdlg As New dlg_msgbox("Export Error", "Error while writing to export file " & dlg_save.FileName, ex.Message & " (" & Err.Number & ")", MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, False, True, Me)
        msgdlg.ShowDialog()
        sw.Close()
        Return False
      End Try

      sw.Close()
    Else
      Return False
    End If
    Return True
  End Function

  '*****************************************************************************************************
  'Export one attribute to file
  '*****************************************************************************************************
  Private Sub export_att(ByVal attrName As String, ByVal fileName As String)
    Dim a, fname As String
    Dim i, j As Integer
    Dim slvItem As ListViewItem
    Dim DNname As String = ""
    Dim isbin As Boolean, wr As System.IO.StreamWriter = Nothing
    Dim bwr As System.IO.BinaryWriter, outfilename As String
    Dim outFs As System.IO.FileStream = Nothing
    Dim LargeIntVals() As String
    bwr = Nothing

    'Create array with all attribute values to export
    Dim slvItemExp As Object()
    ' ReDim to -1 gives an empty array of length 0; each converted value is appended by growing it
    ' by one with ReDim Preserve.
    ReDim slvItemExp(-1)
    Dim slvItemExpElem As Object = Nothing, slvEpoch As Date, slvDateTime As Date

    'loop over attributes and fill slvItemExp
    For Each slvItem In att.Items
      ' Every row named attrName is collected, so values spread across several rows all end up in
      ' the file; rows whose Tag has the subitemAdded bit are skipped.
      If (slvItem.Text = attrName) AndAlso ((slvItem.Tag And LvItemTags.subitemAdded) = 0) Then
        ' The syntax comes from the clmSize subitem; SubItems(1).Tag holds the raw value, an array
        ' when the row's multiVal bit is set and a single value otherwise.
        Select Case slvItem.SubItems(clmSize).Tag(0)
          Case AttributeSyntax.GeneralizedTime
            If (slvItem.Tag And LvItemTags.multiVal) <> 0 Then
              For j = 0 To UBound(slvItem.SubItems(1).Tag)
                ' Times that timestring_to_datetime can parse are written as CStr of the Date, so
                ' the text follows the current culture; unparsed values keep their raw text.
                If timestring_to_datetime(slvItem.SubItems(1).Tag(j), slvDateTime, False, parentLex) Then
                  slvItemExpElem = CStr(slvDateTime)
                Else
                  slvItemExpElem = CStr(slvItem.SubItems(1).Tag(j))
                End If
                ReDim Preserve slvItemExp(UBound(slvItemExp) + 1)
                slvItemExp(UBound(slvItemExp)) = slvItemExpElem
              Next
            Else
              If timestring_to_datetime(slvItem.SubItems(1).Tag, slvDateTime, False, parentLex) Then
                slvItemExpElem = CStr(slvDateTime)
              Else
                slvItemExpElem = CStr(slvItem.SubItems(1).Tag)
              End If
              ReDim Preserve slvItemExp(UBound(slvItemExp) + 1)
              slvItemExp(UBound(slvItemExp)) = slvItemExpElem
            End If
          Case AttributeSyntax.Interval
            If (slvItem.Tag And LvItemTags.multiVal) <> 0 Then
              For j = 0 To UBound(slvItem.SubItems(1).Tag)
                slvItemExpElem = intervalticks_to_datetime_string(slvItem.SubItems(1).Tag(j))
                ReDim Preserve slvItemExp(UBound(slvItemExp) + 1)
                slvItemExp(UBound(slvItemExp)) = slvItemExpElem
              Next
            Else
              slvItemExpElem = intervalticks_to_datetime_string(slvItem.SubItems(1).Tag)
              ReDim Preserve slvItemExp(UBound(slvItemExp) + 1)
              slvItemExp(UBound(slvItemExp)) = slvItemExpElem
            End If
          Case AttributeSyntax.OctetString, AttributeSyntax.AccessPointDN, _
               AttributeSyntax.PresentationAddress, AttributeSyntax.FAXNumber
            If (slvItem.Tag And LvItemTags.multiVal) <> 0 Then
              For j = 0 To UBound(slvItem.SubItems(1).Tag)
                ' IIf evaluates both branches, so octet_cut_aot and octet_to_hexstr both run. With
                ' hex off the value is whatever octet_cut_aot returns, and a Byte() value is later
                ' written as binary.
                slvItemExpElem = IIf(lexv.G_export_hex, octet_to_hexstr(octet_cut_aot(slvItem.SubItems(1).Tag(j), lexv.G_export_aot)), _
                                                 octet_cut_aot(slvItem.SubItems(1).Tag(j), lexv.G_export_aot))
                ReDim Preserve slvItemExp(UBound(slvItemExp) + 1)
                slvItemExp(UBound(slvItemExp)) = slvItemExpElem
              Next
            Else
              slvItemExpElem = IIf(lexv.G_export_hex, octet_to_hexstr(octet_cut_aot(slvItem.SubItems(1).Tag, lexv.G_export_aot)), _
                                               octet_cut_aot(slvItem.SubItems(1).Tag, lexv.G_export_aot))
              ReDim Preserve slvItemExp(UBound(slvItemExp) + 1)
              slvItemExp(UBound(slvItemExp)) = slvItemExpElem
            End If
          Case AttributeSyntax.SID
            If (slvItem.Tag And LvItemTags.multiVal) <> 0 Then
              For j = 0 To UBound(slvItem.SubItems(1).Tag)
                ' With hex off, a value that sidoctet_to_sidstring converts is kept and the GoTo
                ' skips the hex fallback; a value it cannot convert is written as hex.
                If (False = lexv.G_export_hex) Then
                  If sidoctet_to_sidstring(slvItem.SubItems(1).Tag(j), slvItemExpElem) Then
                    GoTo nextSIDelement
                  End If
                End If
                slvItemExpElem = octet_to_hexstr(octet_cut_aot(slvItem.SubItems(1).Tag(j), lexv.G_export_aot))
nextSIDelement:
                ReDim Preserve slvItemExp(UBound(slvItemExp) + 1)
                slvItemExp(UBound(slvItemExp)) = slvItemExpElem
              Next
            Else
              If (False = lexv.G_export_hex) Then
                If sidoctet_to_sidstring(slvItem.SubItems(1).Tag, slvItemExpElem) Then
                  GoTo nextSID
                End If
              End If
              slvItemExpElem = octet_to_hexstr(octet_cut_aot(slvItem.SubItems(1).Tag, lexv.G_export_aot))
nextSID:
              ReDim Preserve slvItemExp(UBound(slvItemExp) + 1)
              slvItemExp(UBound(slvItemExp)) = slvItemExpElem
            End If
          Case AttributeSyntax.LargeInteger
            If (slvItem.Tag And LvItemTags.multiVal) <> 0 Then
              For j = 0 To UBound(slvItem.SubItems(1).Tag)
                ' LargeInteger values go through intervalticks_to_interval_string, unlike Interval
                ' above, which uses intervalticks_to_datetime_string.
                slvItemExpElem = intervalticks_to_interval_string(slvItem.SubItems(1).Tag(j))
                ReDim Preserve slvItemExp(UBound(slvItemExp) + 1)
                slvItemExp(UBound(slvItemExp)) = slvItemExpElem
              Next
            Else
              slvItemExpElem = intervalticks_to_interval_string(slvItem.SubItems(1).Tag)
              ReDim Preserve slvItemExp(UBound(slvItemExp) + 1)
              slvItemExp(UBound(slvItemExp)) = slvItemExpElem
            End If
          Case AttributeSyntax.ReplicaLink
            If (slvItem.Tag And LvItemTags.multiVal) <> 0 Then
              For j = 0 To UBound(slvItem.SubItems(1).Tag)
                ' Only a value that splits into exactly three parts on "#" and whose first part
                ' epoch_to_datetime accepts is rewritten, e.g. "a#b#c" becomes the converted date
                ' of a followed by " #b#c"; any other value is written raw.
                LargeIntVals = Split(slvItem.SubItems(1).Tag(j), "#")
                If UBound(LargeIntVals) = 2 AndAlso _
                  epoch_to_datetime(LargeIntVals(0), slvEpoch) Then
                  slvItemExpElem = slvEpoch & " #" & LargeIntVals(1) & "#" & _
                    LargeIntVals(2)
                Else
                  slvItemExpElem = CStr(slvItem.SubItems(1).Tag(j))
                End If
                ReDim Preserve slvItemExp(UBound(slvItemExp) + 1)
                slvItemExp(UBound(slvItemExp)) = slvItemExpElem
              Next
            Else
              LargeIntVals = Split(slvItem.SubItems(1).Tag, "#")
              If UBound(LargeIntVals) = 2 AndAlso _
                epoch_to_datetime(LargeIntVals(0), slvEpoch) Then
                slvItemExpElem = slvEpoch & " #" & LargeIntVals(1) & "#" & _
                  LargeIntVals(2)
              Else
                slvItemExpElem = CStr(slvItem.SubItems(1).Tag)
              End If
              ReDim Preserve slvItemExp(UBound(slvItemExp) + 1)
              slvItemExp(UBound(slvItemExp)) = slvItemExpElem
            End If
          Case AttributeSyntax.DN
            If (slvItem.Tag And LvItemTags.multiVal) <> 0 Then
              For j = 0 To UBound(slvItem.SubItems(1).Tag)
                ' With friendly names on and the attribute listed in G_AttShortDNsList, only the
                ' pure RDN is written; otherwise the get_novdn form when outNovDNs is set, else
                ' the DN unchanged.
                If parentLex.outFriendlyNames AndAlso lexv.G_AttShortDNsList.ContainsKey(attrName) Then
                  slvItemExpElem = get_rdn_pure(slvItem.SubItems(1).Tag(j))
                Else
                  slvItemExpElem = IIf(parentLex.outNovDNs, get_novdn(slvItem.SubItems(1).Tag(j)), slvItem.SubItems(1).Tag(j))
                End If
                ReDim Preserve slvItemExp(UBound(slvItemExp) + 1)
                slvItemExp(UBound(slvItemExp)) = slvItemExpElem
              Next
            Else
              If parentLex.outFriendlyNames AndAlso lexv.G_AttShortDNsList.ContainsKey(attrName) Then
                slvItemExpElem = get_rdn_pure(slvItem.SubItems(1).Tag)
              Else
                slvItemExpElem = IIf(parentLex.outNovDNs, get_novdn(slvItem.SubItems(1).Tag), slvItem.SubItems(1).Tag)
              End If
              ReDim Preserve slvItemExp(UBound(slvItemExp) + 1)
              slvItemExp(UBound(slvItemExp)) = slvItemExpElem
            End If
          Case Else
            'case not covered above
            If ((slvItem.Tag) And LvItemTags.multiVal) <> 0 Then
              For j = 0 To UBound(slvItem.SubItems(1).Tag)
                slvItemExpElem = CStr(slvItem.SubItems(1).Tag(j))
                If lexv.G_export_extractDNs Then
                  ' With DN extraction on, a value in which containsDN finds a DN is replaced by
                  ' that DN, passed through get_novdn when outNovDNs is set.
                  If containsDN(Nothing, attrName, CStr(slvItemExpElem), parentWin.gotSchema, parentWin.schIdx, DNname) Then
                    slvItemExpElem = IIf(parentLex.outNovDNs, get_novdn(DNname), DNname)
                  End If
                End If
                ReDim Preserve slvItemExp(UBound(slvItemExp) + 1)
                slvItemExp(UBound(slvItemExp)) = slvItemExpElem
              Next
            Else
              slvItemExpElem = CStr(slvItem.SubItems(1).Tag)
              If lexv.G_export_extractDNs Then
                If containsDN(Nothing, attrName, CStr(slvItemExpElem), parentWin.gotSchema, parentWin.schIdx, DNname) Then
                  slvItemExpElem = IIf(parentLex.outNovDNs, get_novdn(DNname), DNname)
                End If
              End If
              ReDim Preserve slvItemExp(UBound(slvItemExp) + 1)
              slvItemExp(UBound(slvItemExp)) = slvItemExpElem
            End If
        End Select
      End If
    Next

    ' btn_export_Click passes an empty name for multi-attribute exports, so the name is built from
    ' the object and attribute inside outputDirName.
    If fileName = "" Then
      outfilename = build_outputfile_name(outputDirName, objDN, attrName, lexv.G_export_shortname, lexv.G_export_extension)
    Else
      outfilename = fileName
    End If

    ' More than one value with G_export_arraysep set writes one file per value; otherwise all
    ' values share one file.
    If slvItemExp.Length > 1 AndAlso lexv.G_export_arraysep Then
      'one attribute one file
      a = "00"
      ' Width of the zero-padded index: 2 digits up to 100 values, then 3, 4 and 5. With 150
      ' values a is "000", and for i = 7 Right("0007", 3) gives "007".
      If slvItemExp.Length > 100 Then a = "000"
      If slvItemExp.Length > 1000 Then a = "0000"
      If slvItemExp.Length > 10000 Then a = "00000"
      For i = 0 To slvItemExp.Length - 1
        Try
          ' The suffix goes before the last dot and the extension is replaced by
          ' G_export_extension, e.g. "obj[att].txt" with i = 3 and extension txt gives
          ' "obj[att]-03.txt"; a name with no dot after its first character just gets the suffix
          ' appended.
          If InStrRev(outfilename, ".") > 1 Then
            fname = Strings.Left(outfilename, InStrRev(outfilename, ".") - 1) & "-" & Strings.Right(a & CStr(i), a.Length) _
              & "." & lexv.G_export_extension
          Else
            fname = outfilename & "-" & Strings.Right(a & CStr(i), a.Length)
          End If

          ' Byte() values are written raw through a BinaryWriter; any other value is written as
          ' one UTF-8 line. Either way the file is appended to or recreated according to
          ' G_export_append.
          If TypeOf (slvItemExp(i)) Is Byte() Then
            Try
              outFs = New System.IO.FileStream(fname, IIf(lexv.G_export_append, System.IO.FileMode.Append, System.IO.FileMode.Create))
              bwr = New System.IO.BinaryWriter(outFs)
              bwr.Write(slvItemExp(i))
              bwr.Close()
              outFs.Close()
            Catch ex As Exception
              Dim msgdlg As New dlg_msgbox("Export Error", "Error while writing to export file " & fname, ex.Message & " (" & Err.Number & ")", MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, False, True, Me)
              msgdlg.ShowDialog()
              If bwr IsNot Nothing Then bwr.Close()
              If outFs IsNot Nothing Then outFs.Close()
              Exit Sub
            End Try
          Else
            Try
              wr = New System.IO.StreamWriter(fname, lexv.G_export_append, System.Text.Encoding.UTF8)
              wr.WriteLine(slvItemExp(i))
              wr.Close()
            Catch ex As Exception
              Dim msgdlg As New dlg_msgbox("Export Error", "Error while writing to export file " & fname, ex.Message & " (" & Err.Number & ")", MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, False, True, Me)
              msgdlg.ShowDialog()
              If wr IsNot Nothing Then wr.Close()
              Exit Sub
            End Try
          End If
        Catch ex As Exception
          ' The outer Try covers building the name; any error ends the export of this attribute,
          ' and btn_export_Click goes on with the next checked one.
          Dim msgdlg As New dlg_msgbox("Export Error", "Error while preparing the multi array ouput.", ex.Message & " (" & Err.Number & ")", MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, False, True, Me)
          msgdlg.ShowDialog()
          Exit Sub
        End Try
      Next
    Else
      Try
        ' One-file mode: the first value decides whether the file is opened binary or as text, and
        ' every later value must have the same kind.
        If TypeOf (slvItemExp(0)) Is Byte() Then
          isbin = True
          outFs = New System.IO.FileStream(outfilename, IIf(lexv.G_export_append, System.IO.FileMode.Append, System.IO.FileMode.Create))
          bwr = New System.IO.BinaryWriter(outFs)
        Else
          isbin = False
          wr = New System.IO.StreamWriter(outfilename, lexv.G_export_append)
        End If
      Catch ex As Exception
        Dim msgdlg As New dlg_msgbox("Export Error", "Error while writing to export file " & outfilename, ex.Message & " (" & Err.Number & ")", MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, False, True, Me)
        msgdlg.ShowDialog()
        If outFs IsNot Nothing Then outFs.Close()
        Exit Sub
      End Try

      For i = 0 To slvItemExp.Length - 1
        If TypeOf (slvItemExp(i)) Is Byte() Then
          ' A Byte() value in a text file stops the export with a mismatch message and closes the
          ' writer; the same happens below for text in a binary file.
          If Not isbin Then
            Dim msgdlg As New dlg_msgbox("Export Error", "Error while writing to export file " & outfilename, "Byte() / String mismatch in attribute " & attrName, MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, False, True, Me)
            msgdlg.ShowDialog()
            wr.Close()
            Exit Sub
          Else
            Try
              bwr.Write(slvItemExp(i))
              ' Binary values are separated by CRLF bytes, with none after the last value.
              If i <> slvItemExp.Length - 1 Then
                bwr.Write(System.Text.Encoding.ASCII.GetBytes(vbCrLf))
              End If
            Catch ex As Exception
              Dim msgdlg As New dlg_msgbox("Export Error", "Error while writing to export file " & outfilename, ex.Message & " (" & Err.Number & ")", MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, False, True, Me)
              msgdlg.ShowDialog()
              bwr.Close()
              outFs.Close()
              Exit Sub
            End Try
          End If
        Else
          If isbin Then
            Dim msgdlg As New dlg_msgbox("Export Error", "Error while writing to export file " & outfilename, "Byte() / String mismatch in attribute " & attrName, MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, False, True, Me)
            msgdlg.ShowDialog()
            bwr.Close()
            outFs.Close()
            Exit Sub
          Else
            Try
              wr.WriteLine(slvItemExp(i))
            Catch ex As Exception
              Dim msgdlg As New dlg_msgbox("Export Error", "Error while writing to export file " & outfilename, ex.Message & " (" & Err.Number & ")", MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, False, True, Me)
              msgdlg.ShowDialog()
              wr.Close()
              Exit Sub
            End Try
          End If
        End If
      Next
      If isbin Then
        bwr.Close()
        outFs.Close()
      Else
        wr.Close()
      End If
    End If
  End Sub

  Private Function build_outputfile_name(ByVal dirName As String, ByVal objDN As String, ByVal attName As String, ByVal shortName As Boolean, ByVal [extension] As String) As String
    Dim tempstr As String

    ' Example: objDN "cn=a/b,o=x", attribute "mail", extension "txt", no short name gives
    ' "cn=a/b,o=x[mail].txt" and, once the characters below are removed, "cn=ab,o=x[mail].txt".
    tempstr = IIf(shortName, get_rdn_pure(objDN), objDN)
    tempstr = tempstr & "[" & attName & "]" & IIf([extension] = "", "", ".") & [extension]
    ' Removes characters that Windows file names cannot contain; the comparison is text-based, as
    ' set by Option Compare Text.
    tempstr = Replace(tempstr, "?", "", , , CompareMethod.Text)
    tempstr = Replace(tempstr, "*", "", , , CompareMethod.Text)
    tempstr = Replace(tempstr, """", "", , , CompareMethod.Text)
    tempstr = Replace(tempstr, "/", "", , , CompareMethod.Text)
    tempstr = Replace(tempstr, "\", "", , , CompareMethod.Text)
    tempstr = Replace(tempstr, ":", "", , , CompareMethod.Text)
    tempstr = Replace(tempstr, ";", "", , , CompareMethod.Text)
    tempstr = Replace(tempstr, "|", "", , , CompareMethod.Text)
    ' dirName is added only after the characters are removed, so the backslashes in the folder
    ' path are kept.
    build_outputfile_name = dirName & tempstr
  End Function

  ''' <summary>
  ''' Rebuilds the whole list: when checked every attribute is checked, and when cleared the checks
  ''' fall back to the parent's selection, so manual checks made in between are lost.
  ''' </summary>
  Private Sub chk_all_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_all.CheckedChanged
    Dim attName As String

    chl.Items.Clear()
    For Each slvItem As ListViewItem In att.Items()
      attName = slvItem.Text
      If Not chl.Items.Contains(attName) Then
        If chk_all.Checked OrElse attrSelected.ContainsKey(attName) Then
          chl.Items.Add(attName, True)
        Else
          chl.Items.Add(attName, False)
        End If
      End If
    Next
  End Sub
End Class
