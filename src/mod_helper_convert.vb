' Converts between byte arrays, hex and escaped-hex text, display strings, GUID and SID forms,
' time strings, tick counts, epoch seconds, binary digit strings and Base64. The ASCII renderers
' share one rule: bytes below 32 become '.'. The _max variants stop after index 1024 and append
' "...". printout_hex builds its last, partial row from the _part helpers, and octet_cut_aot and
' octet_to_string reuse the ASCII helpers to match headers and as a fallback decoder.
' datetime_to_timestring and datetime_to_epoch add G_timeBias when G_convertToLocalTime is set,
' and their readers subtract it, so the pairs round-trip. Option Compare Text makes every string =
' here case-insensitive.
Option Compare Text

Module mod_helper_convert

    '---------------------------------------------------------------------------'
    ' convert octet to some different string

    Public Function octet_to_hexstr(ByVal octet() As Byte) As String
        Dim i As Integer
        Dim temp_chr As String
        Dim temp_string As String
        temp_string = ""

        For i = 0 To UBound(octet)
            ' Hex gives one digit for values below 16, so the zero pad keeps two characters per
            ' byte: {&H0A, &HFF} gives "0aff", and an empty array gives "".
            temp_chr = Hex(octet(i))
            If temp_chr.Length = 1 Then
                temp_chr = "0" & temp_chr
            End If
            temp_string = temp_string & temp_chr
        Next
        octet_to_hexstr = temp_string.ToLower()

    End Function
    Public Function octet_to_hexstr_blank(ByVal octet() As Byte) As String
        Dim i As Integer
        Dim temp_chr As String
        Dim temp_string As String
        temp_string = ""

        ' An empty array skips both the loop and the trim below, which would otherwise ask Left
        ' for length -1. {1, &HAB} gives "01 ab".
        If octet.Length <> 0 Then
            For i = 0 To UBound(octet)
                temp_chr = Hex(octet(i))
                temp_string = temp_string & Right("0" & temp_chr, 2) & " "
            Next
            temp_string = LCase(Left(temp_string, Len(temp_string) - 1))
        End If
        octet_to_hexstr_blank = temp_string

    End Function
    Public Function octet_to_hexstr_blank_max(ByVal octet() As Byte) As String
        Dim i As Integer
        Dim maxLen As Integer
        ' maxLen is the last index rendered, so at most 1025 bytes (0 to 1024) appear. An empty
        ' array gives UBound -1, which is handled next because the trim at the end needs at least
        ' one byte.
        maxLen = IIf(UBound(octet) > 1024, 1024, UBound(octet)) ' limit 1024
        If maxLen = -1 Then
            octet_to_hexstr_blank_max = ""
            Exit Function
        End If
        Dim temp_chr As String
        Dim temp_string As String
        temp_string = ""
        For i = 0 To maxLen
            temp_chr = Hex(octet(i))
            temp_string = temp_string & Right("0" & temp_chr, 2) & " "
        Next
        octet_to_hexstr_blank_max = LCase(Left(temp_string, Len(temp_string) - 1))
        ' The ellipsis appears only when bytes past the cap were left out.
        If UBound(octet) > 1024 Then octet_to_hexstr_blank_max &= "..."
    End Function
    Public Function octet_to_hexstr_blank_part(ByVal octet() As Byte, ByVal idx As Integer, ByVal len As Integer) As String
        Dim i As Integer
        Dim temp_chr As String
        Dim temp_string As String
        temp_string = ""

        ' Renders len bytes from idx, each followed by a space, the last included: idx 2 and len 2
        ' over {0, 1, &HA, &HB} give "0a 0b ". len 0 returns "", and a range past the array end
        ' throws.
        For i = idx To idx + len - 1
            temp_chr = Hex(octet(i))
            If temp_chr.Length = 1 Then
                temp_chr = "0" & temp_chr
            End If
            temp_string = temp_string & temp_chr & " "
        Next
        octet_to_hexstr_blank_part = temp_string.ToLower()

    End Function
    Public Function octet_to_ascii_max(ByVal octet() As Byte) As String
        Dim i As Integer
        Dim maxLen As Integer
        maxLen = IIf(UBound(octet) > 1024, 1024, UBound(octet)) ' limit 1024
        Dim temp_chr As String
        Dim temp_string As String
        temp_string = ""
        For i = 0 To maxLen
            ' Stops after index 1024 like octet_to_hexstr_blank_max. An empty array needs no guard
            ' here, since the loop does not run and nothing is trimmed.
            If octet(i) < Asc(" ") Then
                temp_chr = "."
            Else
                temp_chr = Chr(octet(i))
            End If
            temp_string = temp_string & temp_chr
        Next
        If UBound(octet) > 1024 Then temp_string = temp_string & "..."
        octet_to_ascii_max = temp_string
    End Function
    Public Function octet_to_ascii(ByVal octet() As Byte) As String
        Dim i As Integer
        Dim temp_chr As String
        Dim temp_string As String
        temp_string = ""

        For i = 0 To UBound(octet)
            ' Bytes from 32 up go through Chr and the rest become '.', so {&H41, &H09} gives "A.".
            If octet(i) < Asc(" ") Then
                temp_chr = "."
            Else
                temp_chr = Chr(octet(i))
            End If
            temp_string = temp_string & temp_chr
        Next
        octet_to_ascii = temp_string

    End Function
    Public Function octet_to_ascii_printable(ByVal octet() As Byte) As String
        Dim i As Integer
        Dim temp_chr As String
        Dim temp_string As String
        temp_string = ""

        For i = 0 To UBound(octet)
            ' A zero byte ends the text as a terminator, so {&H41, 0, &H42} gives "A" and nothing
            ' after the zero is read.
            If octet(i) = 0 Then Exit For

            If octet(i) < Asc(" ") Then
                temp_chr = "."
            Else
                temp_chr = Chr(octet(i))
            End If
            temp_string = temp_string & temp_chr
        Next
        octet_to_ascii_printable = temp_string

    End Function
    Public Function octet_to_ascii_crlf(ByVal octet() As Byte) As String
        Dim i As Integer
        Dim temp_chr As String
        Dim temp_string As String
        temp_string = ""

        For i = 0 To UBound(octet)
            ' LF becomes CRLF and CR is dropped, so both CRLF and bare LF line ends come out as
            ' one CRLF and a lone CR vanishes. Tab is kept before the control-byte rule turns the
            ' rest into '.'.
            If octet(i) = Asc(vbLf) Then
                temp_chr = vbCrLf
            ElseIf octet(i) = Asc(vbCr) Then
                temp_chr = ""
            ElseIf octet(i) = Asc(vbTab) Then
                temp_chr = vbTab
            ElseIf octet(i) < Asc(" ") Then
                temp_chr = "."
            Else
                temp_chr = Chr(octet(i))
            End If
            temp_string = temp_string & temp_chr
        Next
        octet_to_ascii_crlf = temp_string

    End Function
    Public Function octet_to_ascii_part(ByVal octet() As Byte, ByVal idx As Integer, ByVal len As Integer) As String
        Dim i As Integer
        Dim temp_chr As String
        Dim temp_string As String
        temp_string = ""

        ' Uses the same mapping as octet_to_ascii over len bytes from idx. octet_cut_aot compares
        ' its result with the header text, and printout_hex uses it for the partial last row.
        For i = idx To idx + len - 1
            If octet(i) < Asc(" ") Then
                temp_chr = "."
            Else
                temp_chr = Chr(octet(i))
            End If
            temp_string = temp_string & temp_chr
        Next
        octet_to_ascii_part = temp_string

    End Function
    Public Function octet_to_string(ByVal octet() As Byte, ByRef enc As System.Text.Encoding) As String
        ' An empty array reports ASCII and returns "" before any byte is indexed.
        If octet.Length = 0 Then
            enc = System.Text.Encoding.ASCII
            Return ""
        End If
        ' Byte order marks are checked in sequence and stripped from the decoded text, and enc
        ' tells the caller which encoding matched. An array too short for a mark being tested
        ' throws on the index inside this Try and lands in the Catch, which returns the same ASCII
        ' fallback.
        Try

            If octet(0) = &HEF AndAlso octet(1) = &HBB AndAlso octet(2) = &HBF Then
                enc = System.Text.Encoding.UTF8
                Return enc.GetString(octet, 3, octet.Length - 3)
            End If

            If octet(0) = &HFE AndAlso octet(1) = &HFF Then
                enc = System.Text.Encoding.BigEndianUnicode
                Return enc.GetString(octet, 2, octet.Length - 2)
            End If

            ' FF FE opens both the UTF-16 little endian and UTF-32 little endian marks. The
            ' length-4 test keeps a two- or three-byte FF FE array as UTF-16, while FF FE 00 00
            ' falls through to the UTF-32 check.
            If octet(0) = &HFF AndAlso octet(1) = &HFE AndAlso Not (octet.Length >= 4 AndAlso octet(2) = 0 AndAlso octet(3) = 0) Then
                enc = System.Text.Encoding.Unicode
                Return enc.GetString(octet, 2, octet.Length - 2)
            End If

            If octet(0) = &HFF AndAlso octet(1) = &HFE AndAlso octet(2) = 0 AndAlso octet(3) = 0 Then
                enc = System.Text.Encoding.UTF32
                Return enc.GetString(octet, 4, octet.Length - 4)
            End If

            If octet(0) = &H2B AndAlso octet(1) = &H2F AndAlso octet(2) = &H76 Then
                ' UTF-7 marks are 2B 2F 76 followed by one of four bytes, and that fourth byte is
                ' skipped along with the rest of the mark.
                If octet(3) = &H38 OrElse octet(3) = &H39 OrElse octet(3) = &H2B OrElse octet(3) = &H2F Then
                    enc = System.Text.Encoding.UTF7
                    Return enc.GetString(octet, 4, octet.Length - 4)
                End If
            End If

            ' Without a recognised mark the text is built byte by byte by octet_to_ascii_crlf
            ' rather than by Encoding.ASCII, so line ends are normalised and control bytes become
            ' '.'.
            enc = System.Text.Encoding.ASCII
            Return octet_to_ascii_crlf(octet)
        Catch ex As Exception
            enc = System.Text.Encoding.ASCII
            Return octet_to_ascii_crlf(octet)
        End Try
    End Function
    Public Function octet_cut_aot(ByVal octet() As Byte, ByVal cutAOT As Boolean) As Byte()
        ' idx counts the leading bytes to drop. It stays 0 unless cutAOT is set and the header
        ' text matches, in which case the result is a plain copy.
        Dim idx As Integer

        If cutAOT Then

            ' The length check keeps octet_to_ascii_part from reading past a short array, and
            ' Option Compare Text makes the header match ignore case.
            If octet.Length >= "AOT FILE".Length Then
                If octet_to_ascii_part(octet, 0, 8) = "AOT FILE" Then

                    ' Matches the 8-byte header followed by a fixed 12-byte block, then skips 24
                    ' bytes in all, or every byte when fewer remain; the expected string ends in a
                    ' space because octet_to_hexstr_blank_part puts one after every byte.
                    If octet.Length >= 20 AndAlso (octet_to_hexstr_blank_part(octet, 8, 12) = "08 00 00 00 09 00 00 00 10 00 00 00 ") Then
                        idx = Math.Min(24, octet.Length)
                    Else
                        ' When the header is present without the following block, only the eight
                        ' header bytes are dropped.
                        idx = 8
                    End If

                End If
            End If

        End If

        octet_cut_aot = New Byte() {}
        ' The new array holds the bytes after idx: 100 bytes with idx 24 give indices 0 to 75.
        ' When idx equals the length, the upper bound is -1 and an empty array is returned.
        ReDim octet_cut_aot(octet.Length - idx - 1)

        Array.Copy(octet, idx, octet_cut_aot, 0, octet.Length - idx)

    End Function

    '---------------------------------------------------------------------------'
    ' convert string to some different string

    Public Function string_to_octet(ByVal str As String, ByVal enc As System.Text.Encoding) As Byte()
        ' ASCII and Nothing both go to ascii_to_octet, which takes one byte per character from Asc
        ' instead of using Encoding.ASCII.GetBytes, which turns characters above 127 into '?'.
        ' Other encodings are used as given.
        If IsNothing(enc) OrElse enc.Equals(System.Text.Encoding.ASCII) Then
            Return ascii_to_octet(str)
        End If
        Return enc.GetBytes(str)
    End Function

    '---------------------------------------------------------------------------'
    ' convert ascii to some different encode

    Public Function ascii_to_hexstr(ByVal str As String) As String
        Dim i As Integer
        Dim temp_chr As String
        Dim temp_string As String
        temp_string = ""

        For i = 0 To Len(str) - 1
            ' Mid is 1-based, hence i + 1. "AB" gives "4142".
            temp_chr = Hex(Asc(Mid(str, i + 1, 1)))
            temp_string = temp_string & Right("0" & temp_chr, 2)
        Next
        ascii_to_hexstr = LCase(temp_string)

    End Function
    Public Function ascii_to_octet(ByVal str As String) As Byte()
        Dim i As Integer
        ' An upper bound of Length - 1 sizes one byte per character, so an empty string gives an
        ' empty array.
        Dim ret(str.Length - 1) As Byte
        For i = 0 To str.Length - 1
            ret(i) = Asc(Mid(str, i + 1, 1))
        Next
        ascii_to_octet = ret
    End Function

    '---------------------------------------------------------------------------'
    ' convert hexstr to some different encode

    Public Function hexstr_to_ascii(ByVal var_hex As String) As String
        Dim i As Integer
        Dim temp_chr As Integer
        Dim temp_string As String
        temp_string = ""

        ' Reads two hex digits at a time. Codes 32 to 254 become characters, while control codes
        ' and 255 become '.', so "41ff" gives "A.".
        For i = 1 To Len(var_hex) Step 2
            temp_chr = CInt("&H" & Mid(var_hex, i, 2))
            If temp_chr > 31 And temp_chr < 255 Then
                temp_string = temp_string & Chr(temp_chr)
            Else
                temp_string = temp_string & "."
            End If
        Next
        hexstr_to_ascii = temp_string
    End Function
    Public Function hexstr_to_octet(ByVal var_hex As String) As Byte()
        Dim i As Integer
        Dim temp_chr As Integer
        ' An odd number of digits returns an empty array rather than a partial one. "0aff" gives
        ' {&H0A, &HFF}, with (i - 1) / 2 mapping i = 1 and 3 to indices 0 and 1.
        If (var_hex.Length Mod 2 <> 0) Then Return New Byte() {}
        Dim temp_octet(var_hex.Length / 2 - 1) As Byte

        For i = 1 To Len(var_hex) Step 2
            temp_chr = CInt("&H" & Mid(var_hex, i, 2))
            temp_octet((i - 1) / 2) = temp_chr
        Next
        hexstr_to_octet = temp_octet
    End Function
    ''' <summary>
    ''' Builds a dump with hexWidth bytes per row: a decimal offset padded to six digits, then
    ''' uppercase hex bytes, then the ASCII column.
    ''' </summary>
    Public Function printout_hex(ByVal data() As Byte, ByVal hexWidth As Integer) As String
        Dim value As Byte
        Dim i As Integer
        Dim idx As Integer

        Dim x = 0
        idx = data.Length

        Dim hexBytes As Integer

        Dim s = ""
        ' The loop writes full rows only, and the leftover bytes (fewer than hexWidth) are written
        ' after it. When the length is an exact multiple, the last row holds just the offset and
        ' padding.
        Do While x <= idx - hexWidth
            s &= CStr(x).PadLeft(6, "0") & "  "
            Dim hex As String = ""
            Dim ascii As String = ""
            For i = x To x + hexWidth - 1
                value = data(i)
                hex &= value.ToString("X2") & " "
                ascii &= IIf(value < 32, ".", Chr(value))
            Next
            s &= hex & "  " & ascii & vbCrLf
            x += hexWidth
            ' Lets the message loop run whenever the offset is a multiple of 1000; with hexWidth
            ' 16 that is every 2000 bytes.
            If x Mod 1000 = 0 Then
                My.Application.DoEvents()
            End If
        Loop
        s &= CStr(x).PadLeft(6, "0") & "  "
        hexBytes = idx - x
        ' Each missing byte is padded with three spaces, the width of "XX ", so the ASCII column
        ' lines up: with hexWidth 16 and 5 bytes left, 33 spaces follow the hex.
        s &= octet_to_hexstr_blank_part(data, x, hexBytes).ToUpper() & StrDup(3 * (hexWidth - hexBytes), " ")
        s &= "  " & octet_to_ascii_part(data, x, hexBytes)
        s &= StrDup(hexWidth - hexBytes, " ")
        Return s
    End Function
    Public Function hexstring_to_filter(ByVal var_hex As String) As String
        Dim ret As String = ""
        Dim i As Object
        ' Prefixes each pair of hex digits with a backslash, so "4142" gives "\41\42".
        For i = 0 To var_hex.Length - 1 Step 2
            ret &= "\" & var_hex.Substring(i, 2)
        Next
        Return ret
    End Function
    Public Function hexfilter_to_string(ByVal var_str As String) As String
        Dim i As Integer
        Dim ret As String = ""
        ' Walks three characters per escape (a backslash, then two hex digits) and returns "" as
        ' soon as a position lacks the backslash. Each pair goes through hexstr_to_ascii, so
        ' "\41\0a" gives "A.".
        For i = 0 To var_str.Length - 1 Step 3
            If var_str(i) <> "\"c Then
                Return ""
            End If
            ret &= hexstr_to_ascii(var_str.Substring(i + 1, 2))
        Next
        Return ret
    End Function
    Public Function guidoctet_to_guidstring(ByVal guidoctet() As Byte, ByRef guidstring As String) As Boolean
        ' Guid needs exactly 16 bytes and throws on any other length; the caller then gets the
        ' space-separated hex of the bytes along with False.
        Try
            Dim b As System.Guid
            b = New System.Guid(guidoctet)
            guidstring = b.ToString()
            Return True
        Catch ex As Exception
            guidstring = octet_to_hexstr_blank(guidoctet)
            Return False
        End Try
    End Function
    Public Function guidstring_to_guidoctet(ByVal guidstring As String, ByRef guidoctet() As Byte) As Boolean
        Try
            Dim b As System.Guid
            b = New System.Guid(guidstring)
            ' ToByteArray gives the byte order that the Guid(Byte()) constructor reads, so
            ' guidoctet_to_guidstring turns the result back into the same text.
            guidoctet = b.ToByteArray()
            Return True
        Catch ex As Exception
            guidoctet = New Byte() {}
            Return False
        End Try
    End Function
    Public Function sidoctet_to_sidstring(ByVal sidoctet() As Byte, ByRef sidstring As String) As Boolean
        Try
            Dim b As System.Security.Principal.SecurityIdentifier
            ' The binary SID is read from offset 0. On failure the hex of the bytes is returned
            ' with False, as for GUIDs.
            b = New System.Security.Principal.SecurityIdentifier(sidoctet, 0)
            sidstring = b.ToString()
            Return True
        Catch ex As Exception
            sidstring = octet_to_hexstr_blank(sidoctet)
            Return False
        End Try
    End Function
    Public Function sidstring_to_sidoctet(ByVal sidstring As String, ByRef sidoctet() As Byte) As Boolean
        Try
            Dim b As System.Security.Principal.SecurityIdentifier
            b = New System.Security.Principal.SecurityIdentifier(sidstring)
            ' BinaryLength sizes the buffer exactly before GetBinaryForm fills it.
            ReDim sidoctet(b.BinaryLength - 1)
            b.GetBinaryForm(sidoctet, 0)
            Return True
        Catch ex As Exception
            sidoctet = New Byte() {}
            Return False
        End Try
    End Function

    Public Function hexfilter_to_octet(ByVal var_str As String) As Byte()
        Dim i As Integer
        Dim ret() As Byte = New Byte() {}
        ' Uses the same \hh layout as hexfilter_to_string but yields raw byte values. A missing
        ' backslash or an unparsable pair discards everything and returns an empty array.
        For i = 0 To var_str.Length - 1 Step 3
            If var_str(i) <> "\"c Then
                ret = New Byte() {}
                Return ret
            End If
            ' Grows the array by one for each escape; starting from the empty array, UBound -1
            ' becomes 0 on the first pass.
            ReDim Preserve ret(UBound(ret) + 1)
            Try
                ret(UBound(ret)) = CInt("&H" & var_str.Substring(i + 1, 2))
            Catch ex As Exception
                ret = New Byte() {}
                Return ret
            End Try
        Next
        Return ret
    End Function

    Public Function hexstr_to_GUIDString(ByVal var_hex As String) As String
        Dim ret As System.Guid
        Dim temp_guidstr As String
        Dim temp_octet() As Byte = New Byte() {}
        ' Makes one byte per two hex digits. The Guid constructor throws unless there are exactly
        ' 32 digits, and with no Try here the exception reaches the caller.
        ReDim temp_octet(var_hex.Length / 2 - 1)

        Dim i As Integer
        Dim c As Integer
        c = 0
        For i = 1 To Len(var_hex) Step 2
            temp_octet(c) = CInt("&H" & Mid(var_hex, i, 2))
            c = c + 1
        Next

        ret = New System.Guid(temp_octet)
        temp_guidstr = LCase(ret.ToString())
        Return temp_guidstr

    End Function

    '---------------------------------------------------------------------------'
    ' date to string functions

    Public Function datetime_to_timestring(ByVal dt As Date, ByVal timeStringSyntax As Integer) As String
        ' dt is taken as local time and moved to UTC: with a bias of -60, 10:00 becomes 09:00.
        If G_convertToLocalTime Then dt = dt.AddMinutes(G_timeBias)
        Select Case timeStringSyntax
            Case 0 '<filetime>Z
                ' Uses the last two digits of the year. Month, day, hour, minute and second are
                ' each zero-padded to two digits.
                Return _
                Right(dt.Year, 2) & _
                Right("00" & dt.Month, 2) & _
                Right("00" & dt.Day, 2) & _
                Right("00" & dt.Hour, 2) & _
                Right("00" & dt.Minute, 2) & _
                Right("00" & dt.Second, 2) & _
                "Z"

            Case 1 '<GeneralizedTime>Z
                Return _
                dt.Year & _
                Right("00" & dt.Month, 2) & _
                Right("00" & dt.Day, 2) & _
                Right("00" & dt.Hour, 2) & _
                Right("00" & dt.Minute, 2) & _
                Right("00" & dt.Second, 2) & _
                "Z"

            Case 2 '<Postgres>Z, ".0" for Lotus Notes
                ' Same layout as case 1, with a zero fraction before the Z.
                Return _
                dt.Year & _
                Right("00" & dt.Month, 2) & _
                Right("00" & dt.Day, 2) & _
                Right("00" & dt.Hour, 2) & _
                Right("00" & dt.Minute, 2) & _
                Right("00" & dt.Second, 2) & _
                ".0Z"
        End Select
        ' Any other syntax number gives an empty string.
        Return ""
    End Function

    Public Function intervalticks_to_datetime_string(ByVal intervalString As String) As String
        Dim interval As Long
        Try
            interval = CLng(intervalString)
        Catch ex As Exception
            Return "Invalid Date [" & intervalString & "]"
        End Try

        ' Long.MaxValue and 0 get fixed labels instead of a date.
        If interval = Long.MaxValue Then
            Return "Never [0x7FFFFFFF-FFFFFFFFF]"
        End If
        If interval = 0 Then
            Return "No Date [0x00000000-00000000]"
        End If

        Dim minutes, seconds As Object

        Try
            Dim dt As Date
            ' 600,000,000 ticks of 100 ns make a minute, and the fraction of a minute is rounded
            ' to whole seconds. So 900,000,000 ticks give 1.5 minutes, added as 1 minute and 30
            ' seconds after the 1601 origin.
            minutes = interval / 600000000
            seconds = CInt((minutes - Fix(minutes)) * 60)

            dt = New Date(1601, 1, 1, 0, 0, 0)
            dt = dt.AddMinutes(Fix(minutes))
            dt = dt.AddSeconds(Fix(seconds))

            ' Subtracting the bias turns the UTC result into local time. The Date is returned
            ' through implicit conversion to String, so its text follows the current culture.
            If G_convertToLocalTime Then dt = dt.AddMinutes(-G_timeBias)
            Return dt
        Catch ex As Exception
            Return "Invalid Date [" & intervalString & "]"
        End Try

    End Function

    Public Function datetime_to_intervalticks(ByVal dt As Date) As String
        Dim timeorig As New Date(1601, 1, 1, 0, 0, 0)

        ' No bias is applied here, and the span's full tick count in 100 ns units is returned as
        ' text.
        Dim timestamp As TimeSpan = dt - timeorig
        Dim timestampValue As Long = Fix(timestamp.Ticks)

        Return CStr(timestampValue)
    End Function

    Public Function datetime_to_secticks(ByVal dt As Date) As String
        Dim timeorig As New Date(1601, 1, 1, 0, 0, 0)

        Dim timestamp As TimeSpan = dt - timeorig
        Dim timestampValue As Long = 0

        ' Only the span's hour, minute and second parts are used, so days are dropped and the
        ' result is the time of day in ticks at whole-second precision: 01:02:03 gives
        ' 37,230,000,000.
        timestampValue = timestampValue + timestamp.Hours * 36000000000
        timestampValue = timestampValue + timestamp.Minutes * 600000000
        timestampValue = timestampValue + timestamp.Seconds * 10000000

        Return CStr(timestampValue)
    End Function

    Public Function intervalticks_to_interval_string(ByVal intervalLong As Long) As String
        Try
            ' Long.MinValue is checked first because negating it would overflow. Other negative
            ' values are shown by their magnitude.
            If intervalLong = Long.MinValue Then
                Return "Never [0x80000000-000000000]"
            End If
            If intervalLong < 0 Then
                intervalLong = 0 - intervalLong
            End If
            ' Days are padded to at least two digits and the other parts to exactly two:
            ' 36,000,000,000 ticks give "00 days 01 hour 00 minutes 00 seconds".
            Dim timespamvalue As TimeSpan = TimeSpan.FromTicks(intervalLong)
            Return _
            IIf(timespamvalue.Days < 10, "0", "") & timespamvalue.Days & " days " & _
            Right("00" & timespamvalue.Hours, 2) & " hour " & _
            Right("00" & timespamvalue.Minutes, 2) & " minutes " & _
            Right("00" & timespamvalue.Seconds, 2) & " seconds"
        Catch ex As Exception
            Return "Invalid TimeSpan [" & intervalLong & "]"
        End Try
    End Function

    Public Function datetime_to_epoch(ByVal dt As Date) As UInteger
        Dim timeorig As New Date(1970, 1, 1, 0, 0, 0)

        ' As in datetime_to_timestring, dt is treated as local and moved to UTC before counting.
        If G_convertToLocalTime Then dt = dt.AddMinutes(G_timeBias)

        Dim timestamp As TimeSpan = dt - timeorig
        ' Counts whole seconds from the span's parts: one day and one hour give 86400 + 3600 =
        ' 90000.
        Dim timestampValue As UInteger = timestamp.Days * 86400 + timestamp.Hours * 3600 + timestamp.Minutes * 60 + timestamp.Seconds

        Return timestampValue
    End Function

    '---------------------------------------------------------------------------'
    ' string to date functions (inverses of the three above)

    ''' <summary>
    ''' Reverses datetime_to_timestring. Reads UTCTime (YYMMDDhhmm[ss]Z, C_UTCTimeStringRegExp) and
    ''' GeneralizedTime (YYYYMMDDhhmmss[.fraction]Z, C_generalizedTimeStringRegExp), a +hhmm/-hhmm
    ''' offset instead of Z included, as UTC; G_timeBias is taken off only when G_convertToLocalTime
    ''' is set. Two-digit years 00 to 49 are 20xx, 50 to 99 are 19xx. A value that came from the
    ''' server also shows which syntax the server writes (0 UTC, 1 Generalized, 2 with fraction);
    ''' it is kept in parentLex.timeStringSyntax, so datetime_to_timestring writes that form back.
    ''' Returns False, dt unchanged, when the text is no time string.
    ''' </summary>
    Public Function timestring_to_datetime(ByVal timeString As String, ByRef dt As Date, ByVal fromServer As Boolean, ByVal parentLex As lex) As Boolean
        Dim m As System.Text.RegularExpressions.Match
        Dim syntax, year, second, offset As Integer
        Dim result As Date

        ' Nothing gives False at once, and surrounding blanks are removed before matching.
        If IsNothing(timeString) Then Return False
        timeString = timeString.Trim
        Try
            ' The Generalized pattern is tried first and the UTC pattern only when it fails.
            ' Whichever matches decides both the year rule and the syntax recorded.
            m = System.Text.RegularExpressions.Regex.Match(timeString, C_generalizedTimeStringRegExp)
            If m.Success Then
                year = CInt(m.Groups("year").Value)
                syntax = IIf(m.Groups("fraction").Success, C_timeStringSyntax_GeneralizedFraction, C_timeStringSyntax_Generalized)
            Else
                m = System.Text.RegularExpressions.Regex.Match(timeString, C_UTCTimeStringRegExp)
                If Not m.Success Then Return False
                year = CInt(m.Groups("year").Value)
                year += IIf(year < 50, 2000, 1900)
                syntax = C_timeStringSyntax_UTC
            End If
            ' Seconds are optional; when absent, second keeps its default of 0.
            If m.Groups("second").Success Then second = CInt(m.Groups("second").Value)

            ' Month, day and hour out of range make the constructor throw: not a time string.
            result = New Date(year, CInt(m.Groups("month").Value), CInt(m.Groups("day").Value), _
                              CInt(m.Groups("hour").Value), CInt(m.Groups("minute").Value), second)
            If m.Groups("fraction").Success Then
                ' The fraction digits are read as the decimal part of a second: a fraction of 5
                ' gives 0.5 s, or 5,000,000 ticks.
                result = result.AddTicks(CLng(Val("0." & m.Groups("fraction").Value) * TimeSpan.TicksPerSecond))
            End If
            ' "153000+0100" is local time one hour ahead of UTC, i.e. 14:30 UTC.
            If m.Groups("biashour").Success Then
                offset = CInt(m.Groups("biashour").Value) * 60 + CInt(m.Groups("biasmin").Value)
                ' The sign is the character just before the bias-hours group; any character other
                ' than '-' leaves the offset positive.
                If timeString.Chars(m.Groups("biashour").Index - 1) = "-"c Then offset = -offset
                result = result.AddMinutes(-offset)
            End If

            If G_convertToLocalTime Then result = result.AddMinutes(-G_timeBias)
        Catch ex As Exception
            Return False
        End Try

        dt = result
        ' The syntax is recorded only for server values, so parsing user input never changes the
        ' form written back.
        If fromServer AndAlso Not IsNothing(parentLex) Then parentLex.timeStringSyntax = syntax
        Return True
    End Function

    ''' <summary>
    ''' Reverses datetime_to_intervalticks: 100 ns ticks since 1601-01-01, no G_timeBias applied;
    ''' timeBias minutes (the filter editor passes 0) are taken off like G_timeBias in
    ''' intervalticks_to_datetime_string. Negative ticks, or more than Date can hold (the "never"
    ''' value Long.MaxValue), give False.
    ''' </summary>
    Public Function intervalticks_to_datetime(ByVal ticks As Long, ByRef dt As Date, ByVal timeBias As Integer) As Boolean
        If ticks < 0 Then Return False
        Try
            ' The bias is subtracted after the ticks are added, so a bias of -60 moves the result
            ' one hour later.
            dt = New Date(1601, 1, 1, 0, 0, 0).AddTicks(ticks).AddMinutes(-timeBias)
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Reverses datetime_to_epoch: seconds since 1970-01-01 UTC, with G_timeBias taken off when
    ''' G_convertToLocalTime is set. Every UInteger is a valid date, so the result is always True.
    ''' </summary>
    Public Function epoch_to_datetime(ByVal epoch As UInteger, ByRef dt As Date) As Boolean
        dt = New Date(1970, 1, 1, 0, 0, 0).AddSeconds(epoch)
        ' Subtracting the bias gives local time: with -60, an epoch of 0 reads as 01:00 on the
        ' origin day.
        If G_convertToLocalTime Then dt = dt.AddMinutes(-G_timeBias)
        Return True
    End Function

    ''' <summary>
    ''' Minutes to add to local time to get UTC (Berlin in winter gives -60), daylight saving
    ''' included, as datetime_to_timestring and the functions above use G_timeBias.
    ''' </summary>
    Public Function getTimeBias() As Integer
        ' The offset is taken at the present moment, so the daylight saving state is today's
        ' whatever date is later converted.
        Return CInt(-TimeZoneInfo.Local.GetUtcOffset(Now).TotalMinutes)
    End Function

    '---------------------------------------------------------------------------'
    ' decimal and hex digits to binary
    Public Function binary_to_ulong(ByVal Binary As String) As ULong
        Dim i As Integer
        Dim DecimalNum As ULong
        ' Digits are weighted from the right end in Double arithmetic: "101" gives 1 + 0*2 + 1*4 =
        ' 5. A non-numeric character makes CDbl throw.
        For i = 1 To Len(Binary)
            DecimalNum = DecimalNum + _
            CDbl(Mid(Binary, Len(Binary) - i + 1, 1)) * (2 ^ (i - 1))
        Next
        binary_to_ulong = DecimalNum
    End Function
    Public Function binary_to_long(ByVal Binary As String) As ULong
        Dim i As Integer
        Dim DecimalNum As ULong
        ' Same computation as binary_to_ulong, also returning ULong.
        For i = 1 To Len(Binary)
            DecimalNum = DecimalNum + _
            CDbl(Mid(Binary, Len(Binary) - i + 1, 1)) * (2 ^ (i - 1))
        Next
        binary_to_long = DecimalNum
    End Function
    Public Function ulong_to_binary(ByVal DecimalNum As ULong) As String
        Dim lngBin As Long

        lngBin = DecimalNum
        ' The lowest bit is written first and each further bit is prepended, so 6 builds "0", then
        ' "10", then "110". 0 gives "0" because the first digit is written before the loop test.
        ulong_to_binary = Trim(Str(lngBin Mod 2))
        lngBin = lngBin \ 2

        Do Until lngBin = 0
            ulong_to_binary = Trim(Str(lngBin Mod 2)) & ulong_to_binary
            lngBin = lngBin \ 2
        Loop
    End Function

    '---------------------------------------------------------------------------'
    ' other convert
    Public Function string_to_base64(ByVal s As String) As String
        ' Text is encoded as UTF-8 before Base64, and base64_to_string decodes the same way, so
        ' the two round-trip.
        Dim bytes() As Byte = System.Text.Encoding.UTF8.GetBytes(s)
        Dim encoded As String = System.Convert.ToBase64String(bytes)
        Return encoded
    End Function
    Public Function base64_to_string(ByVal s As String) As String
        Dim bytes() As Byte = System.Convert.FromBase64String(s)
        Dim decoded As String = System.Text.Encoding.UTF8.GetString(bytes)
        Return decoded
    End Function
    Public Function string_to_utf8(ByVal s As String) As String
        Dim ret As String
        ' A UTF-8 round trip returns well-formed text unchanged; unpaired surrogates come back as
        ' the replacement character.
        Dim bytes() As Byte = System.Text.Encoding.UTF8.GetBytes(s)
        ret = System.Text.Encoding.UTF8.GetString(bytes)
        Return ret
    End Function

    Public Function isLong(ByVal value As Object) As Boolean
        ' True whenever CLng accepts the value, so numeric strings count, and so do fractional
        ' values it rounds.
        Try
            Dim nullValue As Long
            nullValue = CLng(value)
        Catch
            Return False
        End Try
        Return True
    End Function

    Public Function isInt(ByVal value As Object) As Boolean
        ' Same test with CInt, so a value counts when it rounds into Integer range, as "2.5" does.
        Try
            Dim nullValue As Long
            nullValue = CInt(value)
        Catch
            Return False
        End Try
        Return True
    End Function

    Public Function needs_utf8_conversion(ByVal s As String) As Boolean
        Dim i As Integer
        ' Nothing and "" need no conversion.
        If IsNothing(s) Then Return False
        If s.Length = 0 Then Return False
        ' A first character of ':', '<' or space, or one outside 32 to 127, needs conversion by
        ' itself. Later characters need it only when they fall outside that range.
        If AscW(s.Substring(0, 1)) >= 32 AndAlso AscW(s.Substring(0, 1)) <= 127 Then
            If s.Substring(0, 1) = ":" Then
                Return True
            ElseIf s.Substring(0, 1) = "<" Then
                Return True
            ElseIf s.Substring(0, 1) = " " Then
                Return True
            End If
        Else
            Return True
        End If

        ' When no character falls outside 32 to 127, the loop ends and the function returns False,
        ' the default Boolean result.
        For i = 0 To s.Length - 1
            If AscW(s.Substring(i, 1)) < 32 OrElse AscW(s.Substring(i, 1)) > 127 Then
                Return True
            End If
        Next
    End Function

End Module
