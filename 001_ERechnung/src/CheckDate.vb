' Turns a date into a Base64 AES string and back, so a check date can be kept as text and read
' later. GenerateNextCheckDate encrypts BaseDate's short date string, while DecryptNextCheckDate
' decrypts whatever was put into EncryptedDate and returns the date text, not a DateTime. Both
' hash the password constant with SHA-256 and then derive a 32-byte key and a 16-byte IV with
' PBKDF2 (1000 iterations) from the fixed salt. The two sides must keep these settings identical,
' or decryption fails.
Imports System.IO
Imports System.Security.Cryptography
Imports System.Text

Public Class CheckDate
    Private _CheckDate As DateTime
    Const _cPwd As String = "CHECK_DATE_PASSWORD_PLACEHOLDER"
    Private _EncryptedDate As String

    Property BaseDate As DateTime
        Set(value As DateTime)
            _CheckDate = value
        End Set
        Get
            Return _CheckDate
        End Get
    End Property

    Property EncryptedDate As String
        Set(value As String)
            _EncryptedDate = value
        End Set
        Get
            Return _EncryptedDate
        End Get
    End Property

    ''' <summary>
    ''' Encrypts the date held in BaseDate, as its short date string, and returns Base64.
    ''' DecryptNextCheckDate reads this value back from EncryptedDate.
    ''' </summary>
    Public Function GenerateNextCheckDate() As String
        ' ToShortDateString follows the current culture, so the decrypted text must be parsed with
        ' the same culture it was written in.
        Dim dateTobeEncrypt As Byte() = Encoding.UTF8.GetBytes(_CheckDate.ToShortDateString)

        Dim pwdBytes As Byte() = Encoding.UTF8.GetBytes(_cPwd)

        Dim saltBytes As Byte() = New Byte() {0, 0, 0, 0, 0, 0, 0, 0}

        pwdBytes = SHA256.Create().ComputeHash(pwdBytes)

        Return Convert.ToBase64String(AES_Encrypt(dateTobeEncrypt, pwdBytes, saltBytes))
    End Function

    Private Function AES_Encrypt(bytesToBeEncrypted As Byte(), passwordBytes As Byte(), saltBytes As Byte()) As Byte()
        Dim encryptedBytes As Byte() = Nothing

        Using ms As New MemoryStream()

            Using aes As New RijndaelManaged()

                aes.KeySize = 256

                aes.BlockSize = 128

                Dim key As New Rfc2898DeriveBytes(passwordBytes, saltBytes, 1000)

                ' GetBytes continues one derived stream. The first 32 bytes (256/8) become the key
                ' and the next 16 (128/8) become the IV, so swapping these two lines changes both
                ' values and breaks decryption of stored strings.
                aes.Key = key.GetBytes(CInt(aes.KeySize / 8))
                aes.IV = key.GetBytes(CInt(aes.BlockSize / 8))

                aes.Mode = CipherMode.CBC

                Using cs As New CryptoStream(CType(ms, Stream), aes.CreateEncryptor(), CryptoStreamMode.Write)
                    cs.Write(bytesToBeEncrypted, 0, bytesToBeEncrypted.Length)
                    ' Close flushes the final padded block before ms is read. It also closes ms,
                    ' but MemoryStream.ToArray still works on a closed stream.
                    cs.Close()
                End Using
                encryptedBytes = ms.ToArray()
            End Using
        End Using

        Return encryptedBytes
    End Function

    Public Function DecryptNextCheckDate() As String
        ' Throws if EncryptedDate is Nothing or not valid Base64.
        Dim dateTobeDecrypt As Byte() = Convert.FromBase64String(_EncryptedDate)

        Dim pwdBytes As Byte() = Encoding.UTF8.GetBytes(_cPwd)

        Dim saltBytes As Byte() = New Byte() {0, 0, 0, 0, 0, 0, 0, 0}

        pwdBytes = SHA256.Create().ComputeHash(pwdBytes)

        Dim decryptedBytes As Byte() = AES_Decrypt(dateTobeDecrypt, pwdBytes, saltBytes)

        Return Encoding.UTF8.GetString(decryptedBytes)
    End Function

    Private Function AES_Decrypt(bytesToBeDecrypted As Byte(), passwordBytes As Byte(), saltBytes As Byte()) As Byte()
        Dim decryptedBytes As Byte() = Nothing

        Using ms As New MemoryStream()

            Using aes As New RijndaelManaged()

                aes.KeySize = 256

                aes.BlockSize = 128

                Dim key As New Rfc2898DeriveBytes(passwordBytes, saltBytes, 1000)

                aes.Key = key.GetBytes(CInt(aes.KeySize / 8))
                aes.IV = key.GetBytes(CInt(aes.BlockSize / 8))

                aes.Mode = CipherMode.CBC

                Using cs As New CryptoStream(CType(ms, Stream), aes.CreateDecryptor(), CryptoStreamMode.Write)
                    cs.Write(bytesToBeDecrypted, 0, bytesToBeDecrypted.Length)
                    cs.Close()
                End Using
                decryptedBytes = ms.ToArray()
            End Using
        End Using

        Return decryptedBytes
    End Function

End Class
