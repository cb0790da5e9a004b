Option Compare Text
Option Strict Off
Option Explicit On

Imports System.DirectoryServices.Protocols

Partial Module mod_ldap

    ''******************************************************************
    ''*  NAME    : move_obj                                          **
    ''*  RETURN  : true if successfull, false if failed or abortd    **
    ''******************************************************************
    Function move_obj(ByVal ldapCon As LdapConnection, ByVal objDN As String, ByVal destContainerDN As String, ByVal cloneSubTree As Boolean, ByVal ldapPageSize As Integer, ByVal parentForm As System.Windows.Forms.Form, ByVal ari As Boolean, ByRef result As DialogResult, ByVal pgb As ProgressBar) As Boolean
        Dim dlg_msgbox1 As dlg_msgbox
        Dim errMsg As String

        Dim ldapSearchRequest As SearchRequest = Nothing
        Dim ldapModDNRequest As ModifyDNRequest
        Dim ldapSearchResponse As SearchResponse = Nothing

        errMsg = Nothing

        Dim destRdnDn = get_rdn(objDN)

        result = DialogResult.None

        'moving entry
        Try
            ldapModDNRequest = New ModifyDNRequest(objDN, destContainerDN, destRdnDn)
            ldapCon.SendRequest(ldapModDNRequest)

        Catch dirEx As DirectoryOperationException
            If Not IsNothing(dirEx.Response) Then
                ' Only these two result codes lead to the subtree copy; any other directory error
                ' falls through to the error dialog below.
                If dirEx.Response.ResultCode = ResultCode.NotAllowedOnNonLeaf OrElse dirEx.Response.ResultCode = ResultCode.AffectsMultipleDsas Then

                    If cloneSubTree Then

                        'doing subtree move by copying each entry and then deleting top level one
                        'first of all verify again that the destination object does not exist, just in paranoia
                        Try
                            'Look for the destination object
                            ldapSearchRequest = New SearchRequest(destRdnDn & "," & destContainerDN, "(objectClass=*)", System.DirectoryServices.Protocols.SearchScope.Base, "objectClass")
                            ' A failing lookup is swallowed, so a missing destination, which the
                            ' server may report as an error, lets the copy go ahead.
                            ldapSearchResponse = CType(ldapCon.SendRequest(ldapSearchRequest), System.DirectoryServices.Protocols.SearchResponse)
                            If ldapSearchResponse.Entries.Count > 0 Then
                                errMsg = "[68] Object already exists."
                                GoTo objAddEx
                            End If

                        Catch ex As Exception

                        End Try

                        If G_subtreeCloneAsk
                            Dim dlg As New dlg_msgbox("Object Move", "The directory server doesn't allow direct moving of objects that contain child objects (Error 66 - ""Not allowed on non-leafs"")." & vbCrLf & vbCrLf & "LEX can move this object by creating a subtree in the destination and moving all the leaf objects to this subtree." & vbCrLf & vbCrLf & "Please note that all the container objects will be NEW objects with NEW attributes (like IDs, GUIDs, ACLs...)! Do you want to proceed?", _
                                  "", MsgBoxStyle.Exclamation, MsgBoxStyle.YesNo, True, False, parentForm, 420, 170, 0)

                            dlg.ShowDialog()
                            ' Ticking the box turns off this prompt for the rest of the session;
                            ' later subtree moves then go ahead without asking.
                            G_subtreeCloneAsk = Not dlg.chk_warning.Checked
                            cloneSubTree = dlg.DialogResult = DialogResult.Yes
                        Else
                            cloneSubTree = True
                        End If

                        If cloneSubTree Then
                            Return move_rename_subtree(ldapCon, objDN, destContainerDN, destRdnDn, ldapPageSize, parentForm, ari, result, pgb)
                        Else
                            ' A declined subtree copy returns False without a dialog and leaves
                            ' result as None.
                            Return False
                        End If
                    End If

                End If
            End If

            'If we arrive to here then the error is from the direct move
            errMsg = tidyError(dirEx)
            GoTo objAddEx

        Catch ex As Exception
            errMsg = tidyError(ex)
            GoTo objAddEx
        End Try

        Return True

objAddEx:
        dlg_msgbox1 = New dlg_msgbox("Attribute Move Error", _
                 "Could not move obj  <" & tailorString(objDN, 240) & ">" & vbCrLf & "to container  <" & tailorString(destContainerDN, 295) & ">  " & _
                 vbCrLf & vbCrLf & "Error message:", errMsg,
                  MsgBoxStyle.Critical, IIf(ari, MsgBoxStyle.AbortRetryIgnore, MsgBoxStyle.OkOnly), False, True, parentForm, 425, 205, 60)

        ' result passes the button the user pressed back to the caller.
        result = dlg_msgbox1.ShowDialog()

        Return False

    End Function
    Function move_rename_subtree(ByVal ldapCon As LdapConnection, ByVal objDN As String, ByVal destContainerDN As String, ByVal destRDN As String, ByVal ldapPageSize As Integer, ByVal parentForm As System.Windows.Forms.Form, ByVal ari As Boolean, ByRef result As DialogResult, ByVal pgb As ProgressBar) As Boolean

        Dim errMsg As String = Nothing

        Dim objChildsDn As String() = Nothing

        Dim objToMoveDN() As String = New String() {}
        Dim objToCreateDN() As String = New String() {}


        Dim ht As New Hashtable

        Dim d As Integer, i As Integer

        ''variables for the progress bar
        Dim progbar As Boolean = Not (IsNothing(pgb) OrElse pgb.Visible)
        Dim dn As String
        d = 0
        result = DialogResult.None

        ' Escaped commas are masked so that InStr and Mid below split only on real RDN separators;
        ' the same masking is applied to each child before comparing against this value.
        dn = Replace(objDN, "\,", "~~c~~")

        ' A DN with no unescaped comma has a single RDN and no parent to move from.
        If InStr(dn, ",", vbTextCompare) = 0 Then
            errMsg = "Cannot move root obj in a directory tree."
            GoTo subMovEx
        End If

        If destRDN = "" Then
            destRDN = get_rdn(objDN)
        End If

        '* look for subtree to move
        get_childs(ldapCon, objDN, True, ldapPageSize, objChildsDn)

        Dim b As String

        ' The create loop walks this array backwards and the delete loop forwards, so both rely on
        ' this sort placing children before their parents.
        Array.Sort(objChildsDn, New deepTreeSort)

        '' split the subtree into containers and leaf objects
        For i = 0 To objChildsDn.Length - 1

            My.Application.DoEvents()

            If StrComp(objChildsDn(i), objDN, vbTextCompare) Then
                ' ht holds every ancestor of each leaf seen so far, so a container is listed as
                ' one only if a leaf below it came earlier in the sorted order; an entry with no
                ' children is treated as a leaf and moved as a whole.
                If ht.ContainsKey(objChildsDn(i)) Then
                    '' cont object, 1st create containers from father to son
                    '' then move leaf objects, then delete containers son to father
                    ReDim Preserve objToCreateDN(UBound(objToCreateDN) + 1)
                    objToCreateDN(UBound(objToCreateDN)) = objChildsDn(i)
                Else
                    '' leaf object
                    ReDim Preserve objToMoveDN(UBound(objToMoveDN) + 1)
                    objToMoveDN(UBound(objToMoveDN)) = objChildsDn(i)

                    b = Replace(objChildsDn(i), "\,", "~~c~~")

                    '' start adding containers and their container fathers to the subtree hashtable
                    '' until the root of the original subtree,
                    '' the root of the subtree is treated separately first
                    While StrComp(b, dn, vbTextCompare) AndAlso InStr(b, ",") > 0

                        ' Strips the first RDN to climb one level, stopping at the subtree root.
                        ' For leaf cn=a,ou=b,ou=r,dc=x under root ou=r,dc=x it adds
                        ' ou=b,ou=r,dc=x, then ou=r,dc=x; the root itself is skipped by the check
                        ' above.
                        b = Mid(b, InStr(b, ",") + 1)
                        If Not ht.ContainsKey(Replace(b, "~~c~~", "\,")) Then
                            ht.Add(Replace(b, "~~c~~", "\,"), 0)
                        End If

                    End While
                End If
            End If

        Next

        ''open progress bar to copy data
        If progbar Then
            ' Each container is created once and deleted once, and each leaf is moved once: 3
            ' containers and 10 leaves give a maximum of 16.
            pgb.Maximum = (2 * objToCreateDN.Length) + objToMoveDN.Length
            pgb.Value = 0

            pgb.Visible = True

        End If

        Dim replName As String

        ''this first copy creates the root of the subtree with the new name.
        If Not copy_obj(ldapCon, objDN, destRDN & "," & destContainerDN, parentForm, ari, result) Then GoTo subMovEnd

        ''create containers from father to son (array backwards is father to son)
        For i = objToCreateDN.Length - 1 To 0 Step -1
            'replace old root name with new name
            replName = replace_root_dn(objToCreateDN(i), objDN, destRDN & "," & destContainerDN)

            ' On failure the entries already created or moved stay where they are, and result
            ' holds the choice made in copy_obj's dialog.
            If Not copy_obj(ldapCon, objToCreateDN(i), replName, parentForm, ari, result) Then GoTo subMovEnd
            ''->update progress bar
            If progbar Then pgb.Value = d
            d = d + 1
        Next

        ''move leaf objects
        For i = objToMoveDN.Length - 1 To 0 Step -1
            My.Application.DoEvents()

            'replace old root name with new name
            replName = replace_root_dn(objToMoveDN(i), objDN, destRDN & "," & destContainerDN)

            ''Also the destination container where all other containers will go needs to be updated.
            '' this makes sure the same container structure gets moved.

            replName = get_container(replName)

            ' cloneSubTree is False here, so a leaf that the server refuses to move is reported in
            ' a dialog instead of starting another subtree copy.
            If Not move_obj(ldapCon, objToMoveDN(i), replName, False, ldapPageSize, parentForm, ari, result, Nothing) Then GoTo subMovEnd
            ''->update progress bar
            If progbar Then pgb.Value = d
            d = d + 1
        Next

        ''delete containers from son to father
        For i = 0 To objToCreateDN.Length - 1

            ''retry the delete silently until it succeeds or the timeout expires
            Dim bo As Boolean = False
            ' Each delete is retried silently, once a second, for up to C_longLDAPTimeout seconds
            ' before a dialog is shown.
            Dim currT As Date = Now
            Dim currTime = currT.Ticks
            Dim currTs = New TimeSpan(Now.Ticks - currTime)

            While Not bo AndAlso currTs.TotalSeconds < C_longLDAPTimeout
                bo = delete_obj(ldapCon, objToCreateDN(i), True, parentForm, True, result)
                currTs = New TimeSpan(Now.Ticks - currTime)
                If Not bo Then
                    delay(1)
                End If
            End While

            ''If the while loop timed out then we try an abort or retry option
            If Not bo Then
                ' After the timeout the delete is repeated with its dialog, so result carries the
                ' user's abort, retry or ignore choice back to the caller.
                If Not delete_obj(ldapCon, objToCreateDN(i), False, parentForm, ari, result) Then GoTo subMovEnd
            End If

            ''->update progress bar
            If progbar Then pgb.Value = d
            d = d + 1
        Next

        '* finally delete the root of the tree
        If Not delete_obj(ldapCon, objDN, False, parentForm, ari, result) Then GoTo subMovEnd

        ''->update progress bar
        If progbar Then pgb.Visible = False

        Return True

subMovEx:

        Dim dlg_msgbox1 = New dlg_msgbox("Subtree Move/Rename Error", _
                "Could not copy tree  <" & tailorString(objDN, 240) & ">" & vbCrLf & "to container  <" & tailorString(destContainerDN, 295) & ">  " & _
                vbCrLf & vbCrLf & "Error message:", errMsg,
                 MsgBoxStyle.Critical, IIf(ari, MsgBoxStyle.AbortRetryIgnore, MsgBoxStyle.OkOnly), False, True, parentForm, 425, 205, 60)
        result = dlg_msgbox1.ShowDialog

subMovEnd:

        If progbar Then pgb.Visible = False

        Return False

    End Function


    Function delete_obj(ByVal ldapCon As LdapConnection, ByVal objDN As String, ByVal silent As Boolean, ByVal parentForm As System.Windows.Forms.Form, ByVal ari As Boolean, ByRef result As DialogResult) As Boolean

        result = DialogResult.None

        Dim errMsg As String
        Try

            Dim delRequest = New DeleteRequest(objDN)
            Dim delResponse As DeleteResponse = CType(ldapCon.SendRequest(delRequest), DeleteResponse)

            ' A response that is not Success is handled like a thrown error.
            If delResponse.ResultCode <> ResultCode.Success Then
                errMsg = tidyError(delResponse)
                GoTo objDelEx
            End If

        Catch ex As Exception
            errMsg = tidyError(ex)
            GoTo objDelEx

        End Try

        Return True

objDelEx:

        ' A silent delete shows no dialog and leaves result as None, so callers can retry without
        ' prompting the user.
        If Not silent Then
            Dim dlg_msgbox1 = New dlg_msgbox("Object Delete Error", _
                    "Could not delete obj  <" & tailorString(objDN, 240) & ">" & _
                    vbCrLf & vbCrLf & "Error message:", errMsg,
                     MsgBoxStyle.Critical, IIf(ari, MsgBoxStyle.AbortRetryIgnore, MsgBoxStyle.OkOnly), False, True, parentForm, 425, 205, 60)
            result = dlg_msgbox1.ShowDialog()
        End If

        Return False

    End Function

    Function copy_obj(ByVal ldapCon As LdapConnection, ByVal sourceDn As String, ByVal destDn As String, ByVal parentForm As System.Windows.Forms.Form, ByVal ari As Boolean, ByRef result As DialogResult) As Boolean


        Dim errMsg As String = Nothing

        Dim i As Integer
        Dim attr As DirectoryAttribute
        Dim ldapSearchRequest As SearchRequest = Nothing
        Dim ldapSearchResponse As SearchResponse = Nothing
        Dim addAtts() As DirectoryAttribute = New DirectoryAttribute() {}

        ''this code limits to single valued attributes, so its only designed
        ''to create containers.

        ''here the application finds the new name that will be used to rename the rdn att in the copy
        ''applications parse only the first component of the destination name
        ''and ignores the case of the RDN attribute

        Dim destLHS As String = Replace(Split(Replace(destDn, "\,", "~~c~~"), ",")(0), "~~c~~", ",")
        ' The name attribute and value come from the first '=' in the first RDN: for destDn
        ' ou=New,dc=x they are "ou" and "New".
        Dim destLHSatt As String = Replace(Split(Replace(destLHS, "\=", "~~c~~"), "=")(0), "~~c~~", "\=")
        Dim destLHSval As String = Replace(Split(Replace(destLHS, "\=", "~~c~~"), "=")(1), "~~c~~", "\=")

        Try
            'retrieve source details to build the copy

            ldapSearchRequest = New SearchRequest(sourceDn, "(objectClass=*)", System.DirectoryServices.Protocols.SearchScope.Base)

            ldapSearchResponse = CType(ldapCon.SendRequest(ldapSearchRequest), System.DirectoryServices.Protocols.SearchResponse)

            If ldapSearchResponse.Entries.Count = 0 Then
                errMsg = "Could not read existing container attributes: Object " & sourceDn & " not found."
                GoTo objCreEx
            End If


        Catch ex As Exception
            errMsg = tidyError(ex) & vbCrLf & vbCrLf & "LEX internals: Error raised in read existing att operation"
            GoTo objCreEx

        End Try

        Try
            'create att collection then command
            ReDim addAtts(ldapSearchResponse.Entries(0).Attributes.Count - 1)

            i = 0

            For Each attr In ldapSearchResponse.Entries(0).Attributes.Values

                ' Under Option Compare Text this comparison ignores case, so the naming attribute
                ' is matched whatever its spelling on the source.
                If attr.Name = destLHSatt Then
                    ' The copy takes the new RDN value as a single value in place of the source's
                    ' naming attribute.
                    addAtts(i) = New DirectoryAttribute(destLHSatt, destLHSval)
                Else
                    addAtts(i) = attr
                End If

                i = i + 1

            Next

            Dim ldapaddRequest = New AddRequest(destDn, addAtts)

            ldapCon.SendRequest(ldapaddRequest)

        Catch ex As Exception
            errMsg = tidyError(ex) & vbCrLf & vbCrLf & "LEX internals: Error raised in create obj operation"
            GoTo objCreEx

        End Try

        Return True

objCreEx:
        Dim dlg_msgbox1 = New dlg_msgbox("Copy Obj Error", _
                 "Could not copy obj  <" & tailorString(sourceDn, 240) & ">" & vbCrLf & "to destination  <" & tailorString(destDn, 290) & ">  " & _
                 vbCrLf & vbCrLf & "Error message:", errMsg, _
                  MsgBoxStyle.Critical, IIf(ari, MsgBoxStyle.AbortRetryIgnore, MsgBoxStyle.OkOnly), False, True, parentForm, 425, 205, 60)
        result = dlg_msgbox1.ShowDialog

        Return False

    End Function


End Module
