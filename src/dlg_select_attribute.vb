''' <summary>
''' A modal dialog for choosing an attribute name from a combo box that starts with a
''' caller-supplied default text. The constructor stores the owning lex and the form to centre on,
''' and sets the header text and the height of its label row. On load the dialog centres itself over
''' that form and, only when the lex reports a schema, fills the combo from that schema's attribute
''' table. OK and Cancel set the DialogResult and close.
''' </summary>
Public Class dlg_select_attribute
    Private selectList() As String
    Private parentLex As lex
    Private positionParent As Form

    Public Sub New(ByVal parentLexVar As lex, ByVal defaultAtt As String, ByVal positionParentVar As Form, ByVal label As String, ByVal labelHeight As Integer)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        parentLex = parentLexVar
        positionParent = positionParentVar
        lbl_header.Text = label
        ' Row 2 of the main layout panel is sized to the caller's labelHeight.
        pnl_main.RowStyles(2).Height = labelHeight
        cmb.Text = defaultAtt

    End Sub

    Private Sub dlg_select_attribute_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim att As String
        ' Centres over the parent, e.g. parent X 100, width 800, dialog width 300 gives 100 + 400
        ' - 150 = 350.
        Me.Location = New Point(positionParent.Location.X + positionParent.Width / 2 - Me.Width / 2, positionParent.Location.Y + positionParent.Height / 2 - Me.Height / 2)
        Me.Cursor = Cursors.WaitCursor

        If parentLex.gotSchema = True Then
            ' Element 6 of the schema entry is cast to a Hashtable, and each of its keys becomes
            ' both a list item and an autocomplete suggestion.
            For Each att In CType(G_schema(parentLex.schIdx)(6), Hashtable).Keys
                cmb.Items.Add(att)
                cmb.AutoCompleteCustomSource.Add(att)
            Next
            cmb.Sorted = True
        End If

        Me.Cursor = Cursors.Default
    End Sub

    Private Sub btn_ok_Click(sender As System.Object, e As System.EventArgs) Handles btn_ok.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btn_cancel_Click(sender As System.Object, e As System.EventArgs) Handles btn_cancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
