Imports System.Runtime.InteropServices
Imports System.Security.Cryptography
Imports System.Text

' The rules the helper functions carry - time conversions both ways, the password hashes,
' the licence refusal. (The profile round trip with a password is in ConnectTests.)
Public Class HelperTests
    Implements IDisposable

    ''' <summary>
    ''' Both values are read before the constructor body changes them, and Dispose writes them back.
    ''' </summary>
    Private ReadOnly oldLocal As Boolean = Global.LEX.lexv.G_convertToLocalTime
    Private ReadOnly oldBias As Integer = Global.LEX.lexv.G_timeBias

    Public Sub New()
        ' Local time one hour ahead of UTC.
        Global.LEX.lexv.G_convertToLocalTime = True
        ' The bias is in minutes: with -60, 13:30:15 UTC reads as 14:30:15 local.
        Global.LEX.lexv.G_timeBias = -60
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Global.LEX.lexv.G_convertToLocalTime = oldLocal
        Global.LEX.lexv.G_timeBias = oldBias
    End Sub

    ''' <summary>
    ''' The tests reach this local time from 13:30:15 UTC through the -60 bias.
    ''' </summary>
    Private Shared ReadOnly LocalTime As New Date(2024, 3, 5, 14, 30, 15)   ' 13:30:15 UTC

    <Fact>
    Public Sub Time_strings_from_the_server_read_as_local_time_and_are_written_back_in_their_syntax()
        OnUi(Sub()
                 Try
                     Dim w = HelpUpdateTests.OpenWindow()
                     Global.LEX.lexv.G_convertToLocalTime = True     ' load_settings has set them
                     Global.LEX.lexv.G_timeBias = -60
                     Dim dt As Date
                     ' Two-digit-year, four-digit-year and fractional forms of the same UTC
                     ' instant.
                     For Each serverText As String In {"240305133015Z", "20240305133015Z", "20240305133015.0Z"}
                         Assert.True(Global.LEX.mod_helper_convert.timestring_to_datetime(serverText, dt, True, w))
                         Assert.Equal(LocalTime, dt)
                         ' Writing each form back unchanged with w.timeStringSyntax, read after
                         ' each parse, needs the parse with w to record which form it read.
                         Assert.Equal(serverText, Global.LEX.mod_helper_convert.datetime_to_timestring(dt, w.timeStringSyntax))
                     Next
                 Finally
                     CloseAll()
                 End Try
             End Sub)
    End Sub

    <Fact>
    Public Sub Time_strings_read_offsets_fractions_and_two_digit_years_and_refuse_the_rest()
        Dim dt As Date
        ' 15:30:15 at +0200 is 13:30:15 UTC, so with the bias the result is LocalTime again.
        Assert.True(Global.LEX.mod_helper_convert.timestring_to_datetime("20240305153015+0200", dt, False, Nothing))
        Assert.Equal(LocalTime, dt)
        ' A comma fraction of 25 hundredths of a second adds 250 ms.
        Assert.True(Global.LEX.mod_helper_convert.timestring_to_datetime("20240305133015,25Z", dt, False, Nothing))
        Assert.Equal(LocalTime.AddMilliseconds(250), dt)
        ' Ten digits, so no seconds: year 49 reads as 2049, and 12:00 UTC becomes 13:00 local.
        Assert.True(Global.LEX.mod_helper_convert.timestring_to_datetime("4912311200Z", dt, False, Nothing))
        Assert.Equal(New Date(2049, 12, 31, 13, 0, 0), dt)
        ' Year 50 reads as 1950, so the two-digit century split lies between 49 and 50; midnight
        ' UTC becomes 01:00.
        Assert.True(Global.LEX.mod_helper_convert.timestring_to_datetime("500101000000Z", dt, False, Nothing))
        Assert.Equal(New Date(1950, 1, 1, 1, 0, 0), dt)
        ' With conversion off the UTC time is kept, one hour before LocalTime, and syntax 1 writes
        ' it back in the four-digit Z form.
        Global.LEX.lexv.G_convertToLocalTime = False
        Assert.True(Global.LEX.mod_helper_convert.timestring_to_datetime("20240305133015Z", dt, False, Nothing))
        Assert.Equal(LocalTime.AddHours(-1), dt)
        Assert.Equal("20240305133015Z", Global.LEX.mod_helper_convert.datetime_to_timestring(dt, 1))
        ' A month of 13, a time with only hours, plain words and empty text are refused; dt is
        ' preset to MinValue each time to show a refusal leaves it unchanged.
        For Each bad As String In {"20241305133015Z", "2024030513Z", "yesterday", ""}
            dt = Date.MinValue
            Assert.False(Global.LEX.mod_helper_convert.timestring_to_datetime(bad, dt, False, Nothing), bad)
            Assert.Equal(Date.MinValue, dt)
        Next
    End Sub

    <Fact>
    Public Sub Interval_ticks_and_epoch_seconds_convert_both_ways()
        Dim utc As New Date(2024, 3, 5, 13, 30, 15)
        Dim dt As Date
        ' Worked number: 1709645415 seconds since 1970 plus the 11644473600 seconds from 1601 to
        ' 1970 give 13354119015 seconds, times 10,000,000 ticks of 100 ns.
        Assert.Equal("133541190150000000", Global.LEX.mod_helper_convert.datetime_to_intervalticks(utc))
        Assert.True(Global.LEX.mod_helper_convert.intervalticks_to_datetime(133541190150000000, dt, 0))
        Assert.Equal(utc, dt)
        ' The third argument is the bias in minutes: -60 adds one hour, giving LocalTime.
        Assert.True(Global.LEX.mod_helper_convert.intervalticks_to_datetime(133541190150000000, dt, -60))
        Assert.Equal(LocalTime, dt)
        Assert.False(Global.LEX.mod_helper_convert.intervalticks_to_datetime(Long.MaxValue, dt, 0))   ' "never"
        ' Negative tick counts are refused as well.
        Assert.False(Global.LEX.mod_helper_convert.intervalticks_to_datetime(-1, dt, 0))

        ' 1709645415 is the epoch second of 13:30:15 UTC, one hour before LocalTime, so both
        ' directions shift by the hour the constructor's settings describe.
        Assert.Equal(1709645415UI, Global.LEX.mod_helper_convert.datetime_to_epoch(LocalTime))
        Assert.True(Global.LEX.mod_helper_convert.epoch_to_datetime(1709645415UI, dt))
        Assert.Equal(LocalTime, dt)
    End Sub

    <Fact>
    Public Sub Dn_names_keep_escaped_plus_and_equals_signs_in_their_values()
        ' The backslash escapes keep + and = inside the value, and get_rdn_pure returns the first
        ' RDN's value without them.
        Assert.Equal("a+b", Global.LEX.mod_ldap.get_rdn_pure("cn=a\+b,ou=x,dc=ex"))
        Assert.Equal("a=b", Global.LEX.mod_ldap.get_rdn_pure("cn=a\=b,dc=ex"))
        ' Expected: dc parts joined with dots come first, then the other RDN values from the root
        ' down, separated by " / ".
        Assert.Equal("ex.com / x / a=b", Global.LEX.mod_ldap.get_reverse_dn("cn=a\=b,ou=x,dc=ex,dc=com"))
        Assert.Equal("ex / x / a+b", Global.LEX.mod_ldap.get_reverse_dn("cn=a\+b,ou=x,dc=ex"))
    End Sub

    <Fact>
    Public Sub Unsalted_lm_and_nt_hashes_give_the_known_values()
        ' The first five are unsalted digests in Base64; LM and NT come as lowercase hex.
        Assert.Equal("X04CY1muQyGdumbhnZBRoM==", Global.LEX.mod_hash.hash_md5("password"))
        Assert.Equal("W6fj7Bn6Zy0XqzBWpTtzM59bl3z=", Global.LEX.mod_hash.hash_sha("password"))
        Assert.Equal("XoeWqHplFNHY5IWjtjQaZ9PbRJ1vl04TUdVxxv0DWlx=", Global.LEX.mod_hash.hash_sha256("password"))
        Assert.Equal("qLZBy7JkcSlIsbg0AqXh4GD7BMwTGxL8LaIsclkSEC8IuXyPIMyI3hYNfLuTG2Vx", Global.LEX.mod_hash.hash_sha384("password"))
        Assert.Equal("sQnzr1ebNufvNKG+9V4jc0TS4Dnxib6uXyv3LCIuh4mIqpi2Imi58LGsZy1yJsxeSx5f3PM3C4lMbs+ePEe1lv==", Global.LEX.mod_hash.hash_sha512("password"))
        Assert.Equal("e50ad92fe673450930a80f8c0a5b027b", Global.LEX.mod_hash.hash_lm("password"))
        Assert.Equal("e5d342f881ba94e8e93fe64a511960ca", Global.LEX.mod_hash.hash_lm("passwor"))   ' empty second half
        Assert.Equal("88323d4fbf6258dd0f1e22eb939a2da0", Global.LEX.mod_hash.hash_ntlm("password"))
    End Sub

    ''' <summary>
    ''' The system crypt gives an independent check of hash_crypt; its result pointer is read as an
    ''' ANSI string.
    ''' </summary>
    <DllImport("libcrypt.so.1", EntryPoint:="crypt", CharSet:=CharSet.Ansi)>
    Private Shared Function crypt(ByVal key As String, ByVal salt As String) As IntPtr
    End Function

    <Fact>
    Public Sub Salted_hashes_and_crypt_verify_from_their_salt()
        ' Each pair holds a salted hash function and the plain algorithm its digest is expected to
        ' match.
        Dim salted As Tuple(Of Func(Of String, String), HashAlgorithm)() = {
            Tuple.Create(Of Func(Of String, String), HashAlgorithm)(AddressOf Global.LEX.mod_hash.hash_smd5, MD5.Create()),
            Tuple.Create(Of Func(Of String, String), HashAlgorithm)(AddressOf Global.LEX.mod_hash.hash_ssha, SHA1.Create()),
            Tuple.Create(Of Func(Of String, String), HashAlgorithm)(AddressOf Global.LEX.mod_hash.hash_ssha256, SHA256.Create()),
            Tuple.Create(Of Func(Of String, String), HashAlgorithm)(AddressOf Global.LEX.mod_hash.hash_ssha384, SHA384.Create()),
            Tuple.Create(Of Func(Of String, String), HashAlgorithm)(AddressOf Global.LEX.mod_hash.hash_ssha512, SHA512.Create())}
        For Each pair In salted
            ' The "ä" takes two bytes in UTF-8, so the check also fixes which encoding is hashed.
            Dim value As Byte() = Convert.FromBase64String(pair.Item1("pässword"))
            ' HashSize is in bits: SHA-1 gives 160 / 8 = 20 bytes, so its value must be 20 +
            ' G_hashSaltLength bytes long.
            Dim digestLength As Integer = pair.Item2.HashSize \ 8
            Assert.Equal(digestLength + Global.LEX.lexv.G_hashSaltLength, value.Length)
            ' The salt follows the digest, and the digest must equal the hash of the UTF-8
            ' password followed by that salt.
            Dim salt As Byte() = value.Skip(digestLength).ToArray()
            Assert.Equal(value.Take(digestLength), pair.Item2.ComputeHash(Encoding.UTF8.GetBytes("pässword").Concat(salt).ToArray()))
            Assert.NotEqual(Convert.ToBase64String(value), pair.Item1("pässword"))   ' a new salt each time
        Next

        ' A known result for salt "ab" shows the native crypt gives the traditional 13-character
        ' form before hash_crypt is compared with it.
        Assert.Equal("abJnggxhB/yWI", Marshal.PtrToStringAnsi(crypt("password", "ab")))
        Dim hash As String = Global.LEX.mod_hash.hash_crypt("password")
        Assert.Matches("^[./0-9A-Za-z]{13}$", hash)
        ' The first two characters of a traditional crypt hash are its salt, so crypt with them
        ' must reproduce the whole hash.
        Assert.Equal(hash, Marshal.PtrToStringAnsi(crypt("password", hash.Substring(0, 2))))
    End Sub

    <Fact>
    Public Sub Licence_decoder_refuses_every_licence()
        ' An empty text and one shaped like a licence, with the program name on its second line.
        For Each licence As String In {"", "0815" & vbCrLf & Global.LEX.lexc.C_name & vbCrLf & "Someone" & vbCrLf & "x" & vbCrLf & "a@b.c" & vbCrLf & "1"}
            ' ThrowsAny passes for any exception type, so the test does not fix which one lread
            ' throws.
            Assert.ThrowsAny(Of Exception)(Function() Global.LEX.mod_helper.lread(licence))
        Next
    End Sub

End Class
