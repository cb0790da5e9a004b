Option Compare Text

Imports System.Text.RegularExpressions

''' <summary>
''' The Filter Factory. It holds an LDAP filter in txt_filter and its relative form, where date
''' tokens such as %NowGT% stay unresolved, in realtiveFilter. The single filter editor and the
''' filter constructor write into both. OK hands the filter back: as the factory filter
''' (G_ldapFactoryFilter) when opened as the real factory from lex, dlg_options or the filter
''' editor, or as the filter of the search result window that opened it.
''' </summary>
Public Class dlg_filterfac

    Private parentLex As lex
    ''' <summary>
    ''' Declared as Object so Enabled, childDlg, Location and TopMost resolve late-bound on every
    ''' opener type.
    ''' </summary>
    Private parentControl As Object
    ''' <summary>
    ''' True for the factory filter, False when a search result window edits its own filter.
    ''' </summary>
    Private realFilterFac As Boolean
    Public childDlg As Form = Nothing
    Public realtiveFilter As String = ""

    Public Sub New(ByVal parentLexVar As lex, ByVal parentControlVar As Form, ByVal realFilterFacVar As Boolean)
        InitializeComponent()

        Me.parentLex = parentLexVar
        Me.parentControl = parentControlVar
        Me.realFilterFac = realFilterFacVar
        Me.Icon = parentLex.Icon
        ' A search result window searches with the filter itself once OK is pressed.
        btn_search.Visible = realFilterFac
    End Sub

    Private Sub dlg_filterfac_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The text goes first: its TextChanged copies it into realtiveFilter, which the stored
        ' relative form then replaces.
        If realFilterFac Then
            txt_filter.Text = G_ldapFactoryFilter
            If G_ldapFactoryFilterRelative <> "" Then realtiveFilter = G_ldapFactoryFilterRelative
        Else
            txt_filter.Text = parentLex.ldapFilterPure
        End If
        btn_search.Enabled = Not parentLex.disconnected
        txt_filter.Select(txt_filter.Text.Length, 0)

        Me.Location = New Point(parentControl.Location.X + parentControl.Width / 2 - Me.Width / 2, _
                                parentControl.Location.Y + parentControl.Height / 2 - Me.Height / 2)
        ' The parent stays disabled until FormClosing. The filter editor that reopens the factory
        ' closes right after, so it is left alone.
        If Not TypeOf parentControl Is dlg_filterfac_edit Then
            parentControl.Enabled = False
            parentControl.childDlg = Me
        End If
    End Sub

    Private Sub dlg_filterfac_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If TypeOf parentControl Is dlg_filterfac_edit Then Exit Sub
        parentControl.Enabled = True
        parentControl.childDlg = Nothing
        ' Setting TopMost on and then off brings the parent to the front without leaving it
        ' topmost.
        parentControl.TopMost = True
        parentControl.Focus()
        parentControl.TopMost = False
    End Sub

    Private Sub dlg_filterfac_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' While an editor or the constructor has this dialog disabled, activation is passed on.
        If Not Me.Enabled AndAlso Not IsNothing(Me.childDlg) Then
            Me.childDlg.TopMost = True
            Me.childDlg.TopMost = False
            Me.childDlg.Focus()
        End If
    End Sub

    Private Sub dlg_filterfac_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F1
                online_help(Me, C_help_the_filter_factory)
        End Select
    End Sub

    ''' <summary>
    ''' Typing makes the text its own relative form, as in dlg_options. Edit is offered for a
    ''' single condition or the "(attr...)" form only.
    ''' </summary>
    Private Sub txt_filter_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_filter.TextChanged
        Dim expr_cond As New Regex("^\((?<attr>[a-zA-z][\w\d\-]*)(?<rule>(:.+:)?)(?<op><=|>=|~=|<(?!=)|>(?!=)|(?<![<~>])=)(?<value>.*)\)$")

        realtiveFilter = txt_filter.Text
        btn_edit.Enabled = expr_cond.IsMatch(txt_filter.Text.Replace("\)", "").Replace("\(", "")) OrElse _
                           New Regex("^\((?<attr>[a-zA-z][\w\d\-]*)\.\.\.\)$").IsMatch(txt_filter.Text)
    End Sub

    Private Sub btn_construct_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_construct.Click
        Dim fac As New dlg_filterfac_construct(parentLex, Me, realFilterFac)
        fac.Visible = True
    End Sub

    Private Sub btn_edit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_edit.Click
        Dim fac As dlg_filterfac_edit
        Dim rxAtt As New Regex("^\((?<attr>[a-zA-z][\w\d\-]*)(?<rule>(:.+:)?)(?<op><=|>=|~=|<(?!=)|>(?!=)|(?<![<~>])=)(?<value>.*)\)$")
        Dim rxMatch As Match = rxAtt.Match(txt_filter.Text)
        Dim strOp As String = rxMatch.Groups("op").Value
        Dim strValue As String = rxMatch.Groups("value").Value
        Dim strRule As String = rxMatch.Groups("rule").Value

        ' The "(attr...)" form gives the attribute with "=" and the value "...".
        If Not rxMatch.Success Then
            rxMatch = New Regex("^\((?<attr>[a-zA-z][\w\d\-]*)\.\.\.\)$").Match(txt_filter.Text)
            strOp = IIf(rxMatch.Groups("attr").Value = "", "", "=")
            strValue = "..."
            strRule = ""
        End If
        ' The editor writes txt_filter and realtiveFilter of this dialog on OK.
        fac = New dlg_filterfac_edit(False, parentLex, Me, Nothing, rxMatch.Groups("attr").Value, strOp, strRule, strValue)
        fac.Visible = True
    End Sub

    Private Sub btn_empty_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_empty.Click
        txt_filter.Text = ""
    End Sub

    Private Sub btn_save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_save.Click
        save_ldap_filter(txt_filter.Text, realtiveFilter, Me)
    End Sub

    Private Sub btn_load_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_load.Click
        Dim relFilter As String = ""

        If load_ldap_filter(relFilter, Me) Then
            txt_filter.Text = mod_ldap.absolut_ldap_filter(relFilter, parentLex.timeStringSyntax)
            realtiveFilter = relFilter
        End If
    End Sub

    Private Sub btn_load_list_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_load_list.Click
        show_ldap_filter_pulldown(btn_load_list, Me)
    End Sub

    ''' <summary>
    ''' Attached to the saved-filter menu items by build_ldap_filter_submenu; sender.Tag holds the
    ''' file path. The first line of the file is the relative filter.
    ''' </summary>
    Public Sub ctx_loadfilter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim relFilter As String = ""
        Dim filterFile As System.IO.StreamReader = Nothing

        Try
            filterFile = My.Computer.FileSystem.OpenTextFileReader(sender.Tag)
            If Not filterFile.EndOfStream Then relFilter = filterFile.ReadLine.Trim
            filterFile.Close()
        Catch ex As Exception
            Try
                filterFile.Close()
            Catch
            End Try
            Dim errBox As New dlg_msgbox("LDAP Filter Error", _
                "Could not read from filter file" & vbNewLine & vbNewLine & "Error message was:", _
                ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, False, True, Me, 325, 175, 45)
            errBox.ShowDialog()
            Exit Sub
        End Try
        txt_filter.Text = mod_ldap.absolut_ldap_filter(relFilter, parentLex.timeStringSyntax)
        realtiveFilter = relFilter
    End Sub

    ''' <summary>
    ''' Opens a search result window over the whole directory with this filter. The relative form
    ''' is passed, so its dates are worked out now.
    ''' </summary>
    Private Sub btn_search_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_search.Click
        Dim con As New lex(parentLex, True, False, Nothing, Nothing)
        con.explore(parentLex.ldapConInfo, IIf(realtiveFilter = "", "(objectClass=*)", realtiveFilter), parentLex.ldapLinkedAttrHandling)
    End Sub

    Private Sub btn_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ok.Click
        If realFilterFac Then
            G_ldapFactoryFilter = txt_filter.Text
            G_ldapFactoryFilterRelative = realtiveFilter
            G_ldapFactoryFilterChanged = True
            If TypeOf parentControl Is dlg_options Then CType(parentControl, dlg_options).txt_filter_fa.Text = G_ldapFactoryFilter
        Else
            ' The search result window reloads its list with this filter after OK.
            parentLex.ldapFilterPure = mod_ldap.absolut_ldap_filter(IIf(realtiveFilter = "", "(objectClass=*)", realtiveFilter), parentLex.timeStringSyntax)
            parentLex.ldapFilter = mod_ldap.build_ldap_filter(parentLex)
        End If
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btn_cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_cancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
