' Keeps two nested menus of each lex window, the favorites (mode 1) and the pipe scripts (mode 2),
' in step with HKEY_CURRENT_USER, with the other open lex windows and with tree views used to edit
' them. Every item carries a five-slot Tag array: slot 0 is "MNU" for a folder or otherwise the
' entry's first field, slot 3 is its image index, and slots 1, 2 and 4 hold the remaining data;
' the load, write, copy, tree, sort and delete routines all walk that shape recursively.
' load_all_mnus builds a menu from the registry, write_all_mnus replaces the stored tree with the
' menu as it stands, and transfer_all_menus rebuilds the same menu in every other open window. The
' favorites menu begins with four fixed items, so its top-level copy, delete, sort, write and tree
' walks start at index 4, while the pipe walks start at 0. Under Option Compare Text every string
' comparison here, including the "MNU" tests and label matches, ignores case.
Option Compare Text

Imports Microsoft.Win32

''' <summary>
''' Holds no fields of its own; the state it works on lives in the lex forms' menus, the registry,
''' G_pipeIcons and lexv.G_favExist.
''' </summary>
Module mod_mnu

    ''' <summary>
    ''' Rebuilds the favorites (mode 1) or pipe (mode 2) menus of every open lex window other than
    ''' parentLex from parentLex's menu, so all windows show the same tree after one changed it.
    ''' Each target collection is emptied by delete_all_mnus and refilled with new items taking Text
    ''' and Tag from the source; only the reference to the Tag array is assigned, so source and copy
    ''' share one array. Images come from img, which defaults to parentLex.img_lst.
    ''' </summary>
    Public Sub transfer_all_menus(ByVal parentLex As lex, _
                                  ByVal mode As Integer, _
                                  Optional ByVal img As ImageList = Nothing)
        Dim i As Integer
        Dim newItem As ToolStripMenuItem = Nothing
        Dim newParentItem As ToolStripMenuItem = Nothing
        Dim ParentItem As Object = Nothing
        ' One window's menu may be mirrored into several collections; mode 2 fills three, the
        ' Tools pipe menu and the two pipe context menus.
        Dim destDropDownItems() As ToolStripItemCollection = {}
        Dim destDropDownItem As ToolStripItemCollection
        Dim currentForm As Form
        Dim currentLex As lex
        Dim sourceParentItem As ToolStripMenuItem = Nothing
        Dim sourceIndxStrt As Integer

        If IsNothing(img) Then
            img = parentLex.img_lst
        End If

        ' Only forms still listed in My.Application.OpenForms are touched; parentLex is passed
        ' over because it is the source.
        For Each currentForm In My.Application.OpenForms
            If TypeOf currentForm Is lex AndAlso Not currentForm.Equals(parentLex) Then
                currentLex = CType(currentForm, lex)
                Select Case mode
                    Case 1
                        ' Mode 1 has a single destination, the other window's favorites menu.
                        sourceParentItem = parentLex.mnu_fav
                        ReDim destDropDownItems(0)
                        destDropDownItems(0) = currentLex.mnu_fav.DropDownItems
                        ' Skips the four fixed items at the top of the favorites menu. A window opened
                        ' without favorites has no separator yet; it gets one, as parentLex has.
                        sourceIndxStrt = 4
                        If parentLex.mnu_fav.DropDownItems.Contains(parentLex.mnu_fav_sep1) AndAlso _
                           Not destDropDownItems(0).Contains(currentLex.mnu_fav_sep1) Then destDropDownItems(0).Add(currentLex.mnu_fav_sep1)
                    Case 2
                        sourceParentItem = parentLex.mnu_tools_pipefac
                        ' ReDim without Preserve builds a fresh array for each window, so no
                        ' collection from the previous window's pass is refilled.
                        ReDim destDropDownItems(2)
                        destDropDownItems(0) = currentLex.mnu_tools_pipefac.DropDownItems
                        destDropDownItems(1) = currentLex.ctx_trv_pipe.DropDownItems
                        destDropDownItems(2) = currentLex.ctx_lst_pipe.DropDownItems
                        ' Pipe menus have no fixed items, so copying starts at index 0.
                        sourceIndxStrt = 0
                End Select

                ' Each destination is emptied before it is filled, so calling this again never
                ' duplicates items; delete_all_mnus keeps the first four favorites items just as
                ' the loop below skips them in the source.
                For Each destDropDownItem In destDropDownItems
                    delete_all_mnus(currentLex, destDropDownItem, mode)
                    For i = sourceIndxStrt To sourceParentItem.DropDownItems.Count - 1
                        ' ParentItem is typed Object, so Text and Tag are read late-bound; Tag(3)
                        ' must be an index inside img, or Images.Item throws.
                        ParentItem = sourceParentItem.DropDownItems(i)
                        newParentItem = New ToolStripMenuItem
                        newParentItem.Text = ParentItem.Text
                        newParentItem.Tag = ParentItem.Tag
                        newParentItem.Image = img.Images.Item(ParentItem.Tag(3))
                        destDropDownItem.Add(newParentItem)
                        ' Only folders get children and handlers; a click on an item inside a
                        ' folder is handled by that folder's DropDownItemClicked handler.
                        If ParentItem.Tag(0) = "MNU" Then
                            ' The handlers wired here belong to currentLex, the receiving window,
                            ' not to parentLex, so each window handles clicks on its own copy.
                            transfer_mnu_subfolder(currentLex, ParentItem, newParentItem, mode, img)
                            Select Case mode
                                Case 1
                                    AddHandler newParentItem.DropDownOpening, AddressOf currentLex.mnu_fav_DropDownOpening
                                    AddHandler newParentItem.DropDownItemClicked, AddressOf currentLex.mnu_fav_item_Click
                                Case 2
                                    AddHandler newParentItem.DropDownOpening, AddressOf currentLex.mnu_pipe_DropDownOpening
                                    AddHandler newParentItem.DropDownItemClicked, AddressOf currentLex.mnu_pipe_item_Click
                            End Select
                        End If
                    Next i
                Next destDropDownItem
            End If
        Next currentForm

    End Sub

    ''' <summary>
    ''' Recursive part of transfer_all_menus: copies every child of parentItemSource into
    ''' parentItemDest in the same order, descending into folders and wiring destLex's folder
    ''' handlers. There is no start offset here, since fixed items exist only at the top of the
    ''' favorites menu.
    ''' </summary>
    Private Sub transfer_mnu_subfolder(ByVal destLex As lex, _
                                   ByVal parentItemSource As ToolStripMenuItem, _
                                   ByVal parentItemDest As ToolStripMenuItem, _
                                   ByVal mode As Integer, _
                                   ByVal img As ImageList)
        Dim i As Integer
        Dim SourceMenuItem As ToolStripMenuItem = Nothing
        Dim DestMenuItem As ToolStripMenuItem = Nothing

        For i = 0 To parentItemSource.DropDownItems.Count - 1
            ' Items under a folder must be ToolStripMenuItem; the implicit conversion of any other
            ' item type throws.
            SourceMenuItem = parentItemSource.DropDownItems(i)
            DestMenuItem = New ToolStripMenuItem
            DestMenuItem.Text = SourceMenuItem.Text
            DestMenuItem.Tag = SourceMenuItem.Tag
            DestMenuItem.Image = img.Images.Item(SourceMenuItem.Tag(3))
            parentItemDest.DropDownItems.Add(DestMenuItem)
            If SourceMenuItem.Tag(0) = "MNU" Then
                Call transfer_mnu_subfolder(destLex, SourceMenuItem, DestMenuItem, mode, img)
                Select Case mode
                    Case 1
                        AddHandler DestMenuItem.DropDownOpening, AddressOf destLex.mnu_fav_DropDownOpening
                        AddHandler DestMenuItem.DropDownItemClicked, AddressOf destLex.mnu_fav_item_Click
                    Case 2
                        AddHandler DestMenuItem.DropDownOpening, AddressOf destLex.mnu_pipe_DropDownOpening
                        AddHandler DestMenuItem.DropDownItemClicked, AddressOf destLex.mnu_pipe_item_Click
                End Select
            End If
        Next i
    End Sub

    ''' <summary>
    ''' Copies parentLex's own favorites or pipe menu into a caller-supplied collection, with
    ''' parentLex's handlers on every folder. Unlike transfer_all_menus it does not clear
    ''' destDropDownItems first, so the caller must empty it beforehand or the items pile up.
    ''' </summary>
    Public Sub copy_mnu_to_btns(ByVal parentLex As lex, _
                                ByVal mode As Integer, _
                                ByVal destDropDownItems As ToolStripItemCollection, _
                                Optional ByVal img As ImageList = Nothing)
        Dim i As Integer
        Dim NewItem As ToolStripMenuItem = Nothing
        Dim NewParentItem As ToolStripMenuItem = Nothing
        Dim ParentItem As Object = Nothing
        Dim sourceParentItem As ToolStripMenuItem = Nothing
        Dim sourceIndxStrt As Integer

        If IsNothing(img) Then
            img = parentLex.img_lst
        End If

        Select Case mode
            Case 1
                sourceParentItem = parentLex.mnu_fav
                ' Mode 1 skips the four fixed favorites items at the top, as the other top-level
                ' walks do.
                sourceIndxStrt = 4
            Case 2
                sourceParentItem = parentLex.mnu_tools_pipefac
                sourceIndxStrt = 0
        End Select

        For i = sourceIndxStrt To sourceParentItem.DropDownItems.Count - 1
            ParentItem = sourceParentItem.DropDownItems(i)
            NewParentItem = New ToolStripMenuItem
            NewParentItem.Text = ParentItem.Text
            NewParentItem.Tag = ParentItem.Tag
            ' Tag(3) selects the image from img; only the Tag reference is copied, so source and
            ' copy share one array.
            NewParentItem.Image = img.Images.Item(ParentItem.Tag(3))
            destDropDownItems.Add(NewParentItem)
            If ParentItem.Tag(0) = "MNU" Then
                Select Case mode
                    Case 1
                        AddHandler NewParentItem.DropDownOpening, AddressOf parentLex.mnu_fav_DropDownOpening
                        AddHandler NewParentItem.DropDownItemClicked, AddressOf parentLex.mnu_fav_item_Click
                    Case 2
                        AddHandler NewParentItem.DropDownOpening, AddressOf parentLex.mnu_pipe_DropDownOpening
                        AddHandler NewParentItem.DropDownItemClicked, AddressOf parentLex.mnu_pipe_item_Click
                End Select
                copy_mnu_to_btn_sub(parentLex, ParentItem, NewParentItem, mode, img)
            End If
        Next i
    End Sub

    ''' <summary>
    ''' Recursive counterpart of transfer_mnu_subfolder for copy_mnu_to_btns; it differs only in
    ''' wiring parentLex's handlers instead of another window's.
    ''' </summary>
    Private Sub copy_mnu_to_btn_sub(ByVal parentLex As lex, _
                                    ByVal parentItemSource As ToolStripMenuItem, _
                                    ByVal parentItemDest As ToolStripMenuItem, _
                                    ByVal mode As Integer, _
                                    ByVal img As ImageList)
        Dim i As Integer
        Dim SourceMenuItem As ToolStripMenuItem = Nothing
        Dim DestMenuItem As ToolStripMenuItem = Nothing

        For i = 0 To parentItemSource.DropDownItems.Count - 1
            SourceMenuItem = parentItemSource.DropDownItems(i)
            DestMenuItem = New ToolStripMenuItem
            DestMenuItem.Text = SourceMenuItem.Text
            DestMenuItem.Tag = SourceMenuItem.Tag
            DestMenuItem.Image = img.Images.Item(SourceMenuItem.Tag(3))
            parentItemDest.DropDownItems.Add(DestMenuItem)
            If SourceMenuItem.Tag(0) = "MNU" Then
                Select Case mode
                    Case 1
                        AddHandler DestMenuItem.DropDownOpening, AddressOf parentLex.mnu_fav_DropDownOpening
                        AddHandler DestMenuItem.DropDownItemClicked, AddressOf parentLex.mnu_fav_item_Click
                    Case 2
                        AddHandler DestMenuItem.DropDownOpening, AddressOf parentLex.mnu_pipe_DropDownOpening
                        AddHandler DestMenuItem.DropDownItemClicked, AddressOf parentLex.mnu_pipe_item_Click
                End Select
                copy_mnu_to_btn_sub(parentLex, SourceMenuItem, DestMenuItem, mode, img)
            End If
        Next i

    End Sub

    ''' <summary>
    ''' Removes and disposes the top-level items of destDropDownItems from the end down, stopping at
    ''' index 4 in mode 1 to keep the fixed favorites items and at 0 in mode 2. Walking backward
    ''' keeps the indexes still to be visited valid while items disappear. For example, with seven
    ''' items in mode 1, indexes 6, 5 and 4 are removed and 0 to 3 remain.
    ''' </summary>
    Public Sub delete_all_mnus(ByVal parentLex As lex, _
                           ByVal destDropDownItems As ToolStripItemCollection, _
                           ByVal mode As Integer)
        Dim i As Integer
        Dim TempMenuItem As ToolStripMenuItem = Nothing

        Select Case mode
            Case 1
                For i = destDropDownItems.Count - 1 To 4 Step -1
                    ' Every item from the start index on must be a ToolStripMenuItem, since it is
                    ' assigned to one.
                    TempMenuItem = destDropDownItems(i)
                    delete_mnu_subfolders(destDropDownItems, TempMenuItem)
                Next i
            Case 2
                For i = destDropDownItems.Count - 1 To 0 Step -1
                    TempMenuItem = destDropDownItems(i)
                    delete_mnu_subfolders(destDropDownItems, TempMenuItem)
                Next i
        End Select
    End Sub

    ''' <summary>
    ''' Depth first: a folder's children are removed and disposed, each from its own collection,
    ''' before the folder itself, so the whole subtree is torn down. removeItem.Tag must be an
    ''' indexable array, because Tag(0) is read to decide whether to descend.
    ''' </summary>
    Private Sub delete_mnu_subfolders(ByVal parentItems As ToolStripItemCollection, _
                                  ByVal removeItem As ToolStripMenuItem)
        Dim i As Integer
        Dim TempMenuItem As ToolStripMenuItem = Nothing

        If removeItem.Tag(0) = "MNU" Then
            ' The children are walked backward because each recursive call removes its item from
            ' this same collection.
            For i = removeItem.DropDownItems.Count - 1 To 0 Step -1
                TempMenuItem = removeItem.DropDownItems(i)
                delete_mnu_subfolders(removeItem.DropDownItems, TempMenuItem)
            Next
        End If
        parentItems.Remove(CType(removeItem, ToolStripMenuItem))
        removeItem.Dispose()

    End Sub

    ''' <summary>
    ''' Reorders the favorites below the four fixed items: folders first, then leaves, each group in
    ''' the key order of a SortedList keyed by Text, with subfolders sorted recursively. For example
    ''' leaf Alpha, folder Zeta and folder Beta come back as Beta, Zeta, Alpha. Two siblings of the
    ''' same kind with equal Text make SortedList.Add throw. The new order is then written to the
    ''' registry and mirrored into every other open window.
    ''' </summary>
    Public Sub sort_all_favs(ByVal parentLex As lex)
        Dim i As Integer
        Dim ai As ToolStripMenuItem = Nothing
        Dim TempLst As New SortedList
        Dim TempLst2 As New SortedList
        Dim envKey As String

        ' The backward walk means removing each item does not shift the items still to be read.
        For i = parentLex.mnu_fav.DropDownItems.Count - 1 To 4 Step -1
            ai = CType(parentLex.mnu_fav.DropDownItems(i), ToolStripMenuItem)
            If ai.Tag(0) = "MNU" Then
                Call sort_fav_subfolders(ai)
                TempLst.Add(ai.Text, ai)
            Else
                TempLst2.Add(ai.Text, ai)
            End If
            parentLex.mnu_fav.DropDownItems.Remove(CType(ai, ToolStripMenuItem))
        Next

        ' All items from index 4 on were removed above, so re-adding them places the sorted
        ' folders directly after the fixed items.
        For Each envKey In TempLst.Keys
            parentLex.mnu_fav.DropDownItems.Add(TempLst.Item(envKey))
        Next envKey

        For Each envKey In TempLst2.Keys
            parentLex.mnu_fav.DropDownItems.Add(TempLst2.Item(envKey))
        Next envKey

        ' write_all_mnus stores each item's new position as its ItemIdx, so the sorted order
        ' survives the next load.
        Call write_all_mnus(parentLex, 1)
        Call transfer_all_menus(parentLex, 1)
    End Sub

    ''' <summary>
    ''' Applies the same folder-first, key-ordered sort to one folder's children, starting at 0
    ''' because folders have no fixed items. Each subfolder is sorted before it goes into its
    ''' parent's list, so the tree is sorted bottom-up.
    ''' </summary>
    Private Sub sort_fav_subfolders(ByVal parentItem As ToolStripMenuItem)
        Dim i As Integer
        Dim ai As ToolStripMenuItem = Nothing
        Dim TempLst As New SortedList
        Dim TempLst2 As New SortedList
        Dim envKey As String

        For i = parentItem.DropDownItems.Count - 1 To 0 Step -1
            ai = CType(parentItem.DropDownItems(i), ToolStripMenuItem)
            If ai.Tag(0) = "MNU" Then
                Call sort_fav_subfolders(ai)
                TempLst.Add(ai.Text, ai)
            Else
                TempLst2.Add(ai.Text, ai)
            End If
            parentItem.DropDownItems.Remove(CType(ai, ToolStripMenuItem))
        Next

        For Each envKey In TempLst.Keys
            parentItem.DropDownItems.Add(TempLst.Item(envKey))
        Next envKey

        For Each envKey In TempLst2.Keys
            parentItem.DropDownItems.Add(TempLst2.Item(envKey))
        Next envKey

    End Sub

    ''' <summary>
    ''' Fills a window's favorites or pipe menu from HKEY_CURRENT_USER. The root key is created if
    ''' absent, so GetSubKeyNames always has a key to read. Items are appended, so the menu should
    ''' hold only its fixed items when this is called.
    ''' </summary>
    Public Sub load_all_mnus(ByVal parentLex As lex, _
                             ByVal mode As Integer, _
                             Optional ByVal img As ImageList = Nothing)
        Dim keyName() As String
        Dim REGKEY As RegistryKey

        If IsNothing(img) Then
            img = parentLex.img_lst
        End If

        Select Case mode
            Case 1
                REGKEY = Registry.CurrentUser.CreateSubKey("SOFTWARE\CyviTor\LEX\Favorites\")
                keyName = REGKEY.GetSubKeyNames()
                REGKEY.Close()
                ' The favorites separator is added only when at least one favorite is stored;
                ' G_favExist is only ever set True here and is never cleared by this module.
                If keyName.Length > 0 Then
                    parentLex.mnu_fav.DropDownItems.Add(parentLex.mnu_fav_sep1)
                    lexv.G_favExist = True
                Else
                    parentLex.mnu_fav.DropDownItems.Remove(parentLex.mnu_fav_sep1)
                End If
                Call load_mnu_subkey(parentLex, parentLex.mnu_fav, "Favorites\", mode, img)

            Case 2
                ' Here the Pipes key is only ensured to exist; load_mnu_subkey opens it again to
                ' read it.
                REGKEY = Registry.CurrentUser.CreateSubKey("SOFTWARE\CyviTor\LEX\Pipes\")
                REGKEY.Close()
                Call load_mnu_subkey(parentLex, parentLex.mnu_tools_pipefac, "Pipes\", mode, img)

        End Select
    End Sub

    ''' <summary>
    ''' Reads each subkey of keyName as one menu item, orders the items by their stored ItemIdx and
    ''' appends them to parentItem, recursing into the subkeys of those marked as folders. keyName
    ''' ends in a backslash, so a child path is built by appending a name and another backslash.
    ''' Subkey names become item Text, so the key tree mirrors the menu tree.
    ''' </summary>
    Private Sub load_mnu_subkey(ByVal parentLex As lex, _
                            ByVal parentItem As ToolStripMenuItem, _
                            ByVal keyName As String, _
                            ByVal mode As Integer, _
                            ByVal img As ImageList)
        Dim ParentKeyName() As String
        Dim objEnvEn As ToolStripMenuItem = Nothing
        Dim SortLst As New SortedList
        Dim REGKEY As RegistryKey
        Dim hasValue As Boolean
        Dim dn As String = Nothing
        Dim ldapSrv As String = Nothing
        Dim profName As String = Nothing
        Dim namespc As String = ""
        Dim CmdDis As String = ""
        Dim vPath As String = ""
        Dim execParams As String = ""
        Dim wrkingdir As String = ""
        Dim imgidx As Integer
        Dim itmidx As Integer
        Dim parentKey As String

        ' CreateSubKey also opens an existing key; a folder key without children yields an empty
        ' name list and adds nothing.
        REGKEY = Registry.CurrentUser.CreateSubKey("SOFTWARE\CyviTor\LEX\" & keyName)
        ParentKeyName = REGKEY.GetSubKeyNames()
        REGKEY.Close()

        Select Case mode
            Case 1
                ' A favorite lacking any of DN, LDAPServer, ProfileName, ImageIdx or ItemIdx is
                ' skipped; only NameSpace is optional and falls back to an empty string.
                For Each parentKey In ParentKeyName
                    hasValue = True
                    ' And rather than AndAlso runs every lookup even after one has failed; only
                    ' the combined result decides whether the entry is used.
                    hasValue = hasValue And get_reg_str("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\" & keyName & parentKey, "DN", dn)
                    hasValue = hasValue And get_reg_str("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\" & keyName & parentKey, "LDAPServer", ldapSrv)
                    hasValue = hasValue And get_reg_str("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\" & keyName & parentKey, "ProfileName", profName)
                    hasValue = hasValue And get_reg_int("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\" & keyName & parentKey, "ImageIdx", imgidx)
                    hasValue = hasValue And get_reg_int("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\" & keyName & parentKey, "ItemIdx", itmidx)
                    If Not get_reg_str("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\" & keyName & parentKey, "NameSpace", namespc) Then namespc = ""
                    If Not hasValue Then Continue For
                    objEnvEn = New ToolStripMenuItem()
                    objEnvEn.Text = parentKey
                    ' A folder's stored fields are ignored; its Tag is rebuilt with empty slots
                    ' and image 9, whatever ImageIdx says.
                    If dn = "MNU" Then
                        objEnvEn.Tag = New Object() {"MNU", "", "", 9, ""}
                        objEnvEn.Image = img.Images.Item(9)
                    Else
                        objEnvEn.Tag = New Object() {dn, ldapSrv, profName, imgidx, namespc}
                        objEnvEn.Image = img.Images.Item(imgidx)
                    End If
                    ' Keying the SortedList by the integer ItemIdx restores stored order
                    ' regardless of how the registry lists subkeys: ItemIdx 4, 5 and 6 written by
                    ' write_all_mnus come back in that order. Two siblings with the same ItemIdx
                    ' make Add throw.
                    SortLst.Add(itmidx, objEnvEn)
                Next
            Case 2
                ' A pipe entry needs all six values; missing any one skips it.
                For Each parentKey In ParentKeyName
                    hasValue = True
                    hasValue = hasValue And get_reg_str("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\" & keyName & parentKey, "CommandDisplay", CmdDis)
                    hasValue = hasValue And get_reg_str("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\" & keyName & parentKey, "ExexPath", vPath)
                    hasValue = hasValue And get_reg_str("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\" & keyName & parentKey, "ExexParams", execParams)
                    hasValue = hasValue And get_reg_str("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\" & keyName & parentKey, "WorkingDir", wrkingdir)
                    hasValue = hasValue And get_reg_int("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\" & keyName & parentKey, "ImageIdx", imgidx)
                    hasValue = hasValue And get_reg_int("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\" & keyName & parentKey, "ItemIdx", itmidx)

                    If hasValue Then
                        objEnvEn = New ToolStripMenuItem()
                        objEnvEn.Text = parentKey
                        ' Pipe folders use image 0 from img and keep empty data slots.
                        If CmdDis = "MNU" Then
                            objEnvEn.Tag = New Object() {"MNU", "", "", 0, ""}
                            objEnvEn.Image = img.Images.Item(0)
                        Else
                            objEnvEn.Tag = New Object() {CmdDis, vPath, execParams, imgidx, wrkingdir}
                            ' An ImageIdx outside img falls back to image 1, and Tag(3) is
                            ' rewritten to 1 so later copies and writes use the index actually
                            ' shown.
                            If imgidx < img.Images.Count Then
                                objEnvEn.Image = img.Images.Item(imgidx)
                            Else
                                objEnvEn.Image = img.Images.Item(1)
                                objEnvEn.Tag(3) = 1
                            End If
                        End If
                        SortLst.Add(itmidx, objEnvEn)
                    End If
                Next parentKey
        End Select

        ' Items are added before their folder handlers are wired and their children are loaded,
        ' and the child key path is extended with the item's Text.
        For Each itmidx In SortLst.Keys
            objEnvEn = CType(SortLst.Item(itmidx), ToolStripMenuItem)
            parentItem.DropDownItems.Add(objEnvEn)
            If objEnvEn.Tag(0) = "MNU" Then
                Select Case mode
                    Case 1
                        AddHandler objEnvEn.DropDownOpening, AddressOf parentLex.mnu_fav_DropDownOpening
                        AddHandler objEnvEn.DropDownItemClicked, AddressOf parentLex.mnu_fav_item_Click
                    Case 2
                        AddHandler objEnvEn.DropDownOpening, AddressOf parentLex.mnu_pipe_DropDownOpening
                        AddHandler objEnvEn.DropDownItemClicked, AddressOf parentLex.mnu_pipe_item_Click
                End Select
                load_mnu_subkey(parentLex, objEnvEn, keyName & objEnvEn.Text & "\", mode, img)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Replaces the stored tree with the menu as it is now: the whole Favorites or Pipes key is
    ''' deleted and recreated, then every item is written with its position as ItemIdx. Deleting
    ''' first drops keys of items that were renamed or removed. DeleteSubKeyTree throws when the key
    ''' does not exist, so it must already be there, as load_all_mnus ensures.
    ''' </summary>
    Public Sub write_all_mnus(ByVal parentLex As lex, ByVal mode As Integer)
        Dim i As Integer
        Dim TempMenuItem As ToolStripMenuItem = Nothing

        Select Case mode
            Case 1
                Registry.CurrentUser.DeleteSubKeyTree("SOFTWARE\CyviTor\LEX\Favorites\")
                Registry.CurrentUser.CreateSubKey("SOFTWARE\CyviTor\LEX\Favorites\")
                ' Top-level favorites get ItemIdx 4 upward, matching their menu index;
                ' load_mnu_subkey uses these values only for ordering.
                For i = 4 To parentLex.mnu_fav.DropDownItems.Count - 1
                    TempMenuItem = CType(parentLex.mnu_fav.DropDownItems(i), ToolStripMenuItem)
                    Call write_mnu_subfolders(TempMenuItem, "Favorites\" & TempMenuItem.Text, i, mode)
                Next
            Case 2
                Registry.CurrentUser.DeleteSubKeyTree("SOFTWARE\CyviTor\LEX\Pipes\")
                Registry.CurrentUser.CreateSubKey("SOFTWARE\CyviTor\LEX\Pipes\")
                For i = 0 To parentLex.mnu_tools_pipefac.DropDownItems.Count - 1
                    TempMenuItem = CType(parentLex.mnu_tools_pipefac.DropDownItems(i), ToolStripMenuItem)
                    Call write_mnu_subfolders(TempMenuItem, "Pipes\" & TempMenuItem.Text, i, mode)
                Next
        End Select

    End Sub

    ''' <summary>
    ''' Writes one item as a key at RegPath, relative to the program's software key, and recurses
    ''' into a folder's children using each child's Text as the next path segment. A folder stores
    ''' MNU, empty fields and ImageIdx 0; a leaf stores Tag slots 0, 1, 2 and 4 under named values
    ''' and slot 3 as ImageIdx, which load_mnu_subkey reads back. Text is the key name, so a
    ''' backslash in a label adds a nesting level and siblings whose labels differ only in case
    ''' share one key.
    ''' </summary>
    Private Sub write_mnu_subfolders(ByVal parentItem As ToolStripMenuItem, _
                                 ByVal RegPath As String, _
                                 ByVal idx As Integer, _
                                 ByVal mode As Integer)
        Dim i As Integer
        Dim TempMenuItem As ToolStripMenuItem = Nothing

        Registry.CurrentUser.CreateSubKey("SOFTWARE\CyviTor\LEX\" & RegPath)

        Select Case mode
            Case 1
                If parentItem.Tag(0) = "MNU" Then
                    ' Registry.SetValue takes a full path that starts with the hive name.
                    Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\" & RegPath, "DN", "MNU")
                    Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\" & RegPath, "LDAPServer", "")
                    Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\" & RegPath, "ProfileName", "")
                    Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\" & RegPath, "NameSpace", "")
                    ' Folders store ImageIdx 0, but load_mnu_subkey ignores it and gives folders
                    ' their fixed image.
                    Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\" & RegPath, "ImageIdx", 0)
                    Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\" & RegPath, "ItemIdx", idx)
                    For i = 0 To parentItem.DropDownItems.Count - 1
                        TempMenuItem = CType(parentItem.DropDownItems(i), ToolStripMenuItem)
                        ' ItemIdx restarts at 0 within each folder.
                        Call write_mnu_subfolders(TempMenuItem, RegPath & "\" & TempMenuItem.Text, i, mode)
                    Next
                Else
                    ' Tag slots map to DN, LDAPServer, ProfileName, NameSpace and ImageIdx, the
                    ' names load_mnu_subkey reads.
                    Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\" & RegPath, "DN", parentItem.Tag(0))
                    Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\" & RegPath, "LDAPServer", parentItem.Tag(1))
                    Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\" & RegPath, "ProfileName", parentItem.Tag(2))
                    Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\" & RegPath, "NameSpace", parentItem.Tag(4))
                    Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\" & RegPath, "ImageIdx", parentItem.Tag(3))
                    Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\" & RegPath, "ItemIdx", idx)
                End If
            Case 2
                If parentItem.Tag(0) = "MNU" Then
                    Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\" & RegPath, "CommandDisplay", "MNU")
                    Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\" & RegPath, "ExexPath", "")
                    Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\" & RegPath, "ExexParams", "")
                    Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\" & RegPath, "WorkingDir", "")
                    Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\" & RegPath, "ImageIdx", 0)
                    Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\" & RegPath, "ItemIdx", idx)
                    For i = 0 To parentItem.DropDownItems.Count - 1
                        TempMenuItem = CType(parentItem.DropDownItems(i), ToolStripMenuItem)
                        Call write_mnu_subfolders(TempMenuItem, RegPath & "\" & TempMenuItem.Text, i, mode)
                    Next
                Else
                    ' Tag slots map to CommandDisplay, ExexPath, ExexParams, WorkingDir and
                    ' ImageIdx, the names load_mnu_subkey reads.
                    Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\" & RegPath, "CommandDisplay", parentItem.Tag(0))
                    Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\" & RegPath, "ExexPath", parentItem.Tag(1))
                    Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\" & RegPath, "ExexParams", parentItem.Tag(2))
                    Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\" & RegPath, "WorkingDir", parentItem.Tag(4))
                    Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\" & RegPath, "ImageIdx", parentItem.Tag(3))
                    Registry.SetValue("HKEY_CURRENT_USER\SOFTWARE\CyviTor\LEX\" & RegPath, "ItemIdx", idx)
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Appends a root node named Favorites or Pipe Scripts to trv and mirrors the menu below it,
    ''' leaving out the four fixed favorites items. With withLeafs False only folders are copied and
    ''' each node's Tag is an empty string; with True every item is copied and its node shares the
    ''' item's Tag array. An empty Tag routes a node to create_trv_to_fav_sub, while a non-empty one
    ''' is compared by create_trv_to_fav_sub_by_tag against folder names.
    ''' </summary>
    Public Sub mnu_to_trv(ByVal parentLex As lex, _
                          ByRef trv As TreeView, _
                          ByVal withLeafs As Boolean, _
                          ByVal mode As Integer)
        Dim i As Integer
        Dim TempMenuItem As ToolStripMenuItem = Nothing
        Dim newFavTrn As New TreeNode
        Dim TempTrn As TreeNode = Nothing
        Dim trnDispKey As String = ""

        Dim favParentItem As ToolStripMenuItem = Nothing
        Dim favStartIndex As Integer

        Select Case mode
            Case 1
                newFavTrn.Text = "Favorites"
                newFavTrn.ImageIndex = 9
                newFavTrn.SelectedImageIndex = 9
                favParentItem = parentLex.mnu_fav
                favStartIndex = 4
            Case 2
                newFavTrn.Text = "Pipe Scripts"
                newFavTrn.ImageIndex = 0
                newFavTrn.SelectedImageIndex = 0
                favParentItem = parentLex.mnu_tools_pipefac
                favStartIndex = 0
        End Select

        ' The root is appended rather than replacing existing nodes; org_trv_to_mnu and
        ' create_trv_to_fav read trv.Nodes(0) as this root, so trv is expected to start empty.
        trv.Nodes.Add(newFavTrn)

        For i = favStartIndex To favParentItem.DropDownItems.Count - 1
            TempMenuItem = CType(favParentItem.DropDownItems(i), ToolStripMenuItem)
            ' Folders always pass this test; leaves pass only when withLeafs is True.
            If (TempMenuItem.Tag(0) = "MNU") Or (withLeafs) Then
                TempTrn = New TreeNode(TempMenuItem.Text)
                TempTrn.ImageIndex = TempMenuItem.Tag(3)
                TempTrn.SelectedImageIndex = TempMenuItem.Tag(3)
                If withLeafs Then
                    TempTrn.Tag = TempMenuItem.Tag
                Else
                    TempTrn.Tag = ""
                End If
                newFavTrn.Nodes.Add(TempTrn)
                ' It is called for leaves too; their DropDownItems is empty, so the call adds
                ' nothing.
                Call mnu_to_trv_sub(TempMenuItem, TempTrn, withLeafs)
            End If
        Next i
        trv.ExpandAll()
    End Sub

    ''' <summary>
    ''' Recursive part of mnu_to_trv for a folder's contents, starting at index 0. For Each assigns
    ''' each entry to a ToolStripMenuItem variable, so a folder holding any other item type throws.
    ''' </summary>
    Private Sub mnu_to_trv_sub(ByVal parentItem As ToolStripMenuItem, _
                               ByRef parentNode As TreeNode, _
                               ByVal withLeafs As Boolean)
        Dim TempMenuItem As ToolStripMenuItem = Nothing
        Dim TempTrn As TreeNode = Nothing

        For Each TempMenuItem In parentItem.DropDownItems
            If (TempMenuItem.Tag(0) = "MNU") Or (withLeafs) Then
                TempTrn = New TreeNode(TempMenuItem.Text)
                TempTrn.ImageIndex = TempMenuItem.Tag(3)
                TempTrn.SelectedImageIndex = TempMenuItem.Tag(3)
                If withLeafs Then
                    TempTrn.Tag = TempMenuItem.Tag
                Else
                    TempTrn.Tag = ""
                End If
                parentNode.Nodes.Add(TempTrn)
                Call mnu_to_trv_sub(TempMenuItem, TempTrn, withLeafs)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Appends a new favorite leaf for dn to parentItem, renaming it label_2, label_3 and so on
    ''' until no non-separator sibling has the same Text. With siblings Users and Users_2, label
    ''' Users becomes Users_3. The Tag takes the window's current LDAP server, profile and base in
    ''' the slot order that load_mnu_subkey and write_mnu_subfolders use.
    ''' </summary>
    Private Sub insert_fav(ByVal parentLex As lex, _
                           ByVal parentItem As ToolStripMenuItem, _
                           ByVal label As String, _
                           ByVal dn As String, _
                           ByVal imgIdx As Integer)
        Dim i As Integer
        Dim exist As Boolean
        Dim items As Object = Nothing
        Dim origLabel As String
        Dim newFavItem As New ToolStripMenuItem

        origLabel = label

        ' items is an Object, so Text is read late-bound; separators are skipped.
        For Each items In parentItem.DropDownItems
            If Not (TypeOf (items) Is ToolStripSeparator) Then
                If label = items.Text Then
                    exist = True
                    Exit For
                End If
            End If
        Next items

        ' Starting at 2 makes the first rename label_2; each suffix is appended to origLabel, so
        ' suffixes never stack.
        i = 2
        Do While exist
            exist = False
            label = origLabel & "_" & CStr(i)
            i = i + 1
            For Each items In parentItem.DropDownItems
                If Not (TypeOf (items) Is ToolStripSeparator) Then
                    If label = items.Text Then
                        exist = True
                        Exit For
                    End If
                End If
            Next items
        Loop


        newFavItem.Text = label
        newFavItem.Tag = New Object() {dn, parentLex.ldapConInfo.ldapServer, _
                           parentLex.currentProf, imgIdx, parentLex.ldapConInfo.ldapBase}
        ' The image comes from parentLex.img_lst, so imgIdx must index that list.
        newFavItem.Image = parentLex.img_lst.Images.Item(imgIdx)
        parentItem.DropDownItems.Add(newFavItem)

    End Sub

    ''' <summary>
    ''' Appends the tree below trv's root node to parentLex's favorites or pipe menu; nothing is
    ''' cleared first, so the caller must empty the menu beforehand. Every node's Tag must be a full
    ''' five-slot array, as mnu_to_trv leaves it when withLeafs is True, because each item's image
    ''' comes from Tag(3).
    ''' </summary>
    Public Sub org_trv_to_mnu(ByVal parentLex As lex, _
                          ByVal trv As TreeView, _
                          ByVal mode As Integer, _
                          Optional ByVal img As ImageList = Nothing)
        Dim i As Integer
        Dim parentMenu As ToolStripMenuItem = Nothing

        If IsNothing(img) Then
            img = parentLex.img_lst
        End If

        Select Case mode
            Case 1
                parentMenu = parentLex.mnu_fav
            Case 2
                parentMenu = parentLex.mnu_tools_pipefac
        End Select

        ' Only the children of the root are copied; the root itself stands for the menu.
        For i = 0 To trv.Nodes(0).Nodes.Count - 1
            Call org_trv_to_fav_sub(parentLex, parentMenu, trv.Nodes(0).Nodes(i), mode, img)
        Next i

    End Sub

    ''' <summary>
    ''' Turns one node and its subtree into menu items, depth first in node order. The node's Tag
    ''' array is shared with the new item. Folder handlers are wired on every item, leaves included,
    ''' since Tag(0) is not tested here.
    ''' </summary>
    Private Sub org_trv_to_fav_sub(ByVal parentLex As lex, _
                               ByVal parentItem As ToolStripMenuItem, _
                               ByVal node As TreeNode, _
                               ByVal mode As Integer, _
                               ByVal img As ImageList)
        Dim i As Integer
        Dim newFavItem As ToolStripMenuItem = Nothing

        newFavItem = New ToolStripMenuItem
        newFavItem.Text = node.Text
        newFavItem.Tag = node.Tag
        newFavItem.Image = img.Images.Item(node.Tag(3))
        parentItem.DropDownItems.Add(newFavItem)

        Select Case mode
            Case 1
                AddHandler newFavItem.DropDownOpening, AddressOf parentLex.mnu_fav_DropDownOpening
                AddHandler newFavItem.DropDownItemClicked, AddressOf parentLex.mnu_fav_item_Click
            Case 2
                AddHandler newFavItem.DropDownOpening, AddressOf parentLex.mnu_pipe_DropDownOpening
                AddHandler newFavItem.DropDownItemClicked, AddressOf parentLex.mnu_pipe_item_Click
        End Select

        For i = 0 To node.Nodes.Count - 1
            Call org_trv_to_fav_sub(parentLex, newFavItem, node.Nodes(i), mode, img)
        Next i
    End Sub

    ''' <summary>
    ''' Applies a folder tree edited in trv to the favorites menu and inserts one new favorite into
    ''' the selected folder. Existing folders at each level go into a Hashtable marked True; each
    ''' folder a node matches is set False, and those still True at the end are removed together
    ''' with their contents. Nodes with a non-empty Tag are matched by that Tag against folder Text
    ''' and the folder is renamed to the node's Text; other nodes match by their own Text; unmatched
    ''' nodes create new folders.
    ''' </summary>
    Public Sub create_trv_to_fav(ByVal parentLex As lex, _
                                 ByVal trv As TreeView, _
                                 ByVal itemlabel As String, _
                                 ByVal dn As String, _
                                 ByVal imgIdx As Integer)
        Dim Hash As New Hashtable
        Dim TempMenuItem As Object = Nothing
        Dim i As Integer
        Dim mnu As ToolStripMenuItem
        Dim TempTxt As String = ""

        ' Selecting the root inserts the favorite directly into the favorites menu, after the
        ' items already there.
        If trv.Nodes.Item(0).IsSelected Then
            Call insert_fav(parentLex, parentLex.mnu_fav, itemlabel, dn, imgIdx)
        End If

        For Each TempMenuItem In parentLex.mnu_fav.DropDownItems
            TempTxt = ""
            ' On Error Resume Next covers items whose Tag is not an indexable array, such as a
            ' separator; TempTxt then stays empty and the item is not collected.
            On Error Resume Next
            TempTxt = TempMenuItem.Tag(0)
            On Error GoTo 0
            If TempTxt = "MNU" Then Hash.Add(CType(TempMenuItem, ToolStripMenuItem), True)
        Next

        ' Nodes that rename a folder are handled first, so the by-name pass below matches against
        ' the new folder names.
        For i = 0 To trv.Nodes.Item(0).Nodes.Count - 1
            Call create_trv_to_fav_sub_by_tag(parentLex, parentLex.mnu_fav, trv.Nodes.Item(0).Nodes.Item(i), itemlabel, dn, imgIdx, Hash)
        Next i

        For i = 0 To trv.Nodes.Item(0).Nodes.Count - 1
            Call create_trv_to_fav_sub(parentLex, parentLex.mnu_fav, trv.Nodes.Item(0).Nodes.Item(i), itemlabel, dn, imgIdx, Hash)
        Next i

        ' This Hash tracks only top-level folders; each recursion tracks its own level with a Hash
        ' of its own.
        For Each mnu In Hash.Keys
            If Hash.Item(mnu) Then
                parentLex.mnu_fav.DropDownItems.Remove(mnu)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Handles a node whose Tag holds the current name of a folder: finds that folder among
    ''' parentItem's children, renames it to the node's Text and marks it kept in parentHash, or
    ''' creates a new folder when none matches. It then inserts the favorite if the node is selected
    ''' and treats the node's children the way create_trv_to_fav treats the root's children, using a
    ''' Hash of its own.
    ''' </summary>
    Private Sub create_trv_to_fav_sub_by_tag(ByVal parentLex As lex, _
                                  ByVal parentItem As ToolStripMenuItem, _
                                  ByVal node As TreeNode, _
                                  ByVal itemLabel As String, _
                                  ByVal dn As String, _
                                  ByVal imgIdx As Integer, _
                                  ByRef parentHash As Hashtable)
        Dim TempMenuItem As Object = Nothing
        Dim createItem As Boolean
        Dim i As Integer
        Dim CreateFolder As ToolStripMenuItem = Nothing
        Dim TempTxt As String = ""
        Dim Hash As New Hashtable
        Dim otherFolder As ToolStripMenuItem


        ' A node with no Tag compares equal to an empty string in VB, so it is left to
        ' create_trv_to_fav_sub.
        If node.Tag = "" Then Exit Sub

        createItem = False
        TempTxt = node.Text

        For Each TempMenuItem In parentItem.DropDownItems
            If Not (TypeOf (TempMenuItem) Is ToolStripSeparator) Then
                ' And evaluates both sides, so Tag(0) is read even when Text differs; the
                ' separator test above keeps items without a Text out of this check.
                If (TempMenuItem.Text = node.Tag) And (TempMenuItem.Tag(0) = "MNU") Then
                    createItem = True
                    Exit For
                End If
            End If
        Next

        If createItem = False Then
            CreateFolder = New ToolStripMenuItem
            CreateFolder.Text = TempTxt
            ' New folders get the standard folder Tag, image 9 from parentLex.img_lst, and the
            ' handlers load_mnu_subkey wires on folders.
            CreateFolder.Tag = New Object() {"MNU", "", "", 9, ""}
            CreateFolder.Image = parentLex.img_lst.Images.Item(9)
            parentItem.DropDownItems.Add(CreateFolder)
            AddHandler CreateFolder.DropDownOpening, AddressOf parentLex.mnu_fav_DropDownOpening
            AddHandler CreateFolder.DropDownItemClicked, AddressOf parentLex.mnu_fav_item_Click

        Else
            ' After Exit For, TempMenuItem still refers to the matched folder.
            CreateFolder = CType(TempMenuItem, ToolStripMenuItem)
            CreateFolder.Text = TempTxt
            ' Setting the entry to False marks the folder as kept; assigning through Item also
            ' adds a key that was not listed.
            parentHash.Item(CreateFolder) = False
        End If

        If node.IsSelected Then
            Call insert_fav(parentLex, CreateFolder, itemLabel, dn, imgIdx)
        End If

        ' Hash collects this folder's own subfolders, all marked True until a child node claims
        ' them.
        For Each TempMenuItem In CreateFolder.DropDownItems
            TempTxt = ""
            On Error Resume Next
            TempTxt = TempMenuItem.Tag(0)
            On Error GoTo 0
            If TempTxt = "MNU" Then Hash.Add(CType(TempMenuItem, ToolStripMenuItem), True)
        Next

        For i = 0 To node.Nodes.Count - 1
            Call create_trv_to_fav_sub_by_tag(parentLex, CreateFolder, node.Nodes.Item(i), itemLabel, dn, imgIdx, Hash)
        Next i


        For i = 0 To node.Nodes.Count - 1
            Call create_trv_to_fav_sub(parentLex, CreateFolder, node.Nodes.Item(i), itemLabel, dn, imgIdx, Hash)
        Next i

        ' Subfolders no child node claimed are removed from this folder.
        For Each otherFolder In Hash.Keys
            If Hash.Item(otherFolder) Then
                CreateFolder.DropDownItems.Remove(otherFolder)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Same as create_trv_to_fav_sub_by_tag, but for nodes with an empty Tag, matching a folder by
    ''' the node's own Text. The match ignores case under Option Compare Text, so a folder users
    ''' matched by node Users is renamed Users.
    ''' </summary>
    Private Sub create_trv_to_fav_sub(ByVal parentLex As lex, _
                                  ByVal parentItem As ToolStripMenuItem, _
                                  ByVal node As TreeNode, _
                                  ByVal itemLabel As String, _
                                  ByVal dn As String, _
                                  ByVal imgIdx As Integer, _
                                  ByRef parentHash As Hashtable)
        Dim TempMenuItem As Object = Nothing
        Dim createItem As Boolean
        Dim i As Integer
        Dim CreateFolder As ToolStripMenuItem = Nothing
        Dim TempTxt As String = ""
        Dim Hash As New Hashtable
        Dim otherFolder As ToolStripMenuItem


        ' Nodes with a non-empty Tag are handled by create_trv_to_fav_sub_by_tag instead.
        If node.Tag <> "" Then Exit Sub

        createItem = False
        TempTxt = node.Text

        For Each TempMenuItem In parentItem.DropDownItems
            If Not (TypeOf (TempMenuItem) Is ToolStripSeparator) Then
                If (TempMenuItem.Text = node.Text) And (TempMenuItem.Tag(0) = "MNU") Then
                    createItem = True
                    Exit For
                End If
            End If
        Next

        If createItem = False Then
            CreateFolder = New ToolStripMenuItem
            CreateFolder.Text = TempTxt
            CreateFolder.Tag = New Object() {"MNU", "", "", 9, ""}
            CreateFolder.Image = parentLex.img_lst.Images.Item(9)
            parentItem.DropDownItems.Add(CreateFolder)
            AddHandler CreateFolder.DropDownOpening, AddressOf parentLex.mnu_fav_DropDownOpening
            AddHandler CreateFolder.DropDownItemClicked, AddressOf parentLex.mnu_fav_item_Click

        Else
            CreateFolder = CType(TempMenuItem, ToolStripMenuItem)
            CreateFolder.Text = TempTxt
            parentHash.Item(CreateFolder) = False
        End If

        If node.IsSelected Then
            Call insert_fav(parentLex, CreateFolder, itemLabel, dn, imgIdx)
        End If

        For Each TempMenuItem In CreateFolder.DropDownItems
            TempTxt = ""
            On Error Resume Next
            TempTxt = TempMenuItem.Tag(0)
            On Error GoTo 0
            If TempTxt = "MNU" Then Hash.Add(CType(TempMenuItem, ToolStripMenuItem), True)
        Next

        For i = 0 To node.Nodes.Count - 1
            Call create_trv_to_fav_sub_by_tag(parentLex, CreateFolder, node.Nodes.Item(i), itemLabel, dn, imgIdx, Hash)
        Next i


        For i = 0 To node.Nodes.Count - 1
            Call create_trv_to_fav_sub(parentLex, CreateFolder, node.Nodes.Item(i), itemLabel, dn, imgIdx, Hash)
        Next i

        For Each otherFolder In Hash.Keys
            If Hash.Item(otherFolder) Then
                CreateFolder.DropDownItems.Remove(otherFolder)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Declare Auto picks the ANSI or Unicode entry point by platform; the return value is the
    ''' number of icons extracted.
    ''' </summary>
    Private Declare Auto Function ExtractIconEx Lib "shell32.dll" (ByVal lpszFile As String, ByVal nIconIndex As Integer, ByVal phiconLarge() As IntPtr, ByVal phiconSmall() As IntPtr, ByVal nIcons As Integer) As Integer

    ''' <summary>
    ''' Returns icon iconIndex of an exe, dll or ico file: index 0 is the file's own icon, other
    ''' indexes (as registry DefaultIcon values give them) are read through shell32. Throws when
    ''' the file has no such icon; dlg_pipe_edit then takes its default image.
    ''' </summary>
    Public Function extract_icon(ByVal filePath As String, ByVal iconIndex As Integer) As Icon
        ' One-slot buffer for the single small icon requested; passing Nothing for the large array
        ' requests no large icons.
        Dim smallIcon(0) As IntPtr

        If iconIndex = 0 Then Return Icon.ExtractAssociatedIcon(filePath)
        ' Fewer than one icon or a zero handle counts as no icon at that index.
        If ExtractIconEx(filePath, iconIndex, Nothing, smallIcon, 1) < 1 OrElse smallIcon(0) = IntPtr.Zero Then
            Throw New Exception("No icon " & iconIndex & " in " & filePath)
        End If
        ' Icon.FromHandle does not take ownership of the native handle, so disposing the returned
        ' Icon does not destroy it.
        Return Icon.FromHandle(smallIcon(0))
    End Function

    ''' <summary>
    ''' Fills G_pipeIcons, the images of the pipe menus: image 0 is the pipe folder, image 1 the
    ''' default pipe image, and every icon dlg_pipe_edit adds follows, its position being the pipe's
    ''' Tag(3). The list is read from G_pipeIconFileName under G_storePath, the serialized image
    ''' array save_pipe_icons writes; without that file it starts with the two fixed images.
    ''' </summary>
    Public Sub load_pipe_icons(ByVal parentLex As lex)
        ' A new list replaces G_pipeIcons, so images added to the previous list are not kept;
        ' 32-bit depth keeps icon transparency.
        G_pipeIcons = New ImageList
        G_pipeIcons.ColorDepth = ColorDepth.Depth32Bit
        Try
            Using fs As New IO.FileStream(G_storePath & G_pipeIconFileName, IO.FileMode.Open, IO.FileAccess.Read)
                ' Deserialize returns the Image array that save_pipe_icons wrote, and AddRange
                ' takes it through a late-bound conversion.
                G_pipeIcons.Images.AddRange(New Runtime.Serialization.Formatters.Binary.BinaryFormatter().Deserialize(fs))
            End Using
        Catch ex As Exception
            ' no (readable) icon file yet
        End Try
        ' Fewer than two images means the file was missing, unreadable or too short; the list is
        ' then reset so indexes 0 and 1 hold the folder and default images the pipe menus expect.
        If G_pipeIcons.Images.Count < 2 Then
            G_pipeIcons.Images.Clear()
            G_pipeIcons.Images.Add(parentLex.img_pipe.Images.Item(0))
            G_pipeIcons.Images.Add(My.Resources.Obj_Config)
        End If
    End Sub

    ''' <summary>
    ''' Stores G_pipeIcons for load_pipe_icons; the Pipe Factory calls it with the pipes it saves.
    ''' </summary>
    Public Sub save_pipe_icons()
        ' FileMode.Create truncates any earlier file; all images are written as one array in list
        ' order, so load_pipe_icons restores the same indexes.
        Using fs As New IO.FileStream(G_storePath & G_pipeIconFileName, IO.FileMode.Create, IO.FileAccess.Write)
            Call New Runtime.Serialization.Formatters.Binary.BinaryFormatter().Serialize(fs, G_pipeIcons.Images.Cast(Of Image).ToArray())
        End Using
    End Sub

    ''' <summary>
    ''' Returns label, or label_2, label_3, ... when another child of parentNode (ownNode aside)
    ''' already has it. Menu items are stored under their labels, so siblings must differ; under
    ''' Option Compare Text the comparison ignores case, as the registry does.
    ''' </summary>
    Public Function unique_node_label(ByVal parentNode As TreeNode, ByVal label As String, ByVal ownNode As TreeNode) As String
        ' Starting at 2 makes the first alternative label_2, as insert_fav does.
        Dim i As Integer = 2
        Dim newLabel As String = label
        Dim exist As Boolean = True

        ' Each pass rescans all siblings with the new candidate, since an earlier sibling may
        ' already hold it; siblings A and A_2 turn A into A_3.
        Do While exist
            exist = False
            For Each nodein As TreeNode In parentNode.Nodes
                ' ownNode is skipped so a node being renamed never clashes with its own current
                ' label.
                If Not nodein.Equals(ownNode) AndAlso nodein.Text = newLabel Then
                    exist = True
                    newLabel = label & "_" & CStr(i)
                    i = i + 1
                    Exit For
                End If
            Next
        Loop
        Return newLabel
    End Function

End Module
