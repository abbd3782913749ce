' Encrypts and decrypts strings with AES in CBC mode, using the SHA-256 hash of the passphrase's
' ASCII bytes as a 32-byte key. AESE creates a new IV on each call and returns the Base64 IV
' directly followed by the Base64 ciphertext. AESD separates the two at the "==" that ends the
' 24-character IV, so the two functions must be used as a pair with the same passphrase.
Imports System.Security.Cryptography
Imports System.Text

Public Module mod_Cript

    Public API_KEY As String = "YOUR_API_KEY"

    Public Function AESD(ByVal ciphertext As String, ByVal key As String) As String


        '----------------------------------

        Dim sha As SHA256 = SHA256.Create()
        Dim EstraiIV As String = ""
        Dim aesAlg As Aes = Nothing
        Dim decryptor As ICryptoTransform = Nothing

        ' Any failure ends in the Catch and yields an empty string. Examples are a string with no
        ' "==" (x(1) is then out of range), malformed Base64, or a wrong passphrase, which
        ' typically breaks the padding check.
        Try
            '--------------------
            If ciphertext = "" Then
                AESD = ""
                Exit Function
            End If
            '----------------------------------------
            '   ESTRAI IV - CHIAVE 
            '----------------------------------------
            aesAlg = Aes.Create()
            ' The ciphertext is always a whole number of 16-byte blocks. One block encodes with a
            ' trailing "==", so the split produces an empty third piece.
            Dim x() As String = ciphertext.Split(New String() {"=="}, StringSplitOptions.None)

            EstraiIV = x(0) & "=="
            ' With two blocks the Base64 ends in a single "=", which the split leaves in place.
            ' With three blocks there is no padding, and both cases give two pieces.
            If x.Length = 3 Then
                ciphertext = x(1) & "=="
            Else
                ciphertext = x(1)
            End If
            '-----------------------------------

            aesAlg.Key = sha.ComputeHash(Encoding.ASCII.GetBytes(key)) '32 caratteri per 256 bit
            aesAlg.IV = Convert.FromBase64String(EstraiIV) '24 caratteri
            aesAlg.Mode = CipherMode.CBC
            '----------------------------------------
            '   DECRIPT
            '----------------------------------------
            decryptor = aesAlg.CreateDecryptor()
            Dim cipherbytes As Byte() = Convert.FromBase64String(ciphertext)
            ' Decoding as ASCII means only ASCII text round-trips unchanged.
            AESD = Encoding.ASCII.GetString(decryptor.TransformFinalBlock(cipherbytes, 0, cipherbytes.Length))
        Catch ex As Exception
            Return ""
        Finally
            If decryptor IsNot Nothing Then decryptor.Dispose()
            If aesAlg IsNot Nothing Then aesAlg.Dispose()
            sha.Dispose()
        End Try

    End Function


    Public Function AESE(ByVal plaintext As String, ByVal key As String) As String

        '----------------------------------

        Dim sha As SHA256 = SHA256.Create()
        Dim aesAlg As Aes = Nothing
        Dim encryptor As ICryptoTransform = Nothing
        Try
            '----------------------------------------
            '   ESTRAI IV - CHIAVE 
            '----------------------------------------
            aesAlg = Aes.Create()
            '----------------------------------------------------
            '   NUOVO IV 
            '----------------------------------------------------
            aesAlg.GenerateIV()
            ' Any passphrase length hashes to the same 32-byte key that AESD derives.
            aesAlg.Key = sha.ComputeHash(Encoding.ASCII.GetBytes(key))
            aesAlg.Mode = CipherMode.CBC
            '----------------------------------------
            '   ENCRIPT
            '----------------------------------------
            encryptor = aesAlg.CreateEncryptor()
            Dim bytes As Byte() = Encoding.ASCII.GetBytes(plaintext)
            Dim encryptedBase64String As String = Convert.ToBase64String(encryptor.TransformFinalBlock(bytes, 0, bytes.Length))
            ' No separator is added; AESD relies on the IV's "==" ending to split it off.
            AESE = Convert.ToBase64String(aesAlg.IV) & encryptedBase64String
        Catch ex As Exception
            ' On failure the exception message is returned in place of ciphertext, and Finally
            ' still disposes whatever objects were created.
            Return ex.Message
        Finally
            If encryptor IsNot Nothing Then encryptor.Dispose()
            If aesAlg IsNot Nothing Then aesAlg.Dispose()
            sha.Dispose()
        End Try
    End Function

End Module
