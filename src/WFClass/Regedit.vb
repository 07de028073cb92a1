Imports System.Security.Cryptography
Imports System.Text
Imports System.Web.Security
Imports System.IO
Namespace WFClass
    Public Class Regedit

        ''' <summary>
        ''' Returns the MacAddress of the first IP-enabled adapter in WMI's enumeration order, or an
        ''' empty string if there is none. WMI gives it as colon-separated hex pairs, the shape that
        ''' Encrypt and reverseEdit expect.
        ''' </summary>
        Public Function GetSysManagementSerialNumber() As String
            Dim macAddress As String = ""
            Dim query As New System.Management.ManagementClass("Win32_NetworkAdapterConfiguration")
            Dim queryCollection As System.Management.ManagementObjectCollection = query.GetInstances()
            Dim mo As System.Management.ManagementObject
            For Each mo In queryCollection
                If CBool(mo("IPEnabled")) Then
                    macAddress = mo("MacAddress").ToString().Trim()
                    Exit For
                End If
            Next mo
            Return macAddress
        End Function

        ''' <summary>
        ''' The format comparison is case-sensitive, so only exactly "sha1" or "md5" produce a hash;
        ''' any other value returns an empty string.
        ''' </summary>
        Public Function EncryptPassword(ByVal password As String, ByVal passwordformate As String) As String
            If passwordformate = "sha1" Then
                Return System.Web.Security.FormsAuthentication.HashPasswordForStoringInConfigFile(password, "sha1")
            ElseIf passwordformate = "md5" Then
                Return System.Web.Security.FormsAuthentication.HashPasswordForStoringInConfigFile(password, "md5")
            Else
                Return ""
            End If
        End Function
        Public Function DecryptTextNet(ByVal strText As String) As String
            Return DecryptNet(strText, "&%#@?,:*")
        End Function
        Public Function EncryptTextNet(ByVal strText As String) As String
            Return EncryptNet(strText, "&%#@?,:*")
        End Function

        ''' <summary>
        ''' Reverses EncryptNet: Base64 to bytes, DES decryption with the same key and fixed IV,
        ''' then UTF-8 text. Any failure, such as bad Base64, a wrong key or bad padding, is
        ''' swallowed and returns an empty string.
        ''' </summary>
        Private Function DecryptNet(ByVal strText As String, ByVal sDecrKey As String) As String

            Dim byKey() As Byte = {}

            Dim result As String = ""

            Dim IV() As Byte = {&H12, &H34, &H56, &H78, &H90, &HAB, &HCD, &HEF}

            Dim inputByteArray(strText.Length) As Byte

            Try
                ' DES needs an 8-byte key, so the first eight characters must each be one byte in
                ' UTF-8. A key string shorter than eight characters makes Substring throw into the
                ' Catch.
                byKey = System.Text.Encoding.UTF8.GetBytes(sDecrKey.Substring(0, 8))

                Dim des As New System.Security.Cryptography.DESCryptoServiceProvider()

                inputByteArray = Convert.FromBase64String(strText)

                Dim ms As New System.IO.MemoryStream()

                Dim cs As New System.Security.Cryptography.CryptoStream(ms, des.CreateDecryptor(byKey, IV), System.Security.Cryptography.CryptoStreamMode.Write)

                cs.Write(inputByteArray, 0, inputByteArray.Length)

                cs.FlushFinalBlock()

                result = System.Text.Encoding.UTF8.GetString(ms.ToArray())

            Catch

            End Try

            Return result

        End Function


        ''' <summary>
        ''' Encrypts the UTF-8 bytes with DES in its default CBC mode with PKCS7 padding and returns
        ''' Base64. FlushFinalBlock pushes the padded last block into the MemoryStream before it is
        ''' read.
        ''' </summary>
        Private Function EncryptNet(ByVal strText As String, ByVal strEncrKey As String) As String
            Dim byKey() As Byte = {}

            Dim result As String = ""

            Dim IV() As Byte = {&H12, &H34, &H56, &H78, &H90, &HAB, &HCD, &HEF}


            Try

                byKey = System.Text.Encoding.UTF8.GetBytes(strEncrKey.Substring(0, 8))

                Dim des As New System.Security.Cryptography.DESCryptoServiceProvider()

                Dim inputByteArray() As Byte = Encoding.UTF8.GetBytes(strText)

                Dim ms As New System.IO.MemoryStream()

                Dim cs As New System.Security.Cryptography.CryptoStream(ms, des.CreateEncryptor(byKey, IV), System.Security.Cryptography.CryptoStreamMode.Write)

                cs.Write(inputByteArray, 0, inputByteArray.Length)

                cs.FlushFinalBlock()

                result = Convert.ToBase64String(ms.ToArray())

            Catch

            End Try

            Return result

        End Function

        ''' <summary>
        ''' Takes the groups from last to first and turns each into three characters: its first
        ''' character XOR a random mask, the mask digit, and its second character XOR the mask. A
        ''' group shorter than two characters, or a character code above 255, raises an exception.
        ''' </summary>
        Public Function Encrypt(ByVal str As String) As String
            Dim strs As String() = str.Split(":"c)

            ' The seed comes from the clock, so the same input gives different output on each
            ' call. DeEncrypt needs no seed because each mask is stored in the output.
            Dim rnd As New System.Random(CType(System.DateTime.Now.Ticks Mod Integer.MaxValue, Integer))

            Dim i As Integer

            Dim encGroup As String

            Dim encStr As String = ""


            For i = strs.Length - 1 To 0 Step -1
                ' mask stays between 0 and 8, so it is a single digit that DeEncrypt reads back as
                ' AscW minus 48. For example, group "0A" with mask 3 gives "33B".
                Dim mask As Integer = rnd.Next(9)
                Dim code1 As Byte = CByte(AscW(strs(i)(0)))

                Dim ch1 As Char = ChrW(code1 Xor mask)

                Dim code2 As Byte = CByte(AscW(strs(i)(1)))

                Dim ch2 As Char = ChrW(code2 Xor mask)

                encGroup = String.Concat(ch1, mask.ToString(), ch2)
                encStr += encGroup
            Next


            Return encStr
        End Function
        ''' <summary>
        ''' Reads exactly six 3-character groups (18 characters) and undoes each XOR with its stored
        ''' mask digit. It then rebuilds the original order with colons, since the first stored
        ''' group is the last original one. A shorter input makes Substring throw.
        ''' </summary>
        Public Function DeEncrypt(ByVal str As String) As String
            Dim sub_str As String

            Dim i As Integer
            Dim strs As String() = New String(5) {}

            Dim decStr As String = ""

            ' obtain splitted substrings
            For i = 0 To 5
                sub_str = str.Substring(i * 3, 3)
                Dim mask As Integer = AscW(sub_str(1)) - 48
                Dim code1 As Byte = CByte(AscW(sub_str(0)))

                Dim ch1 As Char = ChrW(code1 Xor mask)

                Dim code2 As Byte = CByte(AscW(sub_str(2)))

                Dim ch2 As Char = ChrW(code2 Xor mask)

                strs(i) = String.Concat(ch1, ch2)
            Next

            ' recovery string
            For i = strs.Length - 1 To 1 Step -1
                decStr += strs(i)(0) & strs(i)(1) & ":"
            Next

            decStr += strs(0)(0) & strs(0)(1)

            Return decStr
        End Function


        ''' <summary>
        ''' Parses the hex pairs back into characters and XORs them with the key again. XOR with the
        ''' same key restores the text, so Decipher(Encipher(t, k), k) returns t.
        ''' </summary>
        Function Decipher(ByVal strText As String, ByVal strKey As String) As String
            Dim str As String

            Dim hexStr As String

            str = ""

            For i As Integer = 1 To Len(strText) Step 2
                hexStr = Mid(strText, i, 2)
                str = str & Chr(CInt(Val("&H" & hexStr)))
            Next

            Return Me.Encrypt(strKey, str)
        End Function

        ''' <summary>
        ''' Example: key "AB" and text "ab" give 97 XOR 65 = 32 and 98 XOR 66 = 32, so the result is
        ''' "2020".
        ''' </summary>
        Function Encipher(ByVal strText As String, ByVal strKey As String) As String
            Dim ctStr As String = Me.Encrypt(strKey, strText)

            Dim str As String = ""

            Dim hexStr As String

            For i As Integer = 1 To Len(ctStr)
                hexStr = Hex(Asc(Mid(ctStr, i, 1))) ' obtain hex format
                If Len(hexStr) = 1 Then
                    hexStr = "0" & hexStr ' for hex elements less than 10, add 0 ahead
                End If
                str = str & hexStr
            Next

            Return str
        End Function

        ''' <summary>
        ''' Repeating-key XOR over character codes, where the key index wraps back to 1 after the
        ''' key's last character. An empty key makes Asc fail on the empty substring.
        ''' </summary>
        Function Encrypt(ByVal strKey As String, ByVal strText As String) As String

            Dim j As Integer = 1

            Dim k As Integer

            Dim str As String

            str = ""

            For i As Integer = 1 To Len(strText)
                k = Asc(Mid(strKey, j, 1)) ' obtain ascii code

                j += 1

                If j > Len(strKey) Then
                    j = 1 ' when it comes to the end of the key, start from beginning
                End If
                str = str & Chr(Asc(Mid(strText, i, 1)) Xor k)
            Next

            Return str
        End Function


        ''' <summary>
        ''' Strips the five separators from a MAC-style string and reverses the remaining 12
        ''' characters, e.g. "01:23:45:67:89:AB" becomes "BA9876543210". Each Remove at 2*i hits the
        ''' next separator because every earlier removal shifts the rest one place left. The swap
        ''' loop exchanges positions 0 and 11 down to 5 and 6.
        ''' </summary>
        Public Function reverseEdit(ByVal str As String) As String
            Dim result As String = str
            For i As Integer = 1 To 5
                result = result.Remove(2 * i, 1)
            Next

            Dim carr As Char() = result.ToCharArray(0, 12)
            Dim tmp As Char

            Dim i1 As Integer = 12
            While i1 > 6
                tmp = carr(12 - i1)
                carr(12 - i1) = carr(i1 - 1)
                carr(i1 - 1) = tmp
                i1 -= 1
            End While

            result = New String(carr)

            Return result
        End Function
        ''' <summary>
        ''' Inverse of reverseEdit: reverses the 12 characters back, then inserts colons at 2, 5, 8,
        ''' 11 and 14, each index counting the colons already added.
        ''' </summary>
        Public Function DeverseEdit(ByVal str As String) As String
            Dim carr As Char() = str.ToCharArray(0, 12)
            Dim tmp As Char
            Dim i As Integer = 12
            While i > 6
                tmp = carr(12 - i)
                carr(12 - i) = carr(i - 1)
                carr(i - 1) = tmp
                i -= 1
            End While
            Dim result As String = New String(carr)
            For i1 As Integer = 0 To 4
                result = result.Insert(((i1 + 1) * 3) - 1, ":")
            Next
            Return result
        End Function
        '机器码解密代码
        Public Function Decode(ByVal x As String, ByVal key As String) As String
            ' Inverse of Encode: each step reads one hex pair as the previous value and the next
            ' pair as the current one. The character is (current XOR key code) minus previous,
            ' plus 255 if negative. The key index i \ 2 matches Encode's character index, and a
            ' 38-digit input yields 18 characters.
            Dim ssb As New StringBuilder()
            Dim xa As Char() = x.ToCharArray()
            Dim j As Integer

            For i As Integer = 0 To xa.Length - 3 Step 2
                Dim cx As String = xa(i + 2) & xa(i + 3)
                Dim ck As String = Convert.ToString(CByte(AscW(key(i \ 2 Mod 13))), 16)
                Dim cp As String = xa(i) & xa(i + 1)

                j = (Convert.ToInt32(cx, 16) Xor Convert.ToInt32(ck, 16)) - Convert.ToInt32(cp, 16)

                If j < 0 Then
                    j += 255
                End If

                ssb.Append(ChrW(j))
            Next

            Return ssb.ToString()
        End Function

        '机器码加密代码
        Public Function Encode(ByVal x As String, ByVal key As String) As String
            ' Chains each character to the previous output. The first pair is a random seed, then
            ' each value is (code plus previous) XOR a key character, minus 255 when the sum
            ' passes 255. Example: code 250 with previous 10 gives 260, so 5 XOR key; Decode gets
            ' 5 - 10 = -5, plus 255 = 250. The key needs at least 13 characters.
            Dim xb As Char() = x.ToCharArray()
            Dim j As Integer

            Dim rn As New Random()
            ' Next(255) yields 0 to 254. Every pair is padded to two hex digits so that Decode can
            ' step through fixed-width pairs.
            j = rn.Next(255)


            Dim ssb As StringBuilder = Nothing

            If j <= 15 Then
                ssb = New StringBuilder("0" & Convert.ToString(j, 16))
            Else
                ssb = New StringBuilder(Convert.ToString(j, 16))
            End If

            j = Convert.ToInt32(ssb.ToString(), 16)

            For i As Integer = 0 To xb.Length - 1
                If AscW(xb(i)) + j <= 255 Then
                    j = (AscW(xb(i)) + j) Xor AscW(key(i Mod 13))
                Else
                    j = (AscW(xb(i)) + j - 255) Xor AscW(key(i Mod 13))
                End If
                If j <= 15 Then
                    ssb.Append("0" & Convert.ToString(j, 16))
                Else
                    ssb.Append(Convert.ToString(j, 16))
                End If
            Next

            Return ssb.ToString().ToUpper()
        End Function
    End Class
End Namespace
