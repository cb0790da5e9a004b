' Converts an integer access mask and an optional scope string into checkbox flags and a scope
' label, and converts checkbox states and a scope string back into a mask. aceMask_to_boolarray
' returns eight slots: flags in slots 0–6 and a label in slot 7. chkboxes_to_ace_mask reads
' Checked from seven objects and returns a mask and an empty-scope flag through ByRef parameters.
' The labels the first method writes are the strings the second recognises, so choosing a label
' maps back to an empty scope. Option Compare Text makes every = and Select Case string test here
' case-insensitive.
Option Compare Text

Partial Module mod_ad
#Region "ACLs"

    ''' <summary>
    ''' Known whole-mask values are matched first, and any other mask is split by bit. Slot 1
    ''' follows bit 16, slot 2 bit 32, slot 3 bit 4, slot 4 bit 1 and slot 5 bit 2, the same bits
    ''' chkboxes_to_ace_mask builds from inputs 1 to 5. Slot 6 marks a mask that single flags cannot
    ''' show.
    ''' </summary>
    Public Function aceMask_to_boolarray(ByVal parentLex As lex, _
                                         ByVal aceRights As Integer, _
                                         ByVal aceScopeObject As String) As Object()
        Dim schIdx As Integer = parentLex.schIdx

        Dim typeCheck As Boolean = False
        Dim tryChildRecurse As Boolean = False
        Dim trig As Boolean

        ' Seven False flags and an empty label; any slot not set below is returned unchanged.
        Dim result() As Object = New Object() {False, False, False, False, False, False, False, ""}

        ' Every bit of &HF01FF must be present; with extra bits or a non-empty scope only slots 0
        ' and 6 survive the last block.
        If (aceRights And &HF01FF) = &HF01FF Then
            result(0) = True
            result(6) = True

            ' Only the exact mask &HF01FF with an empty scope sets every flag; tryChildRecurse
            ' then stops the last block from clearing them.
            If (aceRights And Not &HF01FF) = 0 AndAlso aceScopeObject = "" Then
                result(1) = True
                result(2) = True
                result(3) = True
                result(4) = True
                result(5) = True
                tryChildRecurse = True
            End If
        ElseIf (aceRights And &H10000000) = &H10000000 Then
            result(0) = True
            result(6) = True

            If (aceRights And Not &HF01FF) = 0 AndAlso aceScopeObject = "" Then
                result(1) = True
                result(2) = True
                result(3) = True
                result(4) = True
                result(5) = True
                tryChildRecurse = True
            End If
        ElseIf aceScopeObject = "" AndAlso (aceRights = 131092 OrElse aceRights = 131220 OrElse aceRights = 40 OrElse aceRights = 131112) Then
            result(1) = (aceRights = 131092) OrElse (aceRights = 131220)
            result(2) = (aceRights = 40) OrElse (aceRights = 131112)
        ElseIf aceScopeObject = "" AndAlso (aceRights = 131132 OrElse aceRights = 131260) Then
            ' 131132 is what chkboxes_to_ace_mask emits when inputs 1 and 2 are both checked with
            ' an empty scope.
            result(1) = True
            result(2) = True
        ElseIf aceScopeObject = "" AndAlso (aceRights = 65602 OrElse aceRights = 65600 OrElse aceRights = 65538) Then
            result(5) = True
            Select Case aceRights
                Case 65602
                    result(7) = "Object and subtree"
                Case 65600
                    result(7) = "Entire subtree"
                Case 65538
                    result(7) = "Object and childs"
            End Select
        Else
            ' Counts the bit groups present: 1/2, 16/32, 256, 8, 65536 and 64. Example: aceRights
            ' = 17 (bits 1 and 16) gives 2, so slot 6 is set and the last block leaves only slot
            ' 6.
            Dim rightGroupCount As Integer = 0
            If (aceRights And 1) <> 0 OrElse (aceRights And 2) <> 0 Then rightGroupCount += 1
            If (aceRights And 16) <> 0 OrElse (aceRights And 32) <> 0 Then rightGroupCount += 1
            If (aceRights And 256) <> 0 Then rightGroupCount += 1
            If (aceRights And 8) <> 0 Then rightGroupCount += 1
            If (aceRights And 65536) <> 0 Then rightGroupCount += 1
            If (aceRights And 64) <> 0 Then rightGroupCount += 1

            If rightGroupCount > 1 Then
                result(6) = True
                result(7) = ""
            Else
                ' With at most one group present, at most one block below fills flags and the
                ' label. Example: aceRights = 3 with an empty scope gives slots 4 and 5 and the
                ' label "All child objects".
                If (aceRights And 1) <> 0 OrElse (aceRights And 2) <> 0 Then
                    result(4) = ((aceRights And 1) <> 0)
                    result(5) = ((aceRights And 2) <> 0)

                    If aceScopeObject = "" Then
                        result(7) = "All child objects"
                    Else
                        result(7) = "'" & get_ad_class_attr_by_guid(parentLex, aceScopeObject, True) & "' objects"
                    End If
                End If

                If (aceRights And 16) <> 0 OrElse (aceRights And 32) <> 0 Then
                    result(1) = ((aceRights And 16) <> 0)
                    result(2) = ((aceRights And 32) <> 0)

                    If aceScopeObject = "" Then
                        result(7) = "All properties"
                    Else
                        trig = False
                        ' Takes the first entry of G_schema(schIdx)(12)(7) whose element 1 equals
                        ' &H30 (bits 16 and 32) and whose key or element 0 matches the scope,
                        ' ignoring case. That entry's key becomes the label; with no match, an
                        ' attribute name is fetched for the scope.
                        For Each key As String In G_schema(schIdx)(12)(7).Keys
                            If G_schema(schIdx)(12)(7)(key)(1) = &H30 Then
                                If key.ToLower <> aceScopeObject.ToLower Then
                                    If LCase(G_schema(schIdx)(12)(7)(key)(0)) <> aceScopeObject.ToLower Then
                                        Continue For
                                    End If
                                End If
                                trig = True : result(7) = key : Exit For
                            End If
                        Next
                        If Not trig Then result(7) = "'" & get_ad_class_attr_by_guid(parentLex, aceScopeObject, False) & "' attribute"
                    End If
                End If

                If (aceRights And 8) <> 0 Then
                    result(6) = True

                    If aceScopeObject = "" Then
                        result(7) = "All validated writes"
                    Else
                        trig = False
                        ' This uses the same search with element 1 equal to 8; without a match,
                        ' the raw scope string is the label.
                        For Each key As String In G_schema(schIdx)(12)(7).Keys
                            If G_schema(schIdx)(12)(7)(key)(1) = &H8 Then
                                If key.ToLower <> aceScopeObject.ToLower Then
                                    If LCase(G_schema(schIdx)(12)(7)(key)(0)) <> aceScopeObject.ToLower Then
                                        Continue For
                                    End If
                                End If
                                trig = True : result(7) = key : Exit For
                            End If
                        Next
                        If Not trig Then result(7) = aceScopeObject
                    End If
                End If

                If (aceRights And 65536) <> 0 Then
                    result(5) = True
                    result(7) = ""
                End If

                If (aceRights And 64) <> 0 Then
                    result(5) = True
                    result(7) = "Entire subtree"
                End If

                If (aceRights And 256) <> 0 Then
                    ' typeCheck holds only for exactly 256, which spares the flags from the last
                    ' block. The search here runs even when the scope is empty.
                    typeCheck = (aceRights = 256)

                    result(6) = True
                    trig = False
                    For Each key As String In G_schema(schIdx)(12)(7).Keys
                        If G_schema(schIdx)(12)(7)(key)(1) = &H100 Then
                            If key.ToLower <> aceScopeObject.ToLower Then
                                If LCase(G_schema(schIdx)(12)(7)(key)(0)) <> aceScopeObject.ToLower Then
                                    Continue For
                                End If
                            End If
                            trig = True : result(7) = key : Exit For
                        End If
                    Next
                    If Not trig Then result(7) = aceScopeObject
                End If
            End If

            ' Bit 4 sets slot 3 except for masks 131092 and 131132, which reach this point only
            ' with a non-empty scope.
            If (aceRights And 4) <> 0 AndAlso aceRights <> 131092 AndAlso aceRights <> 131132 Then result(3) = True
            ' Bits 128, 262144 and 524288 only set slot 6, so the last block clears the other
            ' flags and the label.
            If (aceRights And 128) <> 0 Then result(6) = True
            If (aceRights And 262144) <> 0 Then result(6) = True
            If (aceRights And 524288) <> 0 Then result(6) = True
            ' This bit and the two below add flags only while the label is still empty; otherwise
            ' they reset to slot 6 alone. Example: &H40000000 alone sets slots 1 and 2.
            If (aceRights And &H40000000) <> 0 Then
                If result(7) = "" Then
                    result(1) = True
                    result(2) = True
                Else
                    result(1) = False
                    result(2) = False
                    result(3) = False
                    result(4) = False
                    result(5) = False
                    result(6) = True
                    result(7) = ""
                End If
            End If

            If (aceRights And &H20000000) <> 0 Then
                If result(7) = "" Then
                    result(3) = True
                    result(6) = True
                Else
                    result(1) = False
                    result(2) = False
                    result(3) = False
                    result(4) = False
                    result(5) = False
                    result(6) = True
                    result(7) = ""
                End If
            End If

            ' The literal &H80000000 is an Integer equal to -2147483648, so this tests the sign
            ' bit of aceRights.
            If (aceRights And &H80000000) <> 0 Then
                If result(7) = "" Then
                    result(1) = True
                Else
                    result(1) = False
                    result(2) = False
                    result(3) = False
                    result(4) = False
                    result(5) = False
                    result(6) = True
                    result(7) = ""
                End If
            End If
        End If

        ' Slot 6 overrides the per-bit flags unless the mask was exactly 256, or the full mask
        ' with an empty scope. Slot 0 is never cleared here.
        If result(6) AndAlso Not typeCheck AndAlso Not tryChildRecurse Then
            result(1) = False
            result(2) = False
            result(3) = False
            result(4) = False
            result(5) = False
            result(6) = True
            result(7) = ""
        End If

        Return result
    End Function

    ''' <summary>
    ''' Reads inputarray late-bound through Checked, so it needs at least seven elements exposing
    ''' that member. Precedence runs from input 0, to inputs 1 and 2, then 4, then 5, then 3.
    ''' </summary>
    Public Sub chkboxes_to_ace_mask(ByVal inputarray() As Object, _
                                    ByVal scope As String, _
                                    ByRef resultMask As Integer, _
                                    ByRef resultEmptyScope As Boolean)
        Dim cTryCreateChild As Boolean
        Dim cTryControlAccess As Boolean
        Dim cTypeCheck As Boolean = inputarray(0).Checked
        Dim cTryValidatedWrite As Boolean
        Dim cTryChildRecurse As Boolean = inputarray(1).Checked
        Dim cTryDeleteTree As Boolean
        Dim cReadOrWriteProp As Boolean = inputarray(2).Checked

        cTryValidatedWrite = inputarray(3).Checked
        cTryCreateChild = inputarray(4).Checked
        cTryControlAccess = inputarray(5).Checked
        cTryDeleteTree = inputarray(6).Checked

        ' Both outputs are overwritten first; with nothing checked, the mask is 0 and the flag
        ' only shows whether scope is empty.
        resultMask = 0
        resultEmptyScope = scope = ""

        If cTypeCheck Then
            resultMask = &HF01FF
            resultEmptyScope = True
        ElseIf cTryChildRecurse OrElse cReadOrWriteProp Then
            ' An empty scope yields exact masks that aceMask_to_boolarray recognises. Example:
            ' inputs 2 and 3 give 44, which is 40 plus bit 4. Input 3 counts here only when input
            ' 1 is unchecked.
            If scope = "" Then
                If cTryChildRecurse AndAlso cReadOrWriteProp Then
                    resultMask = 131132
                ElseIf cTryChildRecurse Then
                    resultMask = 131092
                ElseIf cTryValidatedWrite Then
                    resultMask = 44
                Else
                    resultMask = 40
                End If
            Else
                ' "All properties" is the label written for bits 16/32 with an empty scope, so it
                ' maps back to an empty scope. Any other text keeps the scope and gets 48, 16 or
                ' 32, plus bit 4 for input 3.
                resultEmptyScope = (scope = "All properties")

                If cTryChildRecurse AndAlso cReadOrWriteProp Then
                    resultMask = 48
                ElseIf cTryChildRecurse Then
                    resultMask = 16
                Else
                    resultMask = 32
                End If

                If cTryValidatedWrite Then resultMask = resultMask Or 4
            End If
        ElseIf cTryCreateChild Then
            ' Likewise, "All child objects" maps back to an empty scope; bit 1 is always set, and
            ' inputs 5 and 3 add bits 2 and 4.
            resultEmptyScope = (scope = "All child objects")
            resultMask = 1
            If cTryControlAccess Then resultMask = resultMask Or 2
            If cTryValidatedWrite Then resultMask = resultMask Or 4
        ElseIf cTryControlAccess Then
            ' Each 65536 label returns its exact mask and marks the scope empty. An empty scope
            ' gives 65536, and any other text gives bit 2 with the scope kept.
            Select Case scope
                Case ""
                    resultMask = 65536
                Case "Entire subtree"
                    resultMask = 65600
                    resultEmptyScope = True
                Case "Object and subtree"
                    resultMask = 65602
                    resultEmptyScope = True
                Case "Object and childs"
                    resultMask = 65538
                    resultEmptyScope = True
                Case Else
                    resultMask = 2
            End Select
            If cTryValidatedWrite Then resultMask = resultMask Or 4
        ElseIf cTryValidatedWrite Then
            ' Input 3 alone produces bit 4 only.
            resultMask = 4
        End If
    End Sub

#End Region
End Module
