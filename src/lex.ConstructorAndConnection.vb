' Builds one explorer window and manages its directory connection. The constructor picks one of
' three layouts: a search-result window, a modal-style single-object picker, or a standard window.
' The first window loads global settings, and each later one inherits them from its parent; the
' constructor then applies command-line switches, columns, splitters and the read-only timer.
' connect starts the connection from command-line parameters, a saved profile (asking for a
' password if none is stored) or the connect dialog, and hands off to explore. disconnect saves
' state, clears every view, stops background cache filling and disposes the connections. Option
' Compare Text makes = and Like string comparisons here case-insensitive.
Option Compare Text

Imports System.IO
Imports System.Threading
Imports System.DirectoryServices
Imports System.Runtime.InteropServices
Imports System.DirectoryServices.ActiveDirectory
Imports System.DirectoryServices.Protocols
Imports System.ComponentModel
Imports System.Security.Principal

Partial Public Class lex
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Subclassing hook on the attribute list; it is created from att.Handle near the end of the
    ''' constructor, once the control exists.
    ''' </summary>
    Private WithEvents att_hook As SubClassing.Hook

#Region "Private Constants"

#End Region

#Region "Public Constructor"

    ''' <summary>
    ''' positionParent is used only in select mode, to centre the picker; cliParamsVar is copied
    ''' rather than kept. Any exception aborts the rest of setup and shows one error dialog.
    ''' </summary>
    Public Sub New(ByVal parent As lex, ByVal searchModeVar As Boolean, ByVal selModeVar As Boolean, ByVal positionParent As Form, ByVal cliParamsVar As Hashtable)
        MyBase.New()
        Try
            InitializeComponent()

            ' These styles make the form paint through an off-screen buffer, which reduces flicker
            ' on redraws.
            Me.SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
            Me.SetStyle(ControlStyles.UserPaint, True)
            Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
            Me.SetStyle(ControlStyles.DoubleBuffer, True)

            Me.DialogResult = Windows.Forms.DialogResult.OK

            'init member vars
            Me.parentLex = parent ' specialused for searchresults and better reuse of settings in mdiChild-Windows

            Me.searchResultMode = searchModeVar
            Me.selectMode = selModeVar

            ' G_lexNum counts windows created in this process. Only the first one reads stored
            ' settings and may pick up the auto-logon profile and start object; every later window
            ' copies settings from parentLex instead.
            G_lexNum += 1
            If G_lexNum = 1 Then
                'load global vars (settings)
                '----------------------
                mod_global_settings.load_settings(Me)

                If G_autoLogonLast Then
                    firstProf = G_autoLogonProfile
                    ldapFirstObj = G_autoLogonObj
                End If
            Else
                mod_global_settings.inherit_settings(Me, Me.parentLex)
            End If

            ' Keys a, c or u request a command-line connection. cliRO needs both force and ro, but
            ' G_readonlyLEX follows ro alone. Example: {u, ro} gives cliConnect True, cliForce
            ' False, cliRO False and G_readonlyLEX True. A prof key overrides any auto-logon
            ' profile set above.
            If Not IsNothing(cliParamsVar) AndAlso cliParamsVar.Count > 0 Then
                Me.cliParams = cliParamsVar.Clone()
                Me.cliConnect = (Me.cliParams.ContainsKey("a") OrElse Me.cliParams.ContainsKey("c") OrElse Me.cliParams.ContainsKey("u"))
                Me.cliForce = Me.cliParams.ContainsKey("force")
                Me.cliRO = (Me.cliForce AndAlso Me.cliParams.ContainsKey("ro"))
                G_readonlyLEX = Me.cliParams.ContainsKey("ro")
                If Me.cliParams.ContainsKey("prof") Then Me.firstProf = CStr(Me.cliParams.Item("prof"))
            Else
                ' A Nothing or empty table is replaced by a new empty one, so later ContainsKey
                ' lookups never run on Nothing.
                Me.cliParams = New Hashtable
                Me.cliConnect = False
            End If

            ' Sets the separator that TreeNode.FullPath puts between node texts.
            trv.PathSeparator = " / "

            pnl_horizontal.Panel2Collapsed = True
            pnl_right.Panel2Collapsed = True

            lbl_status1.Text = ""
            lbl_status1.Visible = False
            lbl_status2.Text = ""
            lbl_status2.Visible = False
            lbl_status3.Text = ""
            lbl_status3.Visible = False
            btn_left.Visible = False
            btn_right.Visible = False
            btn_down.Visible = False

            lbl_ro_status.Text = ""
            pic_ssl.Visible = False

            ' Starts with controls in the same state that disconnect leaves them in.
            switch_controls(False)

            ' Without schema use, the five schema-derived attribute columns are removed, leaving
            ' CLM_SIZE at 2 instead of 3.
            CLM_SIZE = IIf(attUseSchema, 3, 2)
            If Not attUseSchema Then
                att.Columns.Remove(column_type)
                att.Columns.Remove(column_single)
                att.Columns.Remove(column_must)
                att.Columns.Remove(column_ro)
                att.Columns.Remove(column_op_idx)
            End If
            copy_mnu_to_btns(Me, 2, ctx_trv_pipe.DropDownItems, G_pipeIcons)
            copy_mnu_to_btns(Me, 2, ctx_lst_pipe.DropDownItems, G_pipeIcons)

            'init start-view
            '-----------------
            If searchResultMode Then
                Me.nextParent = Me.parentLex

                create_specialHeader(True)

                Me.Size = New Size(G_searchWidth, G_searchHeight)
                If G_searchMax Then
                    Me.WindowState = FormWindowState.Maximized
                End If

                Me.StartPosition = FormStartPosition.Manual
                If G_searchX < 0 OrElse G_searchY < 0 Then
                    ' With no stored position, the window is centred on its parent. Example:
                    ' parent at (100,100) sized 800x600 and window 400x300 gives (100+400-200,
                    ' 100+300-150) = (300,250).
                    Me.Location = New Point((Me.parentLex.Location.X + Me.parentLex.Width / 2) - (Me.Width / 2), (Me.parentLex.Location.Y + Me.parentLex.Height / 2) - (Me.Height / 2))

                    If Me.Location.Y < 0 Then Me.Location = New Point(Me.Location.X, 0)
                Else
                    Me.Location = New Point(G_searchX, G_searchY)
                End If

                Me.Text = "Search Result"
                ' Fix truncates, so a client height of 601 puts the splitter at 300.
                Me.mySplitterDown = Fix(Me.ClientSize.Height / 2)

                Me.adressBar = True
                Me.toolBar = True
                Me.statusBar = True

                Me.trv_exploded = False
                Me.att_exploded = False
                Me.outDeepTree = True
                Me.outFriendlyNames = False

                btn_trv_explode_r.Visible = False
                btn_lst_deeptree.Visible = False
                btn_lst_filter.Visible = False
                btn_lst_up.Visible = False
                btn_cancel.Visible = False
                btn_ok.Visible = False

                ' Columns 7 and 8 of the bottom panel hold OK and Cancel in select mode; here they
                ' get zero width.
                Me.pnl_bottom.ColumnStyles(7).Width = 0
                Me.pnl_bottom.ColumnStyles(8).Width = 0
                ' Simple style removes the address drop-down, and the navigation buttons are taken
                ' out of the address menu.
                cmb_adr.DropDownStyle = ComboBoxStyle.Simple
                mnu_adr.Items.Remove(btn_goto)
                mnu_adr.Items.Remove(btn_back_disabled)
                mnu_adr.Items.Remove(btn_fwd_disabled)
                mnu_adr.Items.Remove(btn_back)
                mnu_adr.Items.Remove(btn_fwd)

            ElseIf Me.selectMode Then
                'only select a single object

                Me.nextParent = Me.parentLex

                ' The picker is fixed at 600x450 and shows only the object-type column. It is
                ' centred on positionParent when one is given, otherwise on parentLex.
                ShowInTaskbar = False
                outDeepTree = False

                create_specialHeader(False)

                Me.Height = 450
                Me.Width = 600

                Me.lstAttrColumnsStr = New String() {"~~objectType~~"}
                myColumnsLstFull = C_defaultColumnsLstFull
                myColumnsLstHalf = C_defaultColumnsLstHalf

                Me.mySplitterLeft = C_defaultSplitterLeft
                Me.mySplitterRight = 240

                Me.WindowState = FormWindowState.Normal
                Me.Text = "Select Object"

                Me.StartPosition = FormStartPosition.Manual

                If positionParent Is Nothing Then
                    Me.Location = New Point((Me.parentLex.Location.X + Me.parentLex.Width / 2) - (Me.Width / 2), (Me.parentLex.Location.Y + Me.parentLex.Height / 2) - (Me.Height / 2))
                Else
                    Me.Location = New Point((positionParent.Location.X + positionParent.Width / 2) - (Me.Width / 2), (positionParent.Location.Y + positionParent.Height / 2) - (Me.Height / 2))
                End If

                lbl_ro_status.Visible = False
                btn_ok.Visible = True
                btn_cancel.Visible = True
                ' OK and Cancel are placed into cells 7 and 8 of the bottom panel, row 0.
                pnl_bottom.Controls.Add(btn_ok, 7, 0)
                pnl_bottom.Controls.Add(btn_cancel, 8, 0)

                Me.adressBar = True
                Me.toolBar = True
                Me.statusBar = True
                Me.trv_exploded = True
                Me.att_exploded = False

                btn_trv_search.Visible = False
                btn_lst_explode.Visible = False
                btn_lst_filter_options.Visible = False
                btn_lst_create.Visible = False
                btn_lst_delete.Visible = False
                btn_lst_hex.Visible = False
                btn_lst_fav.Visible = True
                ' Favourites menu items are copied onto the favourites button, which only this
                ' mode shows.
                copy_mnu_to_btns(Me, 1, btn_lst_fav.DropDownItems, Nothing)
            Else
                'standard mode
                Me.nextParent = Me
                outDeepTree = False
                ' A standard window is its own nextParent and hides OK and Cancel, as search mode
                ' does.
                Me.btn_cancel.Visible = False
                Me.btn_ok.Visible = False
                Me.pnl_bottom.ColumnStyles(7).Width = 0
                Me.pnl_bottom.ColumnStyles(8).Width = 0
            End If

            ' This clamp applies to every mode. Example: parent at x=0 with width 400 and window
            ' width 600 gives x = 0+200-300 = -100, which becomes 0.
            If Me.Location.Y < 0 Then Me.Location = New Point(Me.Location.X, 0)
            If Me.Location.X < 0 Then Me.Location = New Point(0, Me.Location.Y)

            ' Columns are created here, before the width arrays are applied to them below.
            fill_StandardListColumns(Me)
            build_initial_lst_columns(Me)

            If trv_exploded Then
                explode_trv()
            Else
                collapse_trv()
            End If

            ' This flag is raised around the constructor's own column and list changes and lowered
            ' right after.
            myColumnsLstChanging = True

            ' A throwaway item measures the Y offset of the first row, which is stored in
            ' lstColumnHeight. This must happen before VirtualMode is switched on, because a
            ' ListView in virtual mode rejects Items.Add.
            lst.Items.Add("")
            lstColumnHeight = lst.Items(0).Bounds.Y
            lst.Items.Clear()
            My.Application.DoEvents()

            ' The size is reset to 0 before VirtualMode is enabled, so no items are requested yet.
            lst.VirtualListSize = 0
            lst.VirtualMode = True

            myColumnsLstChanging = False

            If att_exploded Then
                explode_att()

                myColumnsLstChanging = True
                ' att_bottom selects the Full width arrays and the side-by-side layout selects the
                ' Half arrays. Each array is indexed by column position and must be at least as
                ' long as the column count; otherwise the outer Catch ends setup.
                If att_bottom Then
                    ' erst att
                    For i As Integer = 0 To att.Columns.Count - 1
                        att.Columns(i).Width = myColumnsAttFull(i)
                    Next
                    For i As Integer = 0 To lst.Columns.Count - 1
                        lst.Columns(i).Width = myColumnsLstFull(i)
                    Next
                Else
                    ' zuerst lst
                    For i As Integer = 0 To att.Columns.Count - 1
                        att.Columns(i).Width = myColumnsAttHalf(i)
                    Next
                    For i As Integer = 0 To lst.Columns.Count - 1
                        lst.Columns(i).Width = myColumnsLstHalf(i)
                    Next
                End If
                myColumnsLstChanging = False
            Else
                ' With attributes collapsed, the list takes the full width arrays.
                collapse_att()

                myColumnsLstChanging = True
                For i As Integer = 0 To lst.Columns.Count - 1
                    lst.Columns(i).Width = myColumnsLstFull(i)
                Next
                myColumnsLstChanging = False
            End If

            redraw()

            ' Toolbar buttons and menu items are checked from the same out* fields so both show
            ' one state.
            btn_lst_novdns.Checked = Me.outNovDNs
            mnu_view_lst_shownovdns.Checked = Me.outNovDNs

            btn_lst_friendly.Checked = Me.outFriendlyNames
            mnu_view_lst_friendly.Checked = Me.outFriendlyNames

            btn_lst_deeptree.Checked = Me.outDeepTree
            mnu_view_lst_deeptree.Checked = Me.outDeepTree

            btn_lst_hex.Checked = Me.outHex
            mnu_view_lst_hexout.Checked = Me.outHex
            mnu_view_att_hexout.Checked = Me.outHex
            btn_att_multi_r.Checked = Me.outMulti
            btn_att_multi_d.Checked = Me.outMulti
            mnu_view_att_multi.Checked = Me.outMulti

            ' The filled-only toggles can be used only when schema information is used.
            btn_att_filled_d.Enabled = attUseSchema
            btn_att_filled_r.Enabled = attUseSchema
            btn_att_filled_d.Checked = Me.outFilled
            btn_att_filled_r.Checked = Me.outFilled
            mnu_view_att_filled.Checked = Me.outFilled

            btn_att_explode_r.Checked = Not Me.att_bottom
            btn_att_explode_d.Checked = Not Me.att_bottom

            timer_ro_buttons.Enabled = True
            ' Setting oldROState to the opposite of G_readonlyLEX makes the two differ when the
            ' timer first runs.
            oldROState = Not G_readonlyLEX
            stateIsRed = True
            timer_ro_buttons.Start()

            ' Only standard windows show themselves here; search and select windows stay hidden
            ' for the caller to show.
            If Not Me.selectMode AndAlso Not Me.searchResultMode Then Me.Visible = True

            Try 'to stop an exception error on startup
                ' SplitterDistance throws when a value falls outside the panel's limits; the empty
                ' Catch keeps startup going with the current distances.
                pnl_left.SplitterDistance = mySplitterLeft
                pnl_right.SplitterDistance = mySplitterRight
                pnl_horizontal.SplitterDistance = mySplitterDown
            Catch
            End Try

            My.Application.DoEvents()
            Me.firstPaint = False
            Me.Cursor = Cursors.Default
            ' att.Handle creates the control's window if it doesn't exist yet, so the hook always
            ' gets a valid handle.
            Me.att_hook = New SubClassing.Hook(att.Handle)
            att_hook.subClass = True

            ' The read-only notice appears only for the first window, when notices are enabled,
            ' the process is read-only and G_appCounter is above 1.
            If G_lexNum = 1 AndAlso G_readOnlyInform AndAlso G_readonlyLEX AndAlso G_appCounter > 1 Then
                Dim myForm As New dlg_msgbox_ro(Me)
                myForm.Visible = True
            End If

            If Not Me.searchResultMode AndAlso Not Me.selectMode Then
                ' The trial splash is attached only to standard windows.
                If C_trial Then
                    splash_license.parentLex = Me
                    splash_license.Visible = True
                End If
            End If

        Catch expE As Exception
            ' Errors are not reported while shutting down; Err holds the number and text of the
            ' caught exception.
            If Not isOnShutDown Then
                Dim sErr As String = "[" & Err.Number & "] " & Trim(Err.Description)
                Dim myForm As New dlg_msgbox("Initialization Error", "Could not init LEX" & vbNewLine & vbNewLine & "Error message:", sErr & vbNewLine & "LEX: load()", MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, False, True, Me, 400, 185, 45)
                myForm.ShowDialog()
            End If
        End Try
    End Sub

#End Region

#Region "Connect / Disconnect"

    ''' <summary>
    ''' Each call takes one of three paths: a one-time command-line connection, the connect dialog
    ''' when no profile is pending, or a silent profile load that may ask for a password.
    ''' </summary>
    Public Sub connect()
        ' it is kind of a bad workaround to check if the pass is set
        ' the better way would be to enter a while - loop and ask
        ' for the counter-plaintext until pass is set or the user 
        ' clicks cancel
        ' but this is really bad Windows-Behaviour!
        ' therefore this workaround goes through the first steps of
        ' connecting until the pass is asked. this is done in this
        ' method. when the pass was entered, a new call for connect
        ' comes and checks if the pass is set!
        ' otherwise the dialog for pass is opened again and again 
        ' until the pass is set

        Try
            If Me.cliConnect Then
                ' The flag is cleared first, so the command-line connection is tried only once. A
                ' failure with force closes the window.
                Me.cliConnect = False

                If Me.create_cli_connection() Then
                    explore(ldapConInfo, ldapFilterPure, ldapLinkedAttrHandling)
                Else
                    If Me.cliForce Then Me.Close()
                End If
            Else
                If firstProf = "" Then
                    ' The connect dialog is shown modeless, and connect returns without exploring.
                    Dim connectScreen As New dlg_connect(Me)
                    connectScreen.Visible = True
                Else
                    ' If the profile fails to load, nothing else happens and firstProf stays set.
                    If load_silent_profile(firstProf) Then
                        currentProf = firstProf

                        If passSet Then
                            ' then show tree
                            firstProf = ""
                            explore(ldapConInfo, ldapFilterPure, ldapLinkedAttrHandling)
                        Else
                            ' show pass-dlg
                            Dim myForm As New dlg_pass(Me, True, ldapConInfo.ldapUser)
                            ' Cancel leaves firstProf and passSet unchanged and skips explore.
                            If myForm.ShowDialog = Windows.Forms.DialogResult.OK Then
                                ldapConInfo.ldapPass = myForm.pass
                                firstProf = ""
                                passSet = True
                                explore(ldapConInfo, ldapFilterPure, ldapLinkedAttrHandling)
                            End If
                        End If
                    End If
                End If
            End If
        Catch expE As Exception

            If Not isOnShutDown Then
                Dim sErr As String = "[" & Err.Number & "] " & Trim(Err.Description)
                Dim myForm As New dlg_msgbox("Internal Error", "Could not create a valid connection." & vbNewLine & vbNewLine & "Error message:", sErr & vbNewLine & "LEX: connect()", MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, False, True, Me, 400, 185, 45)
                myForm.ShowDialog()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Each step is undone in a fixed order, and any exception is swallowed silently, so disconnect
    ''' never reports failures.
    ''' </summary>
    Public Sub disconnect(Optional ByVal saveClmWidths As Boolean = True)
        Try
            'save treeview-nodes
            '-----------------------
            If Not searchResultMode AndAlso Not selectMode AndAlso Me.cacheFile.Length > 0 AndAlso Me.trv.Nodes IsNot Nothing AndAlso Me.trv.Nodes.Count > 0 Then save_treeview_data(trv, cacheFile)
            'save column-widths
            '--------------------
            If saveClmWidths Then save_column_widths(Me)

            ' Only standard windows reset their title; search and select windows keep theirs.
            If Not searchResultMode And Not selectMode Then Me.Text = "LEX - The LDAP Explorer"
            lbl_trv.Text = "Directory Tree"
            lbl_lst.Text = "Objects"
            lbl_att.Text = "Attributes"


            cmb_adr.Text = ""

            trv.Nodes.Clear()

            ' The virtual size goes to 0 before any items are cleared, and the list's row cache is
            ' emptied too.
            lst.VirtualListSize = 0
            If lst.Items.Count > 0 Then lst.Items.Clear()
            lstCache.Clear()

            att.Items.Clear()

            lbl_status1.Text = ""
            lbl_status2.Text = ""
            lbl_status3.Text = ""

            pgb_status1.Value = 0
            pgb_status1.Visible = False
            pgb_status2.Value = 0
            pgb_status2.Visible = False

            ' The SSL icon is taken out of the bottom panel, hidden and its tooltip emptied.
            If pnl_bottom.Controls.Contains(pic_ssl) Then
                pnl_bottom.Controls.Remove(pic_ssl)
            End If
            pic_ssl.Visible = False
            tt_ssl.SetToolTip(pic_ssl, "")

            My.Application.DoEvents()

            ' The high-water counters and the cancel flag change before the cache thread is
            ' stopped and the connections are disposed.
            lstHighWater += 1
            attHighWater += 1
            dirTypeWorkerCancel = True

            If Not IsNothing(th_fill_cache) Then
                ' While isOnCache stays True, the loop marks the cache thread canceled every 50 ms
                ' and pumps window messages. It has no time limit.
                Do While isOnCache = True
                    th_fill_cache.canceled = True
                    Thread.Sleep(50)
                    My.Application.DoEvents()
                Loop
            End If

            Try
                ' Errors from disposing either connection are ignored, so the state reset below
                ' always runs.
                If Not IsNothing(ldapCon) Then ldapCon.Dispose()
                If Not IsNothing(adGCCon) Then adGCCon.Dispose()

                adGCCon = Nothing
            Catch
            End Try

            ' The global catalog name, current attribute object, cache flag and linked-attribute
            ' handling are reset for the next connection.
            adGC = ""

            attObj = ""
            isFullyCached = False
            ldapLinkedAttrHandling = False

            ' disconnected is set only after the views are cleared and the connections are
            ' disposed.
            disconnected = True

            switch_controls(False)
        Catch expE As Exception
        End Try
    End Sub

#End Region


    End Class
