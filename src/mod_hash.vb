Option Compare Text

Imports System.Runtime.InteropServices
Imports System.Security.Cryptography

''' <summary>
''' Password hashes for dlg_pass_set, in the form LDAP servers (and Samba for LM/NT) accept after
''' the scheme prefix the dialog puts in front: {MD5}, {SHA}, {SHA256}, ... are base64 of the
''' digest of the UTF-8 password; the salted {SMD5}, {SSHA}, ... are base64(digest(password &amp;
''' salt) &amp; salt) with G_hashSaltLength random salt bytes; {CRYPT} is the traditional DES crypt
''' with a random two-character salt; LM and NT hashes are hex.
''' </summary>
Module mod_hash

    ' Traditional crypt(3) comes from libcrypt (Debian's libcrypt1); .NET has none.
    <DllImport("libcrypt.so.1", EntryPoint:="crypt", CharSet:=CharSet.Ansi)> _
    Private Function libcrypt_crypt(ByVal key As String, ByVal salt As String) As IntPtr
    End Function

    Private Const C_cryptSaltChars As String = "./0123456789ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz"

    Private Function random_bytes(ByVal count As Integer) As Byte()
        Dim bytes(count - 1) As Byte
        Using rng As New RNGCryptoServiceProvider()
            rng.GetBytes(bytes)
        End Using
        Return bytes
    End Function

    ''' <summary>
    ''' base64 of digest(password &amp; salt) followed by the salt; saltLength 0 gives the plain
    ''' digest.
    ''' </summary>
    Private Function digest_base64(ByVal algo As HashAlgorithm, ByVal password As String, ByVal saltLength As Integer) As String
        Dim pass() As Byte = System.Text.Encoding.UTF8.GetBytes(password)
        Dim salt() As Byte = random_bytes(saltLength)
        Dim data(pass.Length + salt.Length - 1) As Byte
        pass.CopyTo(data, 0)
        salt.CopyTo(data, pass.Length)

        Dim digest() As Byte
        Using algo
            digest = algo.ComputeHash(data)
        End Using
        Dim result(digest.Length + salt.Length - 1) As Byte
        digest.CopyTo(result, 0)
        salt.CopyTo(result, digest.Length)
        Return Convert.ToBase64String(result)
    End Function

    Public Function hash_crypt(ByVal password As String) As String
        Dim rnd() As Byte = random_bytes(2)
        Dim salt As String = C_cryptSaltChars.Chars(rnd(0) Mod 64) & C_cryptSaltChars.Chars(rnd(1) Mod 64)
        Dim result As IntPtr = libcrypt_crypt(password, salt)
        Dim hash As String = IIf(result = IntPtr.Zero, "", Marshal.PtrToStringAnsi(result))
        ' libcrypt answers a failure with Nothing or a token starting with "*".
        If hash.Length <> 13 OrElse hash.StartsWith("*") Then Throw New CryptographicException("crypt failed")
        Return hash
    End Function

    Public Function hash_md5(ByVal password As String) As String
        Return digest_base64(MD5.Create(), password, 0)
    End Function

    Public Function hash_smd5(ByVal password As String) As String
        Return digest_base64(MD5.Create(), password, G_hashSaltLength)
    End Function

    Public Function hash_sha(ByVal password As String) As String
        Return digest_base64(SHA1.Create(), password, 0)
    End Function

    Public Function hash_ssha(ByVal password As String) As String
        Return digest_base64(SHA1.Create(), password, G_hashSaltLength)
    End Function

    Public Function hash_sha256(ByVal password As String) As String
        Return digest_base64(SHA256.Create(), password, 0)
    End Function

    Public Function hash_ssha256(ByVal password As String) As String
        Return digest_base64(SHA256.Create(), password, G_hashSaltLength)
    End Function

    Public Function hash_sha384(ByVal password As String) As String
        Return digest_base64(SHA384.Create(), password, 0)
    End Function

    Public Function hash_ssha384(ByVal password As String) As String
        Return digest_base64(SHA384.Create(), password, G_hashSaltLength)
    End Function

    Public Function hash_sha512(ByVal password As String) As String
        Return digest_base64(SHA512.Create(), password, 0)
    End Function

    Public Function hash_ssha512(ByVal password As String) As String
        Return digest_base64(SHA512.Create(), password, G_hashSaltLength)
    End Function

    ''' <summary>
    ''' LAN Manager hash: the upper-case password in the DOS code page (850), cut or padded with
    ''' zeros to 14 bytes; each 7-byte half spread over a DES key encrypts "KGS!@#$%". .NET's DES
    ''' refuses the all-zero half (a weak key) that every password of up to 7 characters has, so
    ''' that half uses its known result, DES of "KGS!@#$%" under the zero key.
    ''' </summary>
    Public Function hash_lm(ByVal password As String) As String
        Dim magic() As Byte = System.Text.Encoding.ASCII.GetBytes("KGS!@#$%")
        Dim zeroHalf() As Byte = {&HAA, &HD3, &HB4, &H35, &HB5, &H14, &H4, &HEE}
        Dim pass(13) As Byte
        Dim dosPass() As Byte = System.Text.Encoding.GetEncoding(850).GetBytes(password.ToUpperInvariant())
        Array.Copy(dosPass, pass, Math.Min(dosPass.Length, 14))

        Dim result(15) As Byte
        Dim half, i As Integer
        For half = 0 To 1
            Dim bits As ULong = 0
            For i = 0 To 6
                bits = (bits << 8) Or pass(half * 7 + i)
            Next
            If bits = 0 Then
                zeroHalf.CopyTo(result, half * 8)
            Else
                ' 56 bits in eight groups of seven, each shifted over the (ignored) parity bit.
                Dim key(7) As Byte
                For i = 0 To 7
                    key(i) = CByte(((bits >> (49 - 7 * i)) And &H7FUL) << 1)
                Next
                Using desAlg As DES = DES.Create()
                    desAlg.Mode = CipherMode.ECB
                    desAlg.Padding = PaddingMode.None
                    Using enc As ICryptoTransform = desAlg.CreateEncryptor(key, New Byte(7) {})
                        enc.TransformBlock(magic, 0, 8, result, half * 8)
                    End Using
                End Using
            End If
        Next
        Return octet_to_hexstr(result)
    End Function

    ''' <summary>
    ''' NT hash: MD4 of the UTF-16LE password, MD4 from Mono.Security.
    ''' </summary>
    Public Function hash_ntlm(ByVal password As String) As String
        Using md4Alg As HashAlgorithm = Mono.Security.Cryptography.MD4.Create()
            Return octet_to_hexstr(md4Alg.ComputeHash(System.Text.Encoding.Unicode.GetBytes(password)))
        End Using
    End Function

End Module
