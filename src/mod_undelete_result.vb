Option Compare Text
Option Strict On

Imports System.Windows.Forms
Imports Microsoft.VisualBasic
Imports System.DirectoryServices
Imports System.DirectoryServices.Protocols

Public Class mod_undelete_result 

    'Parent-Objekte
    Private parentLex As lex
    Private parentDlg As dlg_undelete_prepare

    Private sortColumn As Integer = 0
    Private sortAsc As Boolean = False
    Public clipText As String = ""

    Public Sub New(ByVal parentDlgVar As dlg_undelete_prepare)
        MyBase.New()

        InitializeComponent()

        ' parentDlgVar must not be Nothing, because its parentLex, position and size are read
        ' here.
        parentDlg = parentDlgVar
        parentLex = parentDlg.parentLex

        'Lage des Dialogs festlegen
        Me.Location = New Point(CInt(parentDlg.Location.X + (parentDlg.Width / 2) - (Me.Width / 2)), _
                                CInt(parentDlg.Location.Y + (parentDlg.Height / 2) - (Me.Height / 2)))

        'Imageliste zuweisen
        lst.SmallImageList = parentLex.img_lst
    End Sub

    Private Sub btn_clip_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_clip.Click
        Clipboard.Clear()
        ' Clipboard.SetText rejects an empty string, so clipText must be filled by the caller
        ' before this button can be clicked.
        Clipboard.SetText(Me.clipText)
    End Sub

    Private Sub btn_ok_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_ok.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub lst_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lst.ColumnClick
        ' Clicking a new column sorts it ascending, and clicking the same column again reverses
        ' it. With the start values, a first click on column 0 gives ascending.
        If e.Column = Me.sortColumn Then
            'Aktuell sortierte Spalte soll umsortiert werden.
            Me.sortAsc = Not (Me.sortAsc)
        Else
            'Neue Spalte soll sortiert werden
            Me.sortColumn = e.Column
            Me.sortAsc = True
        End If

        'Sort-Funktion starten
        Me.sortLst()
    End Sub

    Private Sub lst_Doubleclick(ByVal sender As Object, ByVal e As EventArgs) Handles lst.DoubleClick
        'Doppelklick --> Object anzeigen lassen
        If lst.SelectedIndices.Count > 0 Then
            parentLex.show_object(CStr(lst.Items(lst.SelectedIndices(0)).Tag))
        End If
    End Sub

    Private Sub sortLst()
        'Sort-Funktion für Suchergebnisse
        Dim i As Integer
        ' This count is taken before the list is cleared, and the refill loop relies on it
        ' matching the number of wrapped items.
        Dim totCount As Integer = lst.Items.Count 'Anzahl Einträge bestimmen

        'Cursor anpassen
        Me.Cursor = Cursors.WaitCursor

        'Alle aktuell ausgewählten Elemente deselektieren
        If lst.SelectedItems.Count > 1 Then
            lst.SelectedItems.Clear()
        End If

        'ListBox-Zeichnung deaktivieren
        lst.BeginUpdate()

        'ArrayList mit Listview-Items erstellen
        Dim lstItemArray As New ArrayList

        'Items aus UI-Thread auslesen
        For i = 0 To (totCount - 1)
            'Falls nest-ausrückung vorhanden, deaktivieren
            lst.Items.Item(i).IndentCount = 0

            'ListItem in neues Array übertragen
            lstItemArray.Add(New NormSortWrapper(lst.Items(i)))
        Next

        'ArrayList sortieren
        lstItemArray.Sort(0, lstItemArray.Count, New NormSortWrapper.SortComparer(sortAsc, sortColumn, 0))

        'LISTE LEEREN!!!
        lst.Items.Clear()

        'Listbox mit sortierten Items füllen
        For i = 0 To (totCount - 1)
            ' The items come back in sorted order, so each Tag must still hold the string that
            ' double-click passes to show_object.
            lst.Items.Add(CType(lstItemArray.Item(i), NormSortWrapper).sortItem)
        Next

        'Select an erstes item senden
        If lst.SelectedItems.Count = 1 Then
            lst.SelectedItems(0).EnsureVisible()
        End If

        'Listbox-Zeichnung aktivieren
        lst.EndUpdate()

        'Cursor zurücksetzen
        Me.Cursor = Cursors.Default
    End Sub

End Class
