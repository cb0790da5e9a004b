Option Compare Text

Imports System.DirectoryServices
Imports System.DirectoryServices.Protocols

Partial Public Class dlg_attributes
    Inherits System.Windows.Forms.Form

    Public mustAttributes As New Hashtable(mod_helper.ciComparer) ' the mandatory attributes of the selected object class
    Private multiAttributes As New Hashtable(mod_helper.ciComparer)

#Region "Global variables for attributes and sorting"

    Private attSortAsc As Boolean = True
    Private attSortColumn As Integer = 0
    Public inPlaceEdit As Boolean = False
    Public inPlacePos As Integer = 0

#End Region

#Region "Initialization and organization of attribute list"

    Private initComplete As Boolean = False
    Private paintComplete As Boolean = False
    Private keySuppress As Boolean = False
    Private othersAreChanging As Boolean = False

#End Region

#Region "Variables for attributes and object class"

    ''' <summary>
    ''' The current attributes. key is the name, data is the value
    ''' </summary>
    Public attributes As New Hashtable(mod_helper.ciComparer)
    ''' <summary>
    ''' the type of attributes. Key is the category like must or size, data is an array of attributes
    ''' </summary>
    Public attrTypes As New Hashtable(mod_helper.ciComparer)

    ''' <summary>
    ''' If the label text has changed, this variable contains the old text
    ''' </summary>
    Public oldLabel As String = ""

    ''' <summary>
    ''' If the list has changed, this variable contains the DN of the item, which was selected before.
    ''' </summary>
    Private oldLstObjDN As String = ""

#End Region

    ' for catching the key events in the listview
    Private WithEvents att_hook As SubClassing.Hook

#Region "Form events"

    Sub New(ByVal parent As lex, ByVal multiEditVar As Boolean, ByVal addObjectClassVar As Boolean, ByVal parentFormVar As Form, ByVal dnVar As String, ByVal objClassVar As String, ByVal multiItemsVar As ListViewItem())
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        initComplete = True

        parentLex = parent
        parentLexForm = parentFormVar
        multiEdit = multiEditVar
        addObjectClass = addObjectClassVar
        ouDN = dnVar
        objDN = dnVar
        objClass = objClassVar
        multiItems = multiItemsVar
        dirType = parentLex.dirType
        schIdx = parentLex.schIdx

    End Sub

    ''' <summary>
    ''' Initialize the dialog. First parameters are taken from parent lex parameters. Then handles the initialisation of
    ''' parameters from dlg_objects of the parameters stored in multiEdit, ouDN, dirType, schIdx, multiItems. If schema is
    ''' loaded, then add all object classes to the list of object classes.
    ''' </summary>
    Private Sub dlg_attributes_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim item As String
        Dim index As Integer
        Dim maxWidth As Integer

        gotSchema = parentLex.gotSchema

        attUseSchema = parentLex.attUseSchema
        outHex = parentLex.outHex
        outMulti = parentLex.outMulti
        ' outFilled always starts unchecked, whatever the parent has set. The other display
        ' options are copied from the parent.
        outFilled = False
        outFriendlyNames = parentLex.outFriendlyNames
        outNovDNs = parentLex.outNovDNs
        CLM_SIZE = parentLex.CLM_SIZE

        ' Subclasses the attribute list so scroll messages reach dlg_attributes_Handler, which
        ' closes any in-place editor.
        att_hook = New SubClassing.Hook(att.Handle)
        att_hook.subClass = True

        If dirType = 2 Then
            column_op_idx.Text = "Idx"
        End If

        Size = New Size(lexv.G_attWindowWidth, lexv.G_attWindowHeight)
        ' Centers the dialog on the parent. Example: a parent at X=100 and 800 wide, with a dialog
        ' 400 wide, gives X=100+400-200=300. Only Y is clamped, so the title bar stays on screen.
        Location = New Point(CInt(parentLex.Location.X + parentLex.Width / 2 - Me.Width / 2), CInt(parentLex.Location.Y + parentLex.Height / 2 - Me.Height / 2))
        If Location.Y < 0 Then Location = New Point(Location.X, 0)

        ' The saved normal size is applied before maximizing, so restoring the window returns to
        ' that size.
        If lexv.G_attWindowMax Then WindowState = FormWindowState.Maximized

        For index = 0 To att.Columns.Count - 1
            ' IIf evaluates both arguments, so both width arrays must have an entry for every
            ' column. This runs before the schema columns are removed, so all columns are indexed.
            att.Columns(index).Width = CInt(IIf(attUseSchema, lexv.G_attWindowColumnsSchema(index), lexv.G_attWindowColumnsPure(index)))
        Next

        If attUseSchema = False Then
            att.Columns.Remove(column_type)
            att.Columns.Remove(column_single)
            att.Columns.Remove(column_must)
            att.Columns.Remove(column_ro)
            att.Columns.Remove(column_op_idx)
            ' CLM_SIZE drops to 2 once the five schema columns are gone.
            CLM_SIZE = 2
        End If
        column_size.Width = 0
        column_op_idx.Width = 0
        btn_add_member.Enabled = False
        btn_att_remove.Enabled = False

        btn_filled.Checked = outFilled
        btn_filled.Visible = attUseSchema AndAlso Not multiEdit
        btn_friendly.Checked = outFriendlyNames
        btn_novdns.Checked = outNovDNs
        btn_hex.Checked = outHex
        btn_multi.Checked = outMulti

        If multiEdit Then
            ' Multiedit
            If Not IsNothing(parentLex.trv.SelectedNode) Then
                ' Remembers the tree selection that was active before the multi-object edit.
                oldLstObjDN = CStr(parentLex.trv.SelectedNode.Tag)
            End If
            Text = "Edit Multiple Objects"
            lbl.Text = ""
            lbl_status.Text = ""
            ' must change the size of the dialog, so that the label and combobox-list of object classes disappears
            MinimumSize = New Size(MinimumSize.Width, 210)
            pnl_main.Controls.Remove(pnl_rdn)
            pnl_main.RowStyles(1).SizeType = SizeType.Absolute
            pnl_main.RowStyles(1).Height = 70.0!
            pnl_objclass.ColumnStyles(0).Width = 62.0!
            lbl_objclass.Text = "Objects:"
            pnl_objclass.Controls.Remove(cmb_class)
            pnl_objclass.Controls.Add(lst_multi, 1, 0)
            lst_multi.Visible = True
            lst_multi.SmallImageList = img_lst
            lst_multi.Dock = DockStyle.Fill
            lst_multi.Items.AddRange(multiItems)
            ' Find maximal width of selected objects
            maxWidth = 0
            ' Each DN is measured with the hidden label. The column gets 20 pixels beyond the
            ' widest text, or just 20 when the array is empty. multiItems must not be Nothing
            ' here, or AddRange throws.
            For index = 0 To multiItems.Length - 1
                lbl_dummy.Text = multiItems(index).Text
                If lbl_dummy.PreferredWidth > maxWidth Then
                    maxWidth = lbl_dummy.PreferredWidth
                End If
            Next
            clm_dn.Width = maxWidth + 20
        Else
            If gotSchema Then
                ' The keys of this schema entry's Hashtable are listed as the selectable object
                ' classes.
                For Each item In CType(lexv.G_schema(parentLex.schIdx)(5), Hashtable).Keys
                    cmb_class.Items.Add(item)
                Next
                ' The list is sorted only after all classes are added, so it is sorted once.
                cmb_class.Sorted = True
            End If
            If addObjectClass Then
                ' Add object class
                pnl_rdn.ColumnStyles(1).SizeType = SizeType.Absolute
                ' A zero-width column hides the RDN textbox, because adding a class changes no
                ' name.
                pnl_rdn.ColumnStyles(1).Width = 0.0!
                Text = "Add New Object Class to Object"
                btn_ok.Text = "Add class"
                ' In this mode the DN passed in is the object itself. In create mode it is the
                ' container shown after the comma.
                lbl.Text = objDN
                cmb_class.Focus()
                cmb_class.Select()
            Else
                ' New attributes
                Text = "Create new object"
                btn_ok.Text = "Create"
                lbl.Text = "," & Replace(ouDN, " ", "") ' second part of the name displayed in the label cannot contain spaces.
                txt_rdn.ForeColor = lexv.G_ColorNewObj
                cmb_class.ForeColor = lexv.G_ColorNewObj
                lbl_status.Text = ""
                lbl_status.Visible = gotSchema
                If objClass <> "" Then
                    ' Create object with selected object class
                    cmb_class.Text = parentLex.createObjClass
                    txt_rdn.Focus()
                    txt_rdn.Select()
                    txt_rdn.Select(txt_rdn.Text.Length, 0) ' remove the selection of text in textBox but move cursor to the end
                Else
                    ' Create object with selecting class
                    cmb_class.Focus()
                    cmb_class.Select()
                End If
            End If
        End If
        paintComplete = True '' Must be last, because some functions are called from other functions
    End Sub

    Private Sub dlg_attributes_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Dim index As Integer
        Dim def() As String = Nothing
        Dim atts, val As Hashtable
        Dim category As String = Nothing
        Dim indexStr As Object = parentLex.schIdx
        Dim attr() As String = Nothing
        Dim goOn As Boolean
        atts = Nothing
        val = Nothing

        If multiEdit Then
            Me.Cursor = Cursors.AppStarting
            att.Cursor = Cursors.AppStarting
            lbl_status.Text = "Getting attribute names..."
            ' Forces a repaint so the status text shows before the slow schema lookups.
            Update() ' Statusbar

            ' Look for attributes, which are all over the objects

            If parentLex.gotSchema Then
                goOn = True
                Dim classesMatched As New Hashtable(mod_helper.ciComparer) ' Classes, which have already been handled. They are removed from following list.
                For index = 0 To multiItems.Length - 1
                    get_classes_fromObj(CStr(multiItems(index).Tag), _
                                        multiItems(index).ToolTipText, _
                                        CInt(indexStr), _
                                        parentLex.ldapCon, _
                                        True, _
                                        Me, _
                                        attr)

                    get_attributes_fromClass(attr, _
                                             parentLex.schIdx, _
                                             True, _
                                             parentLex.ldapConInfo, _
                                             def, _
                                             atts, _
                                             val, _
                                             category)

                    ' Each category is intersected only once, so objects that share a category
                    ' cost nothing extra. The first category seeds the list, and every later one
                    ' narrows it.
                    If Not classesMatched.ContainsKey(category) Then
                        classesMatched.Add(category, 0)
                        If goOn Then     ' First element. All attributes are valid
                            goOn = False
                            ' def must be filled by get_attributes_fromClass, or UBound throws.
                            For i As Integer = 0 To UBound(def)
                                If Not multiAttributes.ContainsKey(def(i)) Then
                                    multiAttributes.Add(def(i), 0)
                                End If
                            Next i
                        Else
                            ' Make a new list of attributes, which can be edited
                            Dim attToBeKept As New Hashtable(mod_helper.ciComparer) ' Attributes matched in the following hashitems
                            ' Keys that are not in this object's definition are gathered first and
                            ' removed in a second loop, because removing from a Hashtable while
                            ' enumerating its Keys throws. Example: {cn, sn, mail} followed by a
                            ' definition of {cn, mail} leaves {cn, mail}. Array.IndexOf compares
                            ' case-sensitively, unlike the table's comparer.
                            For Each s As String In multiAttributes.Keys
                                If Array.IndexOf(def, s) = -1 AndAlso Not attToBeKept.ContainsKey(s) Then
                                    attToBeKept.Add(s, 0)
                                End If
                            Next
                            ' Remove all keys, which are not common
                            For Each s As String In attToBeKept.Keys
                                multiAttributes.Remove(s)
                            Next
                        End If
                    End If
                Next index
            End If

            ' Called directly with no sender to fill the list once the common attributes are
            ' known.
            timer_objectclass_Tick(Nothing, Nothing) ' Fill listbox with attributes

            att.EndUpdate() ' start drawing the listview again

            Me.Cursor = Cursors.Default
            att.Cursor = Cursors.Default
            Update()
        End If
    End Sub

    Private Sub dlg_attributes_Handler(ByRef m As Message) Handles att_hook.CallBackProc
        If inPlaceEdit AndAlso (m.Msg = NativeWinMsgs.WM_VSCROLL Or m.Msg = NativeWinMsgs.WM_HSCROLL) Then
            ' Scrollbar changed, so change location of textbox and combobox as well
            close_inplace_edit(Me, True)
        End If
    End Sub

    Private Sub dlg_attributes_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        If Not Me.Enabled AndAlso Not IsNothing(childDlg) Then
            ' When a child dialog keeps this form disabled, activating this form brings the child
            ' above it. Setting TopMost true and then false raises the child without leaving it
            ' topmost.
            childDlg.TopMost = True
            childDlg.TopMost = False
            childDlg.Focus()
        End If
    End Sub

    Private Sub dlg_attributes_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            ' multiEdit is checked before addObjectClass, so a multi-edit dialog always opens the
            ' multi-edit help topic.
            Case Keys.F1
                If multiEdit Then
                    online_help(Me, 107050000)
                ElseIf addObjectClass Then
                    online_help(Me, 107060000)
                Else
                    online_help(Me, 107010000)
                End If
        End Select
    End Sub

    Private Sub dlg_attributes_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        ' Resizes the second, unsorted column and stores the window size.
        Dim add, i As Integer

        ' SizeChanged also fires while Load sets Size and WindowState, so nothing is stored or
        ' resized until Load has finished.
        If Not paintComplete Then Exit Sub

        ' Only the Normal state records the width and height, so a maximized or minimized size
        ' never replaces the restore size. Minimizing clears the maximized flag.
        If Me.WindowState = FormWindowState.Normal Then
            lexv.G_attWindowMax = False
            lexv.G_attWindowWidth = Me.Width
            lexv.G_attWindowHeight = Me.Height
        ElseIf Me.WindowState = FormWindowState.Maximized Then
            lexv.G_attWindowMax = True
        Else
            lexv.G_attWindowMax = False
        End If

        '' Resize columns
        add = CInt(IIf(scroll_bar_visible(att), SystemInformation.VerticalScrollBarWidth + 10, 5))
        For i = 0 To att.Columns.Count - 1
            If i <> 1 Then
                add += att.Columns(i).Width
            End If
        Next
        ' Column 1 takes whatever width the other columns leave. Example: a list 600 wide, other
        ' columns of 100 and 80, and no scroll bar give 5+180=185, so column 1 is 415. It goes
        ' negative if the others are wider than the list.
        att.Columns(1).Width = att.Width - add
    End Sub

#End Region


End Class
