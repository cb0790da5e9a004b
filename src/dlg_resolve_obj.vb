' Shows a dialog where the user picks one or, in multi mode, several objects from a hashtable
' whose keys are object names and whose values are class names. Each row shows a class icon and
' the object's container. The constructor fills the list, Shown preselects the first row, and the
' buttons and double-click set DialogResult before closing. Clicking a column header re-sorts the
' rows through NormSortWrapper. Option Compare Text makes string comparisons here ignore case.
Option Compare Text


Public Class dlg_resolve_obj
    Private parentLex As lex
    Private selectList As Hashtable

    Public Sub New(ByVal shortName As String, ByVal selectListVar As Hashtable, ByVal multiMode As Boolean, ByVal parentLexVar As lex, ByVal parentForm As Form)
        Dim key As String
        Dim lvi As ListViewItem

        InitializeComponent()
        selectList = selectListVar
        parentLex = parentLexVar
        ' Cancel is the default, so closing the window any other way than OK or double-click
        ' reports Cancel.
        DialogResult = Windows.Forms.DialogResult.Cancel
        lst.SmallImageList = parentLex.img_lst
        ' Centers the dialog over the parent form, e.g. a parent at X 100 with width 600 and a
        ' dialog 300 wide gives X = 100 + 300 - 150 = 250.
        Me.Location = New Point((parentForm.Location.X + (parentForm.Width / 2)) - (Me.Width / 2), (parentForm.Location.Y + (parentForm.Height / 2)) - (Me.Height / 2))

        'replace placeholders with context-correct values
        lbl_header.Text = Replace(lbl_header.Text, "xxx", shortName, , , CompareMethod.Text)
        lst.MultiSelect = multiMode
        lbl_header.Text = Replace(lbl_header.Text, "yyy", IIf(multiMode = True, "or more ", ""), , , CompareMethod.Text)
        lbl_header.Text = Replace(lbl_header.Text, "zzz", IIf(multiMode = True, "s", ""), , , CompareMethod.Text)

        'populate listbox
        For Each key In selectList.Keys
            lvi = New ListViewItem(get_rdn_pure(key))
            lvi.ImageIndex = classIcon(selectList.Item(key), parentLex)
            ' Well-known SIDs have no container, so they get a fixed label and a formatted SID as
            ' Tag instead of the raw key.
            If selectList.Item(key) = "wellKnownSID" Then
                lvi.SubItems.Add("[ Well-Known SID ]")
                lvi.Tag = format_wellknown_sid(key)
            Else
                lvi.SubItems.Add(get_reverse_dn(get_container(key)))
                lvi.Tag = key
            End If

            lst.Items.Add(lvi)
        Next
    End Sub

    Private Sub dlg_resolve_obj_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        lst.SelectedItems.Clear()
        ' Assumes the hashtable held at least one entry, since Item(0) must exist.
        lst.Items.Item(0).Selected = True
        lst.Select()
        lst.Focus()
        ' Keeps the built-in sort off so the order set by the column-click handler stays as it was
        ' built.
        Me.lst.Sorting = SortOrder.None
    End Sub

    Private Sub btn_ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_ok.Click
        If lst.SelectedItems.Count > 0 Then
            ' OK is reported only when a row is selected; otherwise the click closes as Cancel.
            DialogResult = Windows.Forms.DialogResult.OK
        Else
            DialogResult = Windows.Forms.DialogResult.Cancel
        End If
        Me.Close()
    End Sub

    Private Sub btn_cancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_cancel.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub lst_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst.DoubleClick
        DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' The sort column and direction persist between clicks, so clicking the same header again
    ''' flips the direction.
    ''' </summary>
    Private sortColumn As Integer = 0
    Private sortAsc As Boolean = True
    Private Sub lst_ad_ColumnClick(ByVal sender As Object, ByVal e As ColumnClickEventArgs) Handles lst.ColumnClick
        Dim i As Integer
        Dim lst_l As Integer = lst.Items.Count

        Me.Cursor = Cursors.WaitCursor

        'set sort direction
        If e.Column = sortColumn Then
            sortAsc = Not sortAsc
        Else
            sortColumn = e.Column
            sortAsc = True
        End If

        ' A multiple selection is cleared, while a single one is kept so it can be scrolled into
        ' view after the rebuild.
        If lst.SelectedItems.Count > 1 Then
            lst.SelectedItems.Clear()
        End If

        ' Suppresses repainting while all items are removed and re-added, and is paired with
        ' EndUpdate below.
        lst.BeginUpdate()

        'set up arraylist
        Dim lst_sort As New ArrayList
        For i = 0 To lst_l - 1
            lst_sort.Add(New NormSortWrapper(lst.Items(i)))
        Next

        'perform sort
        lst_sort.Sort(0, lst_sort.Count, New NormSortWrapper.SortComparer(sortAsc, sortColumn, 0))

        'update listview
        lst.Items.Clear()
        For i = 0 To lst_l - 1
            lst.Items.Add(CType(lst_sort(i), NormSortWrapper).sortItem)
        Next

        If lst.SelectedItems.Count = 1 Then
            lst.SelectedItems(0).EnsureVisible()
        End If

        lst.EndUpdate()

        Me.Cursor = Cursors.Default
    End Sub
End Class
