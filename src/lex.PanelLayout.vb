' Rebuilds and adjusts the main form's panes when view settings change. redraw clears the four
' TableLayoutPanels and refills their rows from the flags adressBar, statusBar, toolBar,
' searchResultMode, selectMode and att_bottom. The explode and collapse routines show or hide the
' tree and attribute panes, moving att between pnl_att and the lower half of pnl_horizontal, and
' each ends in lex_Resize, which places the side buttons and the address combo. switch_controls
' enables or disables the buttons all at once, while a timer re-applies the readonly-dependent
' states whenever G_readonlyLEX changes and makes the status and filter indicators blink. Option
' Compare Text makes the string comparisons here, such as the filter test, case-insensitive.
Option Compare Text

Imports System.DirectoryServices
Imports System.DirectoryServices.Protocols
Imports System.Security.Cryptography.X509Certificates
Imports System.Net.Mail
Imports LEX.SubClassing

Partial Public Class lex
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' rebuilds the layout of the panels according to the view settings
    ''' </summary>
    Private Sub redraw()
        'handels layout & other stuff after layout changes
        Dim height_diff As Integer = IIf(searchResultMode, 0, 1)
        ' Layout is suspended on the form and on all four tables so the clear-and-refill below is
        ' laid out once, when ResumeLayout runs at the end.
        Me.SuspendLayout()
        pnl_main.SuspendLayout()
        pnl_trv.SuspendLayout()
        pnl_lst.SuspendLayout()
        pnl_att.SuspendLayout()
        'reset the menu tickboxes
        mnu_view_adr.Checked = adressBar
        mnu_view_status.Checked = statusBar
        mnu_view_buttons.Checked = toolBar
        'clear
        pnl_main.Controls.Clear()
        pnl_main.RowStyles.Clear()
        pnl_trv.Controls.Clear()
        pnl_trv.RowStyles.Clear()
        pnl_lst.Controls.Clear()
        pnl_lst.RowStyles.Clear()
        pnl_att.Controls.Clear()
        pnl_att.RowStyles.Clear()
        'add new
        'main
        If searchResultMode = True Or selectMode = True Then
            pnl_main.Controls.Add(pnl_specialHeader, 0, 0)
        Else
            pnl_main.Controls.Add(mnu_top, 0, 0)
        End If
        If adressBar = True Then
            pnl_main.Controls.Add(mnu_adr, 0, 1)
        End If
        ' pnl_horizontal moves down to row 2 when the address bar takes row 1, and the status
        ' panel follows it, so the rows stay contiguous with no gaps.
        pnl_main.Controls.Add(pnl_horizontal, 0, IIf(adressBar = True, 2, 1))
        If statusBar = True Then
            pnl_main.Controls.Add(pnl_bottom, 0, IIf(adressBar = True, 3, 2))
        End If
        ' height_diff is 0 in search-result mode and 1 otherwise. Example: normal mode with the
        ' address bar and status bar gives 1 + 1 + 1 + 1 = 4 rows (header, address, main, status).
        pnl_main.RowCount = 1 + height_diff + IIf(adressBar = True, 1, 0) + IIf(statusBar = True, 1, 0)
        ' Row styles are added in the same order the rows were filled: the header row (50 px in
        ' search-result mode, 38 px in select mode, auto-size otherwise), then the optional
        ' address row with the default style, then the main panel taking 100 percent of the
        ' remaining height, then the optional status row.
        If searchResultMode = True Then
            pnl_main.RowStyles.Add(New RowStyle(SizeType.Absolute, 50))
        Else
            If selectMode = True Then
                pnl_main.RowStyles.Add(New RowStyle(SizeType.Absolute, 38))
            Else
                pnl_main.RowStyles.Add(New RowStyle(SizeType.AutoSize))
            End If
        End If
        If adressBar = True Then
            pnl_main.RowStyles.Add(New RowStyle())
        End If
        pnl_main.RowStyles.Add(New RowStyle(SizeType.Percent, 100))
        If statusBar = True Then
            If searchResultMode = True Or selectMode = True Then
                pnl_main.RowStyles.Add(New RowStyle(SizeType.Absolute, 30))
            Else
                pnl_main.RowStyles.Add(New RowStyle(SizeType.Absolute, 19))
            End If
        End If
        'trv
        If toolBar = True Then
            pnl_trv.Controls.Add(mnu_trv, 0, 0)
        End If
        pnl_trv.Controls.Add(lbl_trv, 0, IIf(toolBar = True, 1, 0))
        pnl_trv.Controls.Add(trv, 0, IIf(toolBar = True, 2, 1))
        pnl_trv.RowCount = 2 + IIf(toolBar = True, 1, 0)
        If toolBar = True Then
            pnl_trv.RowStyles.Add(New RowStyle(SizeType.Absolute, 25))
        End If
        pnl_trv.RowStyles.Add(New RowStyle(SizeType.Absolute, 18))
        pnl_trv.RowStyles.Add(New RowStyle(SizeType.Percent, 100))
        'lst
        If toolBar = True Then
            pnl_lst.Controls.Add(pnl_lst_buttons, 0, 0)
        End If
        pnl_lst.Controls.Add(lbl_lst, 0, IIf(toolBar = True, 1, 0))
        pnl_lst.Controls.Add(lst, 0, IIf(toolBar = True, 2, 1))
        pnl_lst.RowCount = 2 + IIf(toolBar = True, 1, 0)
        If toolBar = True Then
            pnl_lst.RowStyles.Add(New RowStyle(SizeType.Absolute, 25))
        End If
        pnl_lst.RowStyles.Add(New RowStyle(SizeType.Absolute, 18))
        pnl_lst.RowStyles.Add(New RowStyle(SizeType.Percent, 100))
        'att
        If toolBar = True Then
            pnl_att.Controls.Add(mnu_att, 0, 0)
        End If
        pnl_att.Controls.Add(lbl_att, 0, IIf(toolBar = True, 1, 0))
        ' With att_bottom set, att is placed in the lower half of pnl_horizontal instead of
        ' pnl_att's last row. pnl_att still receives its label and all three row styles either
        ' way.
        If att_bottom = True Then
            pnl_horizontal.Panel2.Controls.Add(att)
        Else
            pnl_att.Controls.Add(att, 0, IIf(toolBar = True, 2, 1))
        End If
        pnl_att.RowCount = 2 + IIf(toolBar = True, 1, 0)
        If toolBar = True Then
            pnl_att.RowStyles.Add(New RowStyle(SizeType.Absolute, 25))
        End If
        pnl_att.RowStyles.Add(New RowStyle(SizeType.Absolute, 18))
        pnl_att.RowStyles.Add(New RowStyle(SizeType.Percent, 100))
        'resize & co
        lex_Resize(Nothing, Nothing)
        ' With AcceptButton cleared, pressing Enter on the form clicks no default button.
        Me.AcceptButton = Nothing
        ' Layout resumes in the reverse order of suspension, inner tables first and the form last.
        pnl_att.ResumeLayout()
        pnl_lst.ResumeLayout()
        pnl_trv.ResumeLayout()
        pnl_main.ResumeLayout()
        Me.ResumeLayout()
    End Sub
    
    ''' <summary>
    ''' dis/enables buttons in TopMenu and LstMenu:
    ''' </summary>
    ''' <param name="switch">true=enabled; false=disabled</param>
    Private Sub switch_controls(ByVal switch As Boolean)
        ' Every button simply follows switch, with three exceptions. btn_lst_up also needs a
        ' selected tree node that has a parent. The create, delete and attribute add/remove
        ' buttons stay disabled while G_readonlyLEX is set. The two filled buttons also require
        ' attUseSchema.
        btn_trv_reload.Enabled = switch
        btn_trv_recache.Enabled = switch
        btn_trv_search.Enabled = switch
        btn_lst_reload.Enabled = switch
        ' AndAlso short-circuits, so Parent is read only when SelectedNode exists. A selected root
        ' node has no Parent, so the button stays disabled even when switch is True.
        btn_lst_up.Enabled = If(switch = True AndAlso Not IsNothing(trv.SelectedNode) AndAlso Not IsNothing(trv.SelectedNode.Parent), True, False)
        btn_lst_deeptree.Enabled = switch
        btn_lst_friendly.Enabled = switch
        btn_lst_novdns.Enabled = switch
        btn_lst_filter.Enabled = switch
        ' The nested If yields False when switch is off and otherwise the inverse of
        ' G_readonlyLEX; the same pattern is repeated for each write button below.
        btn_lst_create.Enabled = If(switch = False, False, If(G_readonlyLEX = True, False, True))
        btn_lst_delete.Enabled = If(switch = False, False, If(G_readonlyLEX = True, False, True))
        btn_att_reload_r.Enabled = switch
        btn_att_reload_d.Enabled = switch
        btn_att_multi_r.Enabled = switch
        btn_att_multi_d.Enabled = switch
        btn_att_addatt_d.Enabled = If(switch = False, False, If(G_readonlyLEX = True, False, True))
        btn_att_addatt_r.Enabled = If(switch = False, False, If(G_readonlyLEX = True, False, True))
        btn_att_add_d.Enabled = If(switch = False, False, If(G_readonlyLEX = True, False, True))
        btn_att_add_r.Enabled = If(switch = False, False, If(G_readonlyLEX = True, False, True))
        btn_att_remove_d.Enabled = If(switch = False, False, If(G_readonlyLEX = True, False, True))
        btn_att_remove_r.Enabled = If(switch = False, False, If(G_readonlyLEX = True, False, True))
        btn_att_filter_d.Enabled = switch
        btn_att_filter_r.Enabled = switch
        btn_lst_hex.Enabled = switch
        btn_goto.Enabled = switch
        cmb_adr.Enabled = switch
        ' On Booleans, And is a logical AND that evaluates both sides; the result is True only
        ' when switch and attUseSchema are both True.
        btn_att_filled_d.Enabled = switch And attUseSchema
        btn_att_filled_r.Enabled = switch And attUseSchema
    End Sub
    
#Region "timer_ro_buttons_Tick(Object, EventArgs)"
    ''' <summary>
    ''' periodically checks readonly flag & en/dis buttons accordingly; indicates ReadOnly-Status
    ''' </summary>
    Private Sub timer_ro_buttons_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timer_ro_buttons.Tick
        ' Static locals keep their values between ticks. oldROState starts False, so while
        ' G_readonlyLEX stays False the block below is skipped until the flag first changes.
        Static oldROState As Boolean 'remembers the last readonlystate
        Static stateIsRed As Boolean 'remembers blink state of the readonly status
        Static blinkIsRed As Boolean 'remembers blink state of the filter status
        Dim attMulti As Boolean = False
        ' The button states and tooltip texts below are recomputed only when G_readonlyLEX differs
        ' from the state applied last time, not on every tick.
        If oldROState <> G_readonlyLEX Then
            '========
            'en/dis-able corresponding buttons
            'LST
            If attShowTrvItem = True Then
                'ADD             Not readonly and a tree node is selected
                btn_lst_create.Enabled = If(Not IsNothing(trv.SelectedNode) AndAlso G_readonlyLEX = False AndAlso disconnected = False, True, False)
                'DEL             Not readonly and a tree node is selected
                btn_lst_delete.Enabled = If(Not IsNothing(trv.SelectedNode) AndAlso G_readonlyLEX = False AndAlso disconnected = False, True, False)
            Else
                'ADD             Not readonly
                btn_lst_create.Enabled = If(G_readonlyLEX = False AndAlso disconnected = False, True, False)
                'DEL             Not readonly and at least 1 entry selected
                btn_lst_delete.Enabled = If(lst.SelectedIndices.Count > 0 AndAlso G_readonlyLEX = False AndAlso disconnected = False, True, False)
            End If
            'ADD             Not readonly
            btn_att_addatt_d.Enabled = If(G_readonlyLEX = False AndAlso disconnected = False, True, False)
            'check whether a selected attribute may be removed
            For i As Integer = 0 To att.SelectedItems.Count - 1
                ' attMulti becomes True at the first selected row whose Tag has neither bit of
                ' mask 1280 set, and the remove buttons need at least one such row. The
                ' add-to-array buttons need exactly one selected row with Tag bits 512 and 64
                ' clear and, when a schema is loaded, isSingle returning False for that row's
                ' text.
                If (att.SelectedItems(i).Tag And 1280) = 0 Then
                    attMulti = True
                    Exit For
                End If
            Next
            'ADD to array    Not readonly and only 1 row selected
            btn_att_add_d.Enabled = If(Not disconnected AndAlso Not G_readonlyLEX AndAlso att.SelectedItems.Count = 1 AndAlso (att.SelectedItems(0).Tag And 512) = 0, If(gotSchema AndAlso isSingle(schIdx, att.SelectedItems(0).Text), False, If((att.SelectedItems(0).Tag And 64) = 0, True, False)), False)
            'DEL             Not readonly and at least 1 removable row selected
            btn_att_remove_d.Enabled = If(att.SelectedItems.Count = 0 OrElse Not attMulti OrElse G_readonlyLEX OrElse disconnected, False, True)
            'ADD/'                                                                                   same as above
            btn_att_addatt_r.Enabled = btn_att_addatt_d.Enabled
            'ADD/'                                                                                   same as above
            btn_att_add_r.Enabled = btn_att_add_d.Enabled
            'DEL/'                                                                                   same as above
            btn_att_remove_r.Enabled = btn_att_remove_d.Enabled
            'explain why buttons are disabled - tooltip
            btn_lst_create.Text = "Create new object" & IIf(G_readonlyLEX = True, " - Disabled due to ReadOnly mode", "")
            ' The readonly suffix is appended only in readonly mode. Each _r button copies its
            ' text from the matching _d button, just as it copied the enabled state above.
            btn_lst_delete.Text = "Delete object" & IIf(G_readonlyLEX = True, " - Disabled due to ReadOnly mode", "")
            btn_att_addatt_d.Text = "Add new attribute" & IIf(G_readonlyLEX = True, " - Disabled due to ReadOnly mode", "")
            btn_att_add_d.Text = "Add attribute element to array" & IIf(G_readonlyLEX = True, " - Disabled due to ReadOnly mode", "")
            btn_att_remove_d.Text = "Remove attribute" & IIf(G_readonlyLEX = True, " - Disabled due to ReadOnly mode", "")
            btn_att_addatt_r.Text = btn_att_addatt_d.Text
            btn_att_add_r.Text = btn_att_add_d.Text
            btn_att_remove_r.Text = btn_att_remove_d.Text
            '==========
            'indicate readonly status
            If G_readOnlyIndicate = True Then
                ' The label reads "ReadOnly Mode" on green in readonly mode and "Write Mode" on
                ' red in write mode, with white text in both cases.
                lbl_ro_status.Text = IIf(G_readonlyLEX = True, "ReadOnly Mode", "Write Mode")
                lbl_ro_status.BackColor = IIf(G_readonlyLEX = True, Color.Green, Color.Red)
                lbl_ro_status.ForeColor = Color.White
            End If
            ' The applied state is stored only after all updates, so the next tick compares
            ' against what is actually shown.
            oldROState = G_readonlyLEX
        End If
        ' The label is visible only while connected, with the indicator option on and outside
        ' select mode. In write mode it alternates each tick between a red background and an
        ' inactive-caption background with red text. In readonly mode it keeps the colors set
        ' above and stateIsRed does not toggle.
        If disconnected = False AndAlso G_readOnlyIndicate = True AndAlso selectMode = False Then
            lbl_ro_status.Visible = True
            If G_readonlyLEX = False Then '=write mode
                If stateIsRed = True Then
                    lbl_ro_status.BackColor = Color.Red
                    lbl_ro_status.ForeColor = Color.White
                Else
                    lbl_ro_status.BackColor = SystemColors.GradientInactiveCaption
                    lbl_ro_status.ForeColor = Color.Red
                End If
                stateIsRed = Not stateIsRed
            End If
        Else
            lbl_ro_status.Visible = False
        End If
        ' The list filter button alternates between its bold and normal icon only while
        ' ldapFilterPure differs from "(objectClass=*)". The attribute filter buttons alternate
        ' while ldapAttrFilterMode is nonzero. blinkIsRed toggles on every tick in this branch,
        ' whether or not any filter is set.
        If disconnected = False AndAlso G_filterBlink = True Then
            'indicate filterapplication:
            'lstFilter
            If Not ldapFilterPure = "(objectClass=*)" Then
                '    filter is set
                If blinkIsRed = True Then
                    btn_lst_filter.Image = My.Resources.Resources.Cmd_FilterBold
                Else
                    btn_lst_filter.Image = My.Resources.Resources.Cmd_Filter
                End If
            End If
            'attFilter
            If ldapConInfo.ldapAttrFilterMode <> 0 Then
                '    filtermode is set to multi- or manualmode
                If blinkIsRed = True Then
                    btn_att_filter_d.Image = My.Resources.Resources.Cmd_FilterBold
                    btn_att_filter_r.Image = My.Resources.Resources.Cmd_FilterBold
                Else
                    btn_att_filter_d.Image = My.Resources.Resources.Cmd_Filter
                    btn_att_filter_r.Image = My.Resources.Resources.Cmd_Filter
                End If
            End If
            blinkIsRed = Not blinkIsRed
        End If
    End Sub
    
#End Region

#Region "Explode/Stoerrecken treeView/listView"
    ''' <summary>
    ''' explodes Treeview
    ''' </summary>
    Private Sub explode_trv()
        ' The tree is re-enabled together with the pane, and lex_Resize runs before trv_exploded
        ' is set. Both explode buttons mirror the new state, the right one is hidden, and
        ' btn_left's arrow points right.
        pnl_left.Panel1Collapsed = False
        trv.Enabled = True
        lex_Resize(Nothing, Nothing)
        trv_exploded = True
        btn_trv_explode_l.Checked = trv_exploded
        btn_trv_explode_r.Checked = trv_exploded
        btn_trv_explode_r.Visible = False
        btn_left.Image = My.Resources.Arrow_Right
        mnu_view_trv.Checked = True
    End Sub
    
    ''' <summary>
    ''' implodes treeview
    ''' </summary>
    Private Sub collapse_trv()
        ' The tree is disabled while its pane is collapsed. The right-hand explode button
        ' reappears except in search-result mode, and btn_left's arrow points left.
        pnl_left.Panel1Collapsed = True
        trv.Enabled = False
        lex_Resize(Nothing, Nothing)
        trv_exploded = False
        btn_trv_explode_l.Checked = trv_exploded
        btn_trv_explode_r.Checked = trv_exploded
        If searchResultMode = False Then btn_trv_explode_r.Visible = True
        btn_left.Image = My.Resources.Arrow_Left
        mnu_view_trv.Checked = False
    End Sub
    
    ''' <summary>
    ''' explodes attview
    ''' </summary>
    Private Sub explode_att()
        If att_bottom = True Then
            ' In bottom mode the splitter is pulled up when it leaves the lower panel too little
            ' room. Example with all three bars on and a client height of 600: a distance above
            ' 600 - 150 = 450 is reset to 600 - 170 = 430.
            If pnl_horizontal.SplitterDistance > ClientSize.Height - 120 - IIf(adressBar, 10, 0) - IIf(toolBar, 10, 0) - IIf(statusBar, 10, 0) Then
                pnl_horizontal.SplitterDistance = ClientSize.Height - 140 - IIf(adressBar, 10, 0) - IIf(toolBar, 10, 0) - IIf(statusBar, 10, 0)
            End If
            ' temp becomes the absolute width of the list button bar's first column, and column 1
            ' takes the remaining 100 percent while the _d attribute buttons are visible.
            Dim temp As Integer = mySplitterRight + 4
            pnl_horizontal.Panel2.Controls.Add(att)
            pnl_horizontal.Panel2Collapsed = False
            btn_down.Image = My.Resources.Arrow_Up
            ' A new Hook with subClass on is created for att's handle each time the view is
            ' exploded, replacing the previous att_hook reference.
            att_hook = New Hook(att.Handle)
            att_hook.subClass = True
            btn_att_explode_d.Visible = True
            btn_att_reload_d.Visible = True
            btn_att_multi_d.Visible = True
            btn_att_filled_d.Visible = True
            pnl_lst_buttons.ColumnStyles(0) = New ColumnStyle(SizeType.Absolute, temp)
            pnl_lst_buttons.ColumnStyles(1) = New ColumnStyle(SizeType.Percent, 100)
        Else
            ' Side mode: att is removed and re-added to pnl_att's att row (row 2 with the toolbar,
            ' 1 without), and pnl_att is placed into pnl_right.Panel2. The _d buttons are hidden
            ' and column 1 of the list button bar shrinks to 0 percent.
            pnl_att.Controls.Remove(att)
            pnl_att.Controls.Add(att, 0, IIf(toolBar = True, 2, 1))
            pnl_right.Panel2.Controls.Add(pnl_att)
            pnl_right.Panel2Collapsed = False
            att.Enabled = True
            btn_right.Image = My.Resources.Arrow_Left
            att_hook = New Hook(att.Handle)
            att_hook.subClass = True
            btn_att_explode_d.Visible = False
            btn_att_reload_d.Visible = False
            btn_att_multi_d.Visible = False
            btn_att_filled_d.Visible = False
            pnl_lst_buttons.ColumnStyles(0) = New ColumnStyle(SizeType.Percent, 100)
            pnl_lst_buttons.ColumnStyles(1) = New ColumnStyle(SizeType.Percent, 0)
        End If
        ' After the layout pass, the view is filled through kick_att. With attShowTrvItem set, it
        ' uses the selected tree node, except in search-result mode. Otherwise it uses the list
        ' item, but only when exactly one is selected; with none or several, nothing is loaded.
        lex_Resize(Nothing, Nothing)
        att_exploded = True
        btn_lst_explode.Checked = att_exploded
        mnu_view_att.Checked = True
        If attShowTrvItem = True Then
            'resolve each tree item
            If Not IsNothing(trv.SelectedNode) And searchResultMode = False Then
                kick_att(Nothing, att, trv.SelectedNode.Tag, trv.SelectedNode.ToolTipText, False)
            End If
        Else
            'resolve each object
            If lst.SelectedIndices.Count = 1 Then
                kick_att(Nothing, att, lst.Items(lst.SelectedIndices(0)).Tag, lst.Items(lst.SelectedIndices(0)).ToolTipText, False)
            End If
        End If
    End Sub
    
    ''' <summary>
    ''' implodes attview
    ''' </summary>
    Private Sub collapse_att()
        ' The focus leaves att before it is taken off its parent (Mono throws otherwise).
        lst.Focus()
        ' Bottom mode returns att to pnl_att at the fixed row 2, whatever toolBar is. Side mode
        ' detaches the whole pnl_att from pnl_right.Panel2 and leaves att inside it.
        If att_bottom = True Then 'splittercontainer
            pnl_horizontal.Panel2.Controls.Remove(att)
            pnl_horizontal.Panel2Collapsed = True
            pnl_att.Controls.Add(att, 0, 2)
            btn_down.Image = My.Resources.Arrow_Down
        Else 'panel
            pnl_right.Panel2.Controls.Remove(pnl_att)
            pnl_right.Panel2Collapsed = True
            btn_right.Image = My.Resources.Arrow_Right
        End If
        ' In both modes the _d attribute buttons are hidden and the list button bar's first column
        ' takes the full width again.
        btn_att_explode_d.Visible = False
        btn_att_reload_d.Visible = False
        btn_att_multi_d.Visible = False
        btn_att_filled_d.Visible = False
        pnl_lst_buttons.ColumnStyles(0) = New ColumnStyle(SizeType.Percent, 100)
        pnl_lst_buttons.ColumnStyles(1) = New ColumnStyle(SizeType.Percent, 0)
        lex_Resize(Nothing, Nothing)
        att_exploded = False
        btn_lst_explode.Checked = att_exploded
        mnu_view_att.Checked = False
        ' Focus returns to whichever pane drives the attribute view. The collapsed att is off the
        ' form and cannot take the focus (Mono would give it the focus all the same).
        If attShowTrvItem = True Then trv.Focus() Else If att.FindForm() IsNot Nothing Then att.Focus()
    End Sub
#End Region

#Region "Activate/Move/Resize"
    ''' <summary>
    ''' orders the childform on top of everything when translocated (in windowmanager)
    ''' </summary>
    Private Sub lex_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        'this is to bring an possibly shown dlg to top when this is clicked
        'if 1 mod / 1 other search window is open then bring it to top
        If Enabled = False AndAlso Not IsNothing(childDlg) Then
            ' Only while this form is disabled and childDlg exists: setting childDlg.TopMost to
            ' True and then False raises the dialog above other windows without leaving it pinned
            ' on top, and it is then given the focus.
            TopMost = False
            childDlg.TopMost = True
            childDlg.TopMost = False
            childDlg.Focus()
        End If
    End Sub
    
    ''' <summary>
    ''' Geometry is stored only in the Normal window state, so moves while maximized or minimized
    ''' keep the last normal values. Search-result windows write the G_search fields; other windows
    ''' write the normal fields unless in select mode.
    ''' </summary>
    Private Sub lex_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Move
        If searchResultMode = True Then
            If Me.WindowState = FormWindowState.Normal Then
                G_searchX = Me.Location.X
                G_searchY = Me.Location.Y
                G_searchWidth = Me.Width
                G_searchHeight = Me.Height
            End If
        Else
            If selectMode = False Then 'only remember and save if mod is the one true instance
                If Me.WindowState = FormWindowState.Normal Then
                    normalX = Me.Location.X
                    normalY = Me.Location.Y
                    normalWidth = Me.Width
                    normalHeight = Me.Height
                End If
            End If
        End If
    End Sub
    
    ''' <summary>
    ''' In search-result mode, G_searchMax records whether the window is maximized, and the width
    ''' and height are saved only in the Normal state.
    ''' </summary>
    Private Sub lex_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        If searchResultMode = True Then
            If Me.WindowState = FormWindowState.Normal Then
                G_searchMax = False
                G_searchWidth = Me.Width
                G_searchHeight = Me.Height
            ElseIf Me.WindowState = FormWindowState.Maximized Then
                G_searchMax = True
            Else
                G_searchMax = False
            End If
        End If
        ' The layout is skipped while minimized; the search-result state above is still recorded.
        If Me.WindowState = FormWindowState.Minimized Then Exit Sub
        ' Each visible toolbar or address bar adds 25 px to the height above the panes.
        Dim barsHeight As Integer = IIf(toolBar = True, 25, 0) + IIf(adressBar = True, 25, 0)
        ' Example: height 700 with toolbar and address bar (barsHeight 50) and status bar gives (700 - 50
        ' - 24) / 5 = 125.2, stored as 125.
        Dim sideButtonHeight As Integer = (Me.Height - barsHeight - IIf(statusBar, 24, 0)) / 5
        ' CInt rounds half to even; for example, a form width of 900 gives 100.
        Dim width As Integer = CInt(Me.Width / 9)
        ' With the numbers above (height 700, side button 125, bars 50), top = CInt(50 + 287.5) =
        ' CInt(337.5) = 338, because rounding goes to the even value.
        Dim top As Integer = CInt(barsHeight + (Me.Height - sideButtonHeight) / 2)
        Dim left As Integer = CInt((Me.Width - width) / 2)
        btn_left.Height = sideButtonHeight
        btn_right.Height = sideButtonHeight
        btn_down.Width = width
        btn_left.Location = New Point(-2, top)
        ' btn_right sits 22 px plus the sizing border in from the right edge. btn_down sits a
        ' further 24 px above that distance from the bottom edge.
        btn_right.Location = New Point(Me.Width - 22 - System.Windows.Forms.SystemInformation.SizingBorderWidth, top)
        btn_down.Location = New Point(left, Me.Height - 22 - System.Windows.Forms.SystemInformation.SizingBorderWidth - 24)
        ' The address combo and its drop-down are the form width minus 73 px in search-result mode
        ' and minus 180 px otherwise.
        cmb_adr.Width = Me.Width - IIf(searchResultMode = True, 73, 180)
        cmb_adr.DropDownWidth = Me.Width - IIf(searchResultMode = True, 73, 180)
        ' While an in-place edit is active, the edit box is re-placed over the first selected
        ' attribute row, so at least one row must be selected then.
        If inPlaceEdit = True Then place_edit_box_lex(Me, att.SelectedItems(0))
        ' This stores the normal fields in every mode, without lex_Move's check for search-result
        ' and select mode.
        If Me.WindowState = FormWindowState.Normal Then
            Me.normalX = Me.Location.X
            Me.normalY = Me.Location.Y
            Me.normalWidth = Me.Width
            Me.normalHeight = Me.Height
        End If
    End Sub
#End Region

    ''' <summary>
    ''' shows the left button if the mouse goes to the left edge of the trv
    ''' </summary>
    Private Sub trv_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles trv.MouseMove
        ' Only horizontal movement reacts, and each change stops timer_button. Within 20 px of the
        ' tree's left edge, buttonToShow becomes 0 and the timer is restarted; farther right,
        ' btn_left is hidden at once.
        If e.X <> trvMouseX Then
            trvMouseX = e.X
            timer_button.Stop()
            timer_button.Enabled = False
            If e.X < 20 Then
                buttonToShow = 0
                timer_button.Enabled = True
                timer_button.Start()
            Else
                btn_left.Visible = False
            End If
        End If
    End Sub
End Class
