' Option Compare Text makes string comparisons in this file case-insensitive. The dialog is built
' around a parent lex window: Load copies global G_ settings and the parent's connection state
' into the controls, and it loads temp_ fields with Clone results of the global lists, so edits do
' not touch the G_ lists directly. Load then disables the parent and registers itself as the
' parent's childDlg. FormClosing undoes both steps and hands focus back. Activated and KeyDown
' handle raising windows and mapping F1 to a help topic for the selected tab.
Option Compare Text

Partial Class dlg_options
    Inherits System.Windows.Forms.Form

    Dim leaving As Boolean = False

    ''' <summary>
    ''' Load dereferences parentLex throughout, so the dialog must be constructed with a non-null
    ''' parent before it is shown.
    ''' </summary>
    Public Sub New(ByVal parent As lex)
        InitializeComponent()
        parentLex = parent
    End Sub

    Private Sub dlg_options_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim itm() As String, tmpCounter As Integer, tmpStr As String

        ' call dialog on the screen of the window with the focus
        Me.Location = New System.Drawing.Point(parentLex.Location.X + parentLex.Width / 2 - Me.Width / 2, parentLex.Location.Y + parentLex.Height / 2 - Me.Height / 2)

        ' oldObjDN ends up holding the Tag of the selected object. From the tree it is taken only
        ' when a node is selected and search-result mode is off. From the list it is taken only
        ' when exactly one item is selected. Otherwise it stays empty.
        oldObjDN = ""
        If parentLex.attShowTrvItem Then
            If Not IsNothing(parentLex.trv.SelectedNode) And Not parentLex.searchResultMode Then oldObjDN = parentLex.trv.SelectedNode.Tag
        Else
            If parentLex.lst.SelectedIndices.Count = 1 Then oldObjDN = parentLex.lst.Items(parentLex.lst.SelectedIndices(0)).Tag
        End If

        chk_readonlymode.Checked = G_readonlyLEX
        ' A forced command-line start that carries the "ro" parameter locks the read-only checkbox
        ' and appends an explanation to its caption.
        If parentLex.cliForce Then
            If (parentLex.cliParams.ContainsKey("ro")) Then
                chk_readonlymode.Enabled = False
                chk_readonlymode.Text &= " (LEX write mode was administratively disabled)"
            End If
        End If

        chk_autolastlogon.Checked = G_autoLogonLast
        txt_files_prof.Text = G_storePath
        txt_files_cache.Text = G_cachePath
        cmb_update.Tag = G_checkUpdateFrequency
        chk_update.Checked = G_checkUpdates
        txt_filter_br.Text = parentLex.ldapFilterPure
        txt_filter_fa.Text = G_ldapFactoryFilter
        ' Browse-filter editing needs a live connection, so the filter textbox and its five
        ' buttons are disabled while disconnected.
        txt_filter_br.Enabled = Not parentLex.disconnected
        btn_filter_empty.Enabled = Not parentLex.disconnected
        btn_filter_construct.Enabled = Not parentLex.disconnected
        btn_filter_save.Enabled = Not parentLex.disconnected
        btn_filter_load.Enabled = Not parentLex.disconnected

        ' The attributes tab needs both a connection and a loaded schema. When both are present,
        ' it works on a cloned filter list and mode. It then fills the combo and its autocomplete
        ' source from the keys of element 6 of the parent's schema entry.
        If parentLex.disconnected OrElse Not parentLex.gotSchema Then
            tab_attributes.Enabled = False
        Else
            temp_attrFilterList = parentLex.ldapConInfo.ldapAttrFilterList.Clone
            temp_attrFilterMode = parentLex.ldapConInfo.ldapAttrFilterMode
            Call list_attr_set(False)
            For Each tmpStr In G_schema(parentLex.schIdx)(6).Keys
                cmb_attr.Items.Add(tmpStr)
                cmb_attr.AutoCompleteCustomSource.Add(tmpStr)
            Next tmpStr
            ' Setting Sorted after the items are added sorts the existing entries alphabetically.
            cmb_attr.Sorted = True
        End If

        txt_ldapcon_timeout.Text = G_connectTimeout
        chk_use_schema.Checked = parentLex.wantUseSchema
        chk_use_schema.Enabled = parentLex.gotSchema
        chk_show_multi_list.Checked = G_showMultiLst

        ' While disconnected, the paging controls and the adjust button are disabled and the page
        ' size is blanked. When connected, the adjust button is enabled only for eADS. A page size
        ' above zero checks paging and shows the size. A size of zero or less leaves the checkbox
        ' as it is and blanks the textbox.
        If parentLex.disconnected Then
            btn_adjust.Enabled = False
            chk_pagedresults.Enabled = False
            txt_pagesize.Enabled = False
            txt_pagesize.Text = ""
        Else
            btn_adjust.Enabled = parentLex.dirType = dirTypeE.eADS
            If parentLex.ldapConInfo.ldapPageSize > 0 Then
                chk_pagedresults.Checked = True
                txt_pagesize.Enabled = True
                txt_pagesize.Text = parentLex.ldapConInfo.ldapPageSize
            Else
                txt_pagesize.Enabled = False
                txt_pagesize.Text = ""
            End If
        End If
        chk_show_syntax.Checked = parentLex.translateLDAPSyntaxes
        chk_converttime.Checked = G_convertToLocalTime
        chk_dontSortAtts.Checked = G_attDontSort
        ' From here the per-directory attribute and container lists are cloned into temp_ fields.
        ' The controls of this dialog work on these copies.
        temp_shortDNAttribs = G_AttShortDNs.Clone
        temp_pseudoContainersOpenLDAP = G_pseudoContainersOpenLDAP.Clone
        temp_pseudoContainersADS = G_pseudoContainersADS.Clone
        temp_pseudoContainersEDir = G_pseudoContainersEDir.Clone
        temp_pseudoContainersE55 = G_pseudoContainersE55.Clone
        temp_pseudoContainersDirX = G_pseudoContainersDirX.Clone
        temp_pseudoContainersiPlanet = G_pseudoContainersiPlanet.Clone
        temp_pseudoContainersGeneric = G_pseudoContainersGeneric.Clone
        temp_containersOpenLDAP = G_containersOpenLDAP.Clone
        temp_containersADS = G_containersADS.Clone
        temp_containersEDir = G_containersEDir.Clone
        temp_containersE55 = G_containersE55.Clone
        temp_containersDirX = G_containersDirX.Clone
        temp_containersiPlanet = G_containersiPlanet.Clone
        temp_containersGeneric = G_containersGeneric.Clone
        temp_MSDateTimeAttributes = G_MSDateTimeAttributes.Clone
        temp_MSIntervalAttributes = G_MSIntervalAttributes.Clone
        temp_BitmapAttributes = G_BitmapAttributes.Clone
        temp_GUIDAttributes = G_GUIDAttributes.Clone
        temp_BinaryOptionAttributes = G_BinaryOptionAttributes.Clone
        txt_syntax_pw.Text = G_hashSaltLength
        temp_linkedAttribsOpenLDAP = G_linkedAttribsOpenLDAP.Clone
        temp_linkedAttribsADS = G_linkedAttribsADS.Clone
        temp_linkedAttribsEDir = G_linkedAttribsEDir.Clone
        temp_linkedAttribsE55 = G_linkedAttribsE55.Clone
        temp_linkedAttribsDirX = G_linkedAttribsDirX.Clone
        temp_linkedAttribsiPlanet = G_linkedAttribsiPlanet.Clone
        temp_linkedAttribsGeneric = G_linkedAttribsGeneric.Clone
        ' Each linked-attributes button carries its dirTypeE in Tag, and the label beside it shows
        ' how many entries the cloned array holds.
        btn_linked_OpenLDAP.Tag = dirTypeE.OpenLDAP
        lbl_linkedCount_OpenLDAP.Text = temp_linkedAttribsOpenLDAP.Length
        btn_linked_ADS.Tag = dirTypeE.eADS
        lbl_linkedCount_ADS.Text = temp_linkedAttribsADS.Length
        btn_linked_eDir.Tag = dirTypeE.NovelleDirectory
        lbl_linkedCount_EDir.Text = temp_linkedAttribsEDir.Length
        btn_linked_iPlanet.Tag = dirTypeE.Sun
        lbl_linkedCount_iPlanet.Text = temp_linkedAttribsiPlanet.Length
        btn_linked_DirX.Tag = dirTypeE.DirX
        lbl_linkedCount_DirX.Text = temp_linkedAttribsDirX.Length
        btn_linked_E55.Tag = dirTypeE.eDir88
        lbl_linkedCount_E55.Text = temp_linkedAttribsE55.Length
        btn_linked_generic.Tag = dirTypeE.Generic
        lbl_linkedCount_Generic.Text = temp_linkedAttribsGeneric.Length
        chk_linked.Checked = True

        lst_linked_OpenLDAP.Items.Clear()
        lst_linked_ADS.Items.Clear()
        lst_linked_eDir.Items.Clear()
        lst_linked_iPlanet.Items.Clear()
        lst_linked_DirX.Items.Clear()
        lst_linked_E55.Items.Clear()
        lst_linked_generic.Items.Clear()

        ' Each stored entry is split on ";" and shown as field 0, then field 2, then field 1,
        ' joined with no separator. For example, "a;b;c" displays as "acb". Every entry needs at
        ' least three fields. An empty array runs the loop from 0 to -1 and adds nothing.
        For tmpCounter = 0 To temp_linkedAttribsOpenLDAP.Length - 1
            itm = Split(temp_linkedAttribsOpenLDAP(tmpCounter), ";")
            lst_linked_OpenLDAP.Items.Add(itm(0) & itm(2) & itm(1))
        Next tmpCounter

        For tmpCounter = 0 To temp_linkedAttribsADS.Length - 1
            itm = Split(temp_linkedAttribsADS(tmpCounter), ";")
            lst_linked_ADS.Items.Add(itm(0) & itm(2) & itm(1))
        Next tmpCounter

        For tmpCounter = 0 To temp_linkedAttribsEDir.Length - 1
            itm = Split(temp_linkedAttribsEDir(tmpCounter), ";")
            lst_linked_eDir.Items.Add(itm(0) & itm(2) & itm(1))
        Next tmpCounter

        For tmpCounter = 0 To temp_linkedAttribsiPlanet.Length - 1
            itm = Split(temp_linkedAttribsiPlanet(tmpCounter), ";")
            lst_linked_iPlanet.Items.Add(itm(0) & itm(2) & itm(1))
        Next tmpCounter

        For tmpCounter = 0 To temp_linkedAttribsDirX.Length - 1
            itm = Split(temp_linkedAttribsDirX(tmpCounter), ";")
            lst_linked_DirX.Items.Add(itm(0) & itm(2) & itm(1))
        Next tmpCounter

        For tmpCounter = 0 To temp_linkedAttribsE55.Length - 1
            itm = Split(temp_linkedAttribsE55(tmpCounter), ";")
            lst_linked_E55.Items.Add(itm(0) & itm(2) & itm(1))
        Next tmpCounter

        For tmpCounter = 0 To temp_linkedAttribsGeneric.Length - 1
            itm = Split(temp_linkedAttribsGeneric(tmpCounter), ";")
            lst_linked_generic.Items.Add(itm(0) & itm(2) & itm(1))
        Next tmpCounter

        ' The real linked-attribute handling state comes from the parent connection and replaces
        ' the True set earlier.
        chk_linked.Checked = parentLex.ldapLinkedAttrHandling
        chk_dlg_objdelete_warn.Checked = G_objDeleteWarn
        chk_dlg_subtreedelete_warn.Checked = G_objDeleteSubtreeWarn
        chk_dlg_attrremove_warn.Checked = G_attrRemoveWarn
        chk_dlg_attrsetempty_warn.Checked = G_attrSetEmptyWarn
        chk_dlg_passclear_warn.Checked = G_passCleartextWarn
        chk_dlg_ascii_warn.Checked = G_asciiWarn
        chk_dlg_ro_inform.Checked = G_readOnlyInform
        chk_dlg_ro_indicate.Checked = G_readOnlyIndicate
        chk_dlg_filters_warn.Checked = G_filterBlink
        chk_dlg_asksubtreeclone.Checked = G_subtreeCloneAsk

        ' Each colour label is drawn bold in the colour it configures, so the current setting is
        ' visible as a sample.
        lbl_color_changed.Font = New Font(lbl_color_changed.Font, FontStyle.Bold)
        lbl_color_changed.ForeColor = G_changedColor

        lbl_color_novalue.Font = New Font(lbl_color_novalue.Font, FontStyle.Bold)
        lbl_color_novalue.ForeColor = G_noFilledColor

        lbl_color_diff.Font = New Font(lbl_color_diff.Font, FontStyle.Bold)
        lbl_color_diff.ForeColor = G_CmpColorDiff

        lbl_color_same.Font = New Font(lbl_color_same.Font, FontStyle.Bold)
        lbl_color_same.ForeColor = G_CmpColorSame

        lbl_color_text.Font = New Font(lbl_color_text.Font, FontStyle.Bold)
        lbl_color_text.ForeColor = G_attTextColor

        lbl_color_must.Font = New Font(lbl_color_must.Font, FontStyle.Bold)
        lbl_color_must.ForeColor = G_ColorNewObj

        ' The parent stays disabled while the dialog is open, and childDlg lets the parent find
        ' it. FormClosing reverses both steps.
        parentLex.Enabled = False
        parentLex.childDlg = Me

    End Sub
    ''' <summary>
    ''' Setting TopMost on and then off brings the parent to the front. It is re-enabled and its
    ''' childDlg cleared before Focus, because a disabled window cannot take focus.
    ''' </summary>
    Private Sub dlg_options_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' moving to another window raises the parent
        parentLex.TopMost = True
        parentLex.Enabled = True
        parentLex.childDlg = Nothing
        parentLex.Focus()
        parentLex.TopMost = False
    End Sub
    ''' <summary>
    ''' When this dialog is itself disabled, another window opened from it is active. Toggling
    ''' TopMost on that childDlg raises it above this dialog, and Focus moves input back to it.
    ''' </summary>
    Private Sub dlg_options_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' calling another modeless window forces to lower the parent
        If Not Me.Enabled Then
            If Not IsNothing(childDlg) Then
                childDlg.TopMost = True
                childDlg.TopMost = False
                childDlg.Focus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Only F1 is handled. The selected tab index picks the help topic number passed to
    ''' online_help. Indexes outside 0 to 8 and all other keys do nothing.
    ''' </summary>
    Private Sub dlg_options_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F1
                Select Case tbc.SelectedIndex
                    Case 0  ' 1 - LEX
                        Call online_help(Me, 104010000)
                    Case 1  ' 2 - Ldap Misc
                        Call online_help(Me, 104020000)
                    Case 2  ' 3 - Ldap Filter
                        Call online_help(Me, 104030000)
                    Case 3  ' 4 - Attributes
                        Call online_help(Me, 104040000)
                    Case 4  ' 5 - Handling
                        Call online_help(Me, 104050000)
                    Case 5  ' 6 - Connections
                        Call online_help(Me, 104060000)
                    Case 6  ' 7 - Display
                        Call online_help(Me, 104070000)
                    Case 7  ' 8 - Ldap general
                        Call online_help(Me, 104080000)
                    Case 8  ' 9 - Warning
                        Call online_help(Me, 104090000)
                End Select
        End Select
    End Sub
End Class
