' Text comparison makes string tests in this file ignore case.
Option Compare Text
''' <summary>
''' A positioned dialog that lists the given values in a ListView with one icon, optionally sorted.
''' A contiguous range of rows can be given a second icon. When shown, it fills the list while
''' reporting progress in the header, applies sorting and the icon range, and selects the first row.
''' OK returns OK only when a row is selected, double-click always returns OK, and Cancel returns
''' Cancel.
''' </summary>
Public Class dlg_select_list
    Private selectList() As Object
    Private imgIndex As Int32
    Private imgIndexSec As Int32
    Private imgIndexSecStart As Int32
    Private imgIndexSecEnd As Int32
    Private sorting As Boolean
    Public Sub New(ByVal selectListVar() As Object, ByVal posx As Integer, ByVal posy As Integer, ByVal imageIndexVar As Int32, ByVal ImageIndexVarSec As Int32, ByVal ImageIndexVarSecStart As Int32, ByVal ImageIndexVarSecEnd As Int32, ByVal sortingVar As Boolean)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        selectList = selectListVar
        imgIndex = imageIndexVar
        imgIndexSec = ImageIndexVarSec
        imgIndexSecStart = ImageIndexVarSecStart
        imgIndexSecEnd = ImageIndexVarSecEnd
        sorting = sortingVar
        Me.Location = New Point(posx, posy)
    End Sub

    Private Sub dlg_select_list_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Dim lb As String
        Dim i, l As Int32
        ' The header text is saved here and restored at the end, once the progress messages are
        ' done.
        lb = lbl_header.Text
        Me.Cursor = Cursors.WaitCursor
        btn_cancel.Update()
        btn_ok.Update()
        lbl_header.Text = ""
        lbl_header.Update()

        lst.BeginUpdate()
        ' Sorting stays off while items are added, so turning it on later sorts the whole list in
        ' one pass.
        lst.Sorting = SortOrder.None
        l = UBound(selectList)
        For i = 0 To l
            ' Empty entries are skipped, but the progress count still advances for them.
            If selectList(i) <> "" Then
                lst.Items.Add(selectList(i), imgIndex)
            End If
            ' l is the upper bound, so five entries end at (4/4).
            lbl_header.Text = "Building list (" & i & "/" & l & ")"
            lbl_header.Update()
        Next
        If sorting = True Then
            lbl_header.Text = "Sorting..."
            lbl_header.Update()
            lst.Sorting = SortOrder.Ascending
        End If
        ' Indices count rows after sorting and skipping, so they refer to display positions. If
        ' start is greater than end, no row changes.
        For i = imgIndexSecStart To imgIndexSecEnd
            lst.Items(i).ImageIndex = imgIndexSec
        Next
        ' This guard leaves an empty list with no selection.
        If lst.Items.Count > 0 Then
            lst.Items(0).Selected = True
        End If
        lst.Select()
        lst.Focus()
        lst.EndUpdate()
        lbl_header.Text = lb
        lbl_header.Update()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub btn_ok_Click(sender As System.Object, e As System.EventArgs) Handles btn_ok.Click
        If lst.SelectedItems.Count > 0 Then
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Else
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        End If
        Me.Close()
    End Sub

    Private Sub btn_cancel_Click(sender As System.Object, e As System.EventArgs) Handles btn_cancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Double-click returns OK without the selection check that OK performs.
    ''' </summary>
    Private Sub lst_DoubleClick(sender As Object, e As EventArgs) Handles lst.DoubleClick
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
End Class
