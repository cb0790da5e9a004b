' Edge buttons of the list, attribute and bottom panes appear only after the pointer rests near an
' edge, splitter moves are remembered, and the attribute pane is exploded or collapsed to the
' right or bottom. The mouse-move handlers choose a button in buttonToShow and restart
' timer_button, and the tick shows that button. The click handlers keep two width arrays per list,
' Full for the bottom layout and Half for the right layout. Each click saves the widths of the
' layout it leaves, applies the other set, then calls collapse_att/explode_att and addSortArrow.
' create_specialHeader builds a two-row header panel of labels and optional buttons.
Imports System.DirectoryServices
Imports System.DirectoryServices.Protocols
Imports System.Security.Principal
Imports System.Security.AccessControl

Partial Public Class lex
    Inherits System.Windows.Forms.Form

    '###################
    'BUTTONS
    '###################

    Private Sub lst_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lst.MouseMove
        ' Repeated MouseMove events at the same point return here; otherwise each one would
        ' restart the timer and delay the button forever.
        If (e.X = lstMouseX AndAlso e.Y = lstMouseY) Then Exit Sub
        lstMouseX = e.X
        lstMouseY = e.Y

        ' Any real movement cancels the pending show, so a button appears only after the pointer
        ' stays still in its zone for a full timer interval.
        timer_button.Stop()
        timer_button.Enabled = False

        'show/hide goto left
        If trv_exploded = False And searchResultMode = False Then
            ' The left zone is the first 20 px, e.g. X=12 arms btn_left and X=25 hides it. The
            ' zones are checked in order and the last match wins: at the bottom-left corner of a
            ' wide list, X=10 and Y=Height-5 arm 0 and then 1, so btn_down is shown.
            If e.X < 20 Then
                buttonToShow = 0
                timer_button.Enabled = True
                timer_button.Start()
            Else
                btn_left.Visible = False
            End If
        End If

        ' In select mode only the left button can be offered.
        If selectMode = True Then Exit Sub

        'show/hide explode/collapse right
        If att_exploded = False OrElse att_bottom = True Then
            If e.X > lst.Width - 30 Then
                buttonToShow = 2
                timer_button.Enabled = True
                timer_button.Start()
            Else
                btn_right.Visible = False
            End If
        End If

        'show/hide goto down
        If att_exploded = False Or att_bottom = False Then
            ' Covers the bottom 20 px except the rightmost 40 px.
            If e.Y > lst.Height - 20 AndAlso e.X < lst.Width - 40 Then
                buttonToShow = 1
                timer_button.Enabled = True
                timer_button.Start()
            Else
                btn_down.Visible = False
            End If
        End If
    End Sub

    Private Sub att_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles att.MouseMove
        ' Same duplicate-position filter as the list, with its own remembered coordinates.
        If (e.X = attMouseX AndAlso e.Y = attMouseY) Then Exit Sub
        attMouseX = e.X
        attMouseY = e.Y

        timer_button.Stop()
        timer_button.Enabled = False

        'show/hide collapse left
        If att_bottom = True Then
            ' The left button only appears here when att sits at the bottom, where its left edge
            ' is the form's.
            If e.X < 20 Then
                buttonToShow = 0
                timer_button.Enabled = True
                timer_button.Start()
            Else
                btn_left.Visible = False
            End If
        End If

        'show collapse down
        If e.Y > att.Height - 30 And e.X < att.Width - 40 Then
            buttonToShow = 1
            timer_button.Enabled = True
            timer_button.Start()
        Else
            btn_down.Visible = False
        End If

        'show explode right
        If e.X > att.Width - 40 And e.Y < att.Height - 40 Then
            buttonToShow = 2
            timer_button.Enabled = True
            timer_button.Start()
        Else
            btn_right.Visible = False
        End If
    End Sub

    Private Sub pnl_bottom_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnl_bottom.MouseMove
        ' Only X is tracked, so vertical movement inside the bottom panel neither arms nor cancels
        ' the timer.
        If (e.X = pnlMouseX) Then Exit Sub
        pnlMouseX = e.X

        timer_button.Stop()
        timer_button.Enabled = False

        'show explode down
        If selectMode = True Then
        ElseIf e.X > 30 AndAlso e.X < pnl_bottom.Width - 40 Then
            buttonToShow = 1
            timer_button.Enabled = True
            timer_button.Start()
        Else
            btn_down.Visible = False
        End If
    End Sub

    Private Sub lex_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trv.MouseLeave, lst.MouseLeave, pnl_bottom.MouseLeave, att.MouseLeave
        ' Leaving a pane cancels a pending show but leaves any button that is already visible as
        ' it is.
        timer_button.Stop()
        timer_button.Enabled = False
    End Sub

    Private Sub timer_button_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timer_button.Tick
        ' The timer is one-shot: it stops before showing, so each arming shows at most one button.
        timer_button.Stop()
        timer_button.Enabled = False

        ' Only values 0, 1 and 2 show a button; any other value does nothing.
        Select Case buttonToShow
            Case 0
                btn_left.Visible = True
            Case 1
                btn_down.Visible = True
            Case 2
                btn_right.Visible = True
        End Select
    End Sub

    '###################
    'SPLITTERS
    '###################

    Private Sub pnl_left_SplitterMoved(ByVal sender As System.Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles pnl_left.SplitterMoved
        ' Splitter moves during the first layout pass are ignored so they do not overwrite the
        ' remembered positions.
        If firstPaint = True Then Exit Sub
        mySplitterLeft = pnl_left.SplitterDistance
        ' The left distance is also written to lexv.C_defaultSplitterLeft; the right and
        ' horizontal distances are stored only in this form's fields.
        lexv.C_defaultSplitterLeft = pnl_left.SplitterDistance
    End Sub

    Private Sub pnl_right_SplitterMoved(ByVal sender As System.Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles pnl_right.SplitterMoved
        If firstPaint = True Then Exit Sub
        mySplitterRight = pnl_right.SplitterDistance
    End Sub

    Private Sub pnl_horizontal_SplitterMoved(ByVal sender As System.Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles pnl_horizontal.SplitterMoved
        If firstPaint = True Then Exit Sub
        mySplitterDown = pnl_horizontal.SplitterDistance
    End Sub

    '###################
    'EXPLODE BEHAVIOUR
    '###################

    Private Sub btn_trv_explode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_trv_explode_l.Click, btn_trv_explode_r.Click
        ' Focus goes to lst after a collapse and to trv after an explode.
        If trv_exploded = True Then
            collapse_trv()
            lst.Focus()
        Else
            explode_trv()
            trv.Focus()
        End If
    End Sub

    Private Sub btn_lst_explode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_lst_explode.Click
        Dim i As Integer
        'do we want to explode or collapse
        If att_exploded = False Then
            'select behavior for searchresult
            If searchResultMode = True Then
                lst.HideSelection = False
            End If

            ' The flag is raised only while lst widths are set here, and it is cleared before att
            ' widths change.
            myColumnsLstChanging = True

            ' Widths are read by column index, so each width array needs at least as many entries
            ' as its list has columns.
            For i = 0 To lst.Columns.Count - 1
                If att_bottom = True Then
                    lst.Columns(i).Width = myColumnsLstFull(i)
                Else
                    lst.Columns(i).Width = myColumnsLstHalf(i)
                End If
            Next

            myColumnsLstChanging = False

            For i = 0 To att.Columns.Count - 1
                If att_bottom = True Then
                    att.Columns(i).Width = myColumnsAttFull(i)
                Else
                    att.Columns(i).Width = myColumnsAttHalf(i)
                End If
            Next

            explode_att()
        Else
            ' On collapse lst goes back to its full widths, and the att widths in use are saved
            ' into the array for the current layout so the next explode restores them.
            collapse_att()

            myColumnsLstChanging = True

            For i = 0 To lst.Columns.Count - 1
                lst.Columns(i).Width = myColumnsLstFull(i)
            Next

            myColumnsLstChanging = False

            For i = 0 To att.Columns.Count - 1
                If att_bottom = True Then
                    myColumnsAttFull(i) = att.Columns(i).Width
                Else
                    myColumnsAttHalf(i) = att.Columns(i).Width
                End If
            Next
        End If

        'add sort arrow
        addSortArrow(Me)
    End Sub

    Private Sub btn_att_explode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_att_explode_r.Click, btn_att_explode_d.Click
        Dim i As Integer

        ' The flag stays raised through every width change in this block, att columns included.
        myColumnsLstChanging = True

        ' The widths of the layout being left are saved. Leaving the bottom layout saves both
        ' lists' Full widths and loads their Half widths. Leaving the right layout only swaps lst
        ' from Half to Full.
        If att_bottom = True Then
            For i = 0 To att.Columns.Count - 1
                myColumnsAttFull(i) = att.Columns(i).Width
                att.Columns(i).Width = myColumnsAttHalf(i)
            Next

            For i = 0 To lst.Columns.Count - 1
                myColumnsLstFull(i) = lst.Columns(i).Width
                lst.Columns(i).Width = myColumnsLstHalf(i)
            Next
        Else
            For i = 0 To lst.Columns.Count - 1
                myColumnsLstHalf(i) = lst.Columns(i).Width
                lst.Columns(i).Width = myColumnsLstFull(i)
            Next
        End If

        myColumnsLstChanging = False

        collapse_att()

        ' The order is collapse, flip att_bottom, explode, so explode_att sees the new layout.
        att_bottom = Not att_bottom

        ' Both buttons are checked exactly when att is on the right.
        btn_att_explode_r.Checked = Not att_bottom
        btn_att_explode_d.Checked = Not att_bottom

        explode_att()
        att.Refresh()

        myColumnsLstChanging = True

        ' When switching to the bottom, the att widths still in place after explode are saved as
        ' Half before the Full ones are applied.
        If att_bottom = True Then
            For i = 0 To att.Columns.Count - 1
                myColumnsAttHalf(i) = att.Columns(i).Width
                att.Columns(i).Width = myColumnsAttFull(i)
            Next
        End If

        myColumnsLstChanging = False

        'add sort arrow
        addSortArrow(Me)
    End Sub

    Private Sub btn_left_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_left.Click
        If trv_exploded = True Then
            collapse_trv()
        Else
            explode_trv()
        End If
    End Sub

    Private Sub btn_right_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_right.Click
        Dim i As Integer

        ' There are three cases. A collapsed att explodes to the right. An att at the bottom moves
        ' to the right. An att already on the right collapses.
        If att_exploded = False Then
            'explode
            For i = 0 To att.Columns.Count - 1
                att.Columns(i).Width = myColumnsAttHalf(i)
            Next

            myColumnsLstChanging = True

            For i = 0 To lst.Columns.Count - 1
                myColumnsLstFull(i) = lst.Columns(i).Width
                lst.Columns(i).Width = myColumnsLstHalf(i)
            Next

            myColumnsLstChanging = False

            ' Setting att_bottom to False before explode_att makes the explode go to the right.
            att_bottom = False

            explode_att()
        ElseIf att_bottom = True Then
            ' Both lists' bottom-layout widths are saved into the Full arrays and the Half widths
            ' are applied before the layout changes.
            For i = 0 To att.Columns.Count - 1
                myColumnsAttFull(i) = att.Columns(i).Width
                att.Columns(i).Width = myColumnsAttHalf(i)
            Next

            myColumnsLstChanging = True

            For i = 0 To lst.Columns.Count - 1
                myColumnsLstFull(i) = lst.Columns(i).Width
                lst.Columns(i).Width = myColumnsLstHalf(i)
            Next

            myColumnsLstChanging = False

            lst.Refresh()
            collapse_att()

            att_bottom = False

            explode_att()
        Else
            ' Saving att's right-layout widths before collapsing lets the next right explode
            ' restore them.
            For i = 0 To att.Columns.Count - 1
                myColumnsAttHalf(i) = att.Columns(i).Width
            Next

            collapse_att()

            myColumnsLstChanging = True

            For i = 0 To lst.Columns.Count - 1
                myColumnsLstHalf(i) = lst.Columns(i).Width
                lst.Columns(i).Width = myColumnsLstFull(i)
            Next

            myColumnsLstChanging = False
        End If

        btn_att_explode_r.Checked = Not att_bottom
        btn_att_explode_d.Checked = Not att_bottom

        'add sort arrow
        addSortArrow(Me)
    End Sub

    Private Sub btn_down_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_down.Click
        Dim i As Integer

        ' This mirrors btn_right_Click for the bottom position, using the Full arrays for att.
        If att_exploded = False Then
            For i = 0 To att.Columns.Count - 1
                att.Columns(i).Width = myColumnsAttFull(i)
            Next
            att_bottom = True
            explode_att()
        ElseIf att_bottom = False Then
            ' Here the flag stays raised through collapse_att and explode_att and through the att
            ' width changes.
            myColumnsLstChanging = True

            For i = 0 To lst.Columns.Count - 1
                myColumnsLstHalf(i) = lst.Columns(i).Width
                lst.Columns(i).Width = myColumnsLstFull(i)
            Next

            lst.Refresh()
            collapse_att()
            att_bottom = True
            explode_att()

            ' Widths that explode_att leaves on att are saved as Half before the bottom-layout
            ' widths are applied.
            For i = 0 To att.Columns.Count - 1
                myColumnsAttHalf(i) = att.Columns(i).Width
                att.Columns(i).Width = myColumnsAttFull(i)
            Next

            myColumnsLstChanging = False

            att.Refresh()
            att.Focus()
        Else
            ' Collapsing from the bottom saves att's current widths as the Full set.
            For i = 0 To att.Columns.Count - 1
                myColumnsAttFull(i) = att.Columns(i).Width
            Next
            collapse_att()
        End If

        btn_att_explode_r.Checked = Not att_bottom
        btn_att_explode_d.Checked = Not att_bottom

        'add sort arrow
        addSortArrow(Me)
    End Sub

    '###################
    'SPECIAL HEADER
    '###################

    Private Sub create_specialHeader(ByVal buttons As Boolean)
        ' The controls are only built and stored in fields; pnl_specialHeader is not added to any
        ' container here. Each call replaces the fields with new controls.
        specialHeaderBase = New Label
        With specialHeaderBase
            .AutoSize = False
            ' AutoEllipsis cuts long base text with an ellipsis instead of wrapping it.
            .AutoEllipsis = True
            .TextAlign = ContentAlignment.MiddleLeft
            .Dock = DockStyle.Fill
            .Font = New Drawing.Font("Tahoma", 8.25!, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
            .Size = New System.Drawing.Size(0, 18)

            .Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        End With

        specialHeaderText = New Label
        With specialHeaderText
            .AutoSize = False
            .AutoEllipsis = True
            ' With UseMnemonic off, an ampersand in the filter text is shown literally instead of
            ' marking an access key.
            .UseMnemonic = False
            .TextAlign = ContentAlignment.MiddleLeft
            .Dock = DockStyle.Fill
            .Font = New Drawing.Font("Tahoma", 8.25!, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
            .Size = New System.Drawing.Size(0, 18)

            .Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        End With

        pnl_specialHeader = New TableLayoutPanel
        If buttons = True Then
            specialHeaderBaseBtn = New Button
            With specialHeaderBaseBtn
                .Size = New System.Drawing.Size(82, 22)
                .Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
                .TabIndex = 1
                .Text = "LDAP Base"
                .TextAlign = ContentAlignment.MiddleLeft
                .UseVisualStyleBackColor = True
                ' The handlers are attached to the new button instances, so buttons from an
                ' earlier call are not reused.
                AddHandler .Click, AddressOf btn_searchResultBase_Click
            End With

            specialHeaderTextBtn = New Button
            With specialHeaderTextBtn
                .Size = New System.Drawing.Size(68, 22)
                .Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
                .TabIndex = 2
                .Text = "LDAP Filter"
                .TextAlign = ContentAlignment.MiddleLeft
                .UseVisualStyleBackColor = True
                AddHandler .Click, AddressOf btn_searchResultFilter_Click
            End With

            specialHeaderTextDDBtn = New Button
            With specialHeaderTextDDBtn
                .Image = My.Resources.Arrow_Down_System
                .Size = New System.Drawing.Size(39, 22)
                specialHeaderTextBtn.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
                ' The drop-down button sits at x=43 inside the 82 px panel cell, so it ends at the
                ' cell's right edge (43+39=82).
                .Location = New System.Drawing.Point(43, 0)
                .TabIndex = 3
                .Text = "     "
                .UseVisualStyleBackColor = True
                AddHandler .Click, AddressOf btn_searchResultFilterDD_Click
            End With

            pnl_specialHeaderBtns = New Panel
            With pnl_specialHeaderBtns
                .Controls.Add(specialHeaderTextBtn)
                .Controls.Add(specialHeaderTextDDBtn)
                .Margin = New System.Windows.Forms.Padding(0, 0, 0, 0)
            End With

            ' The layout is a fixed 82 px button column beside a filling label column, with two
            ' fixed 22 px rows: base on the first row and filter on the second.
            With pnl_specialHeader
                .ColumnCount = 2
                .RowCount = 2
                .ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 82.0!))
                .ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100.0!))
                .RowStyles.Add(New RowStyle(SizeType.Absolute, 22.0!))
                .RowStyles.Add(New RowStyle(SizeType.Absolute, 22.0!))
                .Controls.Add(specialHeaderBaseBtn, 0, 0)
                .Controls.Add(pnl_specialHeaderBtns, 0, 1)
                .Controls.Add(specialHeaderBase, 1, 0)
                .Controls.Add(specialHeaderText, 1, 1)
                .Margin = New System.Windows.Forms.Padding(1, 0, 0, 0)
            End With
        Else
            ' Without buttons, the layout is one column with the two labels splitting the height
            ' evenly.
            With pnl_specialHeader
                .ColumnCount = 1
                .RowCount = 2
                .ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100.0!))
                .RowStyles.Add(New RowStyle(SizeType.Percent, 50.0!))
                .RowStyles.Add(New RowStyle(SizeType.Percent, 50.0!))
                .Controls.Add(specialHeaderBase, 0, 0)
                .Controls.Add(specialHeaderText, 0, 1)
                .Margin = New System.Windows.Forms.Padding(0, 3, 0, 0)
            End With
        End If

        With pnl_specialHeader
            .Size = New System.Drawing.Size(10, 10)
            .Dock = DockStyle.Fill
            .Location = New System.Drawing.Point(0, 0)
            ' This margin replaces the one set in either branch, so both layouts get a 3 px top
            ' margin.
            .Margin = New System.Windows.Forms.Padding(0, 3, 0, 0)
        End With
    End Sub
End Class
