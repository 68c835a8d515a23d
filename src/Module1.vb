Option Strict Off
Option Explicit On
Imports System.Security.Cryptography
Imports System.Text
Imports System.IO
''' <summary>
''' Holds shared application state, such as the license, user name and default directory, plus
''' Triple DES helpers that turn text into Base64 and back.
''' </summary>
Module Module1
    'TripleDES Encryption Service provider
    Public temDecimal As Decimal
    ''' <summary>
    ''' encrypt and decrypt both use this one instance, so text round-trips only while its Key and
    ''' IV stay the same between the two calls.
    ''' </summary>
    Public TripleDes As New TripleDESCryptoServiceProvider
    Public maxRecord As Short = 50
    Public version As String
    Public license As String = ""
    Public username As String = ""
    Public defaultDirectory As String = ""
    Public evaluationCopy As Boolean
    Public systemInfo() As String
    'configure encryption algorithem
    Function TruncateHash( _
        ByVal key As String, _
        ByVal length As Integer) As Byte()

        ' Derives a byte key of the requested length from a string: the SHA-1 of its UTF-16 bytes,
        ' which is 20 bytes long, is then resized.
        Dim sha1 As New SHA1CryptoServiceProvider

        ' Hash the key.
       
        Dim keyBytes() As Byte = _
            System.Text.Encoding.Unicode.GetBytes(key)
        Dim hash() As Byte = sha1.ComputeHash(keyBytes)


        ' Truncate or pad the hash.
        ReDim Preserve hash(length - 1)
        ' ReDim Preserve cuts the digest when length is under 20 and pads it with zero bytes when
        ' length is above 20. For length 24 the result is the 20 hash bytes followed by 4 zeros.
        Return hash
    End Function

    'Encrypt using 3DES

    Function encrypt(ByRef decryptedText As String) As String
        ' The text is encoded as UTF-16, encrypted into a memory stream and returned as Base64. On
        ' an error the message is shown and the result is Nothing.
        Dim plaintextBytes() As Byte = System.Text.Encoding.Unicode.GetBytes(decryptedText)
        Dim ms As New System.IO.MemoryStream
        On Error GoTo ErrorHandler

        Dim cs As New CryptoStream(ms, TripleDes.CreateEncryptor, CryptoStreamMode.Write)
        cs.Write(plaintextBytes, 0, plaintextBytes.Length)
        ' FlushFinalBlock writes the padded last block; reading ms before this call would miss the
        ' tail of the ciphertext.
        cs.FlushFinalBlock()
        encrypt = Convert.ToBase64String(ms.ToArray)
        Exit Function
ErrorHandler:
888:
        Call MsgBox("Encrypt:" + System.Reflection.MethodInfo.GetCurrentMethod().Name & "::" & Err.Description)
        Exit Function
    End Function

    'Decrypt using 3DES

    Function decrypt(ByRef encryptedText As String) As String
        ' The Base64 decode runs before On Error is set, so malformed input raises to the caller
        ' instead of showing the message box.
        Dim EncryptedBytes() As Byte = Convert.FromBase64String(encryptedText)
        Dim ms As New System.IO.MemoryStream
        On Error GoTo ErrorHandler
        Dim cs As New CryptoStream(ms, TripleDes.CreateDecryptor, CryptoStreamMode.Write)
        cs.Write(EncryptedBytes, 0, EncryptedBytes.Length)
        cs.FlushFinalBlock()

        decrypt = System.Text.Encoding.Unicode.GetString(ms.ToArray)
        Exit Function

ErrorHandler:
888:
        Call MsgBox("Decrypt:" + System.Reflection.MethodInfo.GetCurrentMethod().Name & "::" & Err.Description)
        Exit Function

    End Function

    'Check license key validity
    Function checkLicense(ByVal license As String) As Boolean
        ' Accepts keys made of three hyphen-separated parts. The first part must be exactly three
        ' characters, start with EA in any case and end in a digit of at least 1. In the second
        ' part, digits 1 and 3 must sum to 6 and digits 2 and 4 to 13. In the third part, digits 1
        ' and 2 must sum to 12 and digits 3 and 4 to 9.
        On Error GoTo err_Renamed
        Dim parts() As String
        Dim out, i, cardinality As Short
        parts = Split(license, "-") 'Parts key into three

        If Len(parts(0)) <> 3 Or UBound(parts) <> 2 Or UCase(Mid(parts(0), 1, 2)) <> "EA" Then
            checkLicense = False
            Exit Function
        End If

        cardinality = Val(Mid(parts(0), 3, 1)) 'check validity of cardinality

        If cardinality < 1 Then
            checkLicense = False
            Exit Function
        End If

        Dim numOne, numZero, numOutOfOne, numOutOfZero As Integer
        numOne = Val(Mid(parts(1), 1, 1))
        numZero = Val(Mid(parts(1), 2, 1))
        numOutOfOne = Val(Mid(parts(1), 3, 1))
        numOutOfZero = Val(Mid(parts(1), 4, 1))
        ' Val turns a non-digit or a missing character into 0, so short or non-numeric groups
        ' count as zeros in these sums.
        If numOne + numOutOfOne <> 6 Or numZero + numOutOfZero <> 13 Then
            checkLicense = False
            Exit Function
        End If

        numOne = Val(Mid(parts(2), 1, 1))
        numZero = Val(Mid(parts(2), 2, 1))
        numOutOfOne = Val(Mid(parts(2), 3, 1))
        numOutOfZero = Val(Mid(parts(2), 4, 1))

        If numOne + numZero <> 12 Or numOutOfOne + numOutOfZero <> 9 Then
            checkLicense = False
            Exit Function
        End If

        'valid
        checkLicense = True

        Exit Function

err_Renamed:
888:
        ' Any runtime error shows its message, and the key is rejected.
        MsgBox(Err.Description)

        checkLicense = False
        Exit Function

    End Function
End Module
