Option Compare Text

Partial Public Class dlg_attributes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds objectClass from the chosen class, its auxiliary list and their parents, then
    ''' restarts the timer so the attribute list refreshes once typing settles.
    ''' </summary>
    Private Sub cmb_class_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_class.TextChanged

        objClass = cmb_class.Text
        focusAtt = ""

        Dim ub As Integer
        Dim jAux As Integer
        Dim iAux As Integer
        Dim c() As String
        ReDim c(0)
        c(0) = objClass
        auxArray = New Hashtable

        If addObjectClass = False Then
            '	find all auxItems for these classes, put them in auxArray
            If G_schema(parentLex.schIdx)(5).ContainsKey(objClass) Then
                ReDim Preserve c(UBound(G_schema(parentLex.schIdx)(5)(objClass)(4)) + 1)

                For jAux = 0 To UBound(G_schema(parentLex.schIdx)(5)(objClass)(4))
                    c(jAux + 1) = G_schema(parentLex.schIdx)(5)(objClass)(4)(jAux)
                Next

                ' ub is fixed here, so classes appended during the loop are never scanned for
                ' their own parents.
                ub = UBound(c)  		' note c() changes as we loop through it
                For jAux = 0 To ub
                    For iAux = 0 To UBound(G_schema(parentLex.schIdx)(5)(c(jAux))(5))
                        ' With dirType 2 nothing is appended to c, so the same parent can match
                        ' again; the auxArray check keeps it from being added twice.
                        If Array.IndexOf(c, G_schema(parentLex.schIdx)(5)(c(jAux))(5)(iAux)) < 0 Then
                            ' add the new class name to the end of the list
                            If Not dirType = 2 Then
                                ReDim Preserve c(UBound(c) + 1)
                                c(UBound(c)) = G_schema(parentLex.schIdx)(5)(c(jAux))(5)(iAux)
                            End If
                            ' need to add attributes for that class
                            ' use the auxArray to avoid repeating attributes for different classes
                            If auxArray.ContainsKey(G_schema(parentLex.schIdx)(5)(c(jAux))(5)(iAux)) = False Then
                                auxArray.Add(G_schema(parentLex.schIdx)(5)(c(jAux))(5)(iAux), 0)
                            End If
                        End If
                    Next
                Next
            End If
        End If

        ' clear the attributes hashTable, the select handler will repopulate it
        attributes.Clear()

        ' always add the new object class to the attributes
        attributes.Add("objectClass", c)

        ' make sure the select handler gets launched
        timer_objectclass.Stop()
        ' Stopping and toggling Enabled restarts the interval, so the tick counts from the latest
        ' change rather than the first.
        timer_objectclass.Enabled = False
        timer_objectclass.Enabled = True
        timer_objectclass.Start()

    End Sub

    Private Sub txt_rdn_Key(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_rdn.KeyDown

        ' btn_ok_Click receives Nothing for both sender and args.
        If e.KeyCode = Keys.Enter Then btn_ok_Click(Nothing, Nothing)

    End Sub

    Private Sub txt_rdn_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_rdn.TextChanged

        ' Text set before init completes is ignored.
        If initComplete Then

            If othersAreChanging Then Exit Sub
            If multiEdit Then Exit Sub
            If addObjectClass Then Exit Sub

            Dim row As System.Windows.Forms.ListViewItem
            Dim label As String
            Dim objectGUID As Object
            Dim selLen As Integer
            Dim selStart As Integer
            Dim value As Object
            Dim RDN As Object
            ' Escaped "\=" is swapped for a placeholder so it does not split; "cn=a\=b" gives
            ' label "cn" and value "a\=b". Text after a second plain "=" is dropped.
            Dim parts() As String = Split(Replace(txt_rdn.Text, "\=", "~~e~~", 1, -1, CompareMethod.Text), "=", -1, CompareMethod.Text)
            If parts.Length > 1 AndAlso parts(1).Length > 0 Then

                If parts(0).Length > 0 Then
                    label = Replace(parts(0), "~~e~~", "\=", 1, -1, CompareMethod.Text)
                Else
                    label = ""
                End If

                ' Under Option Compare Text this test ignores case, so changing only the case of
                ' the label keeps the old entry.
                If Not oldLabel = label Then
                    If attributes.ContainsKey(oldLabel) Then attributes.Remove(oldLabel)
                End If
                oldLabel = label

                If Not label = "" Then

                    RDN = Replace(parts(1), "~~e~~", "\=", 1, -1, CompareMethod.Text)
                    value = unescape_dn(CStr(RDN))

                    If IsNothing(RDN) Then RDN = ""
                    objectGUID = ""

                '	overtype the label and RDN value in the attributes section
                    For Each row In att.Items

                        If LCase(row.Text) = LCase(label) Then

                            ' strange, but case must match label for some LDAP directories
                            label = row.Text

                            ' Assigning Text resets the selection, so it is saved and put back.
                            selStart = txt_rdn.SelectionStart     				' stash the cursor position
                            selLen = txt_rdn.SelectionLength
                            ' Setting txt_rdn.Text re-enters this handler; the flag makes that
                            ' call exit at once.
                            othersAreChanging = True
                            txt_rdn.Text = label & "=" & RDN
                            txt_rdn.SelectionStart = selStart       			' restore the cursor position
                            txt_rdn.SelectionLength = selLen
                            othersAreChanging = False

                            objectGUID = row.SubItems(1).Tag
                            row.SubItems(1).Text = value
                            row.SubItems(1).Tag = value
                            ' Size is the length of the escaped text, not of the unescaped value.
                            row.SubItems(CLM_SIZE).Text = RDN.Length
                            row.Tag = row.Tag And &HFFFFFF7F				' Not ATT_STATIC
                            row.Tag = row.Tag And &HFFFFFBFF				' Not ATT_FORCE_BINARY
                            row.Tag = row.Tag And &HFFFFFDFF
                            row.Tag = row.Tag And &HFFFFFFBF

                            Exit For

                        End If

                    Next

                    ' overtype the label and RDN in the attributes hashTable
                    If attributes.ContainsKey(label) Then attributes.Remove(label)
                    attributes.Add(label, New String() {value})

                End If

            End If

        End If

    End Sub

End Class
