Imports System.IO
Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' Encrypts the texts the settings file keeps (AES, key from the key text's SHA-256, random IV
''' before the cipher text, Base64) and computes the hex digests the program compares.
''' </summary>
Public NotInheritable Class TextCodec
    Public Shared Function Encrypt(text As String, key As String) As String
        Using aes As Aes = Aes.Create()
            aes.Key = SHA256.Create().ComputeHash(Encoding.UTF8.GetBytes(key))
            Using output As New MemoryStream()
                output.Write(aes.IV, 0, aes.IV.Length)
                Using crypto As New CryptoStream(output, aes.CreateEncryptor(), CryptoStreamMode.Write)
                    Dim plain = Encoding.UTF8.GetBytes(text)
                    crypto.Write(plain, 0, plain.Length)
                End Using
                Return Convert.ToBase64String(output.ToArray())
            End Using
        End Using
    End Function

    Public Shared Function Decrypt(text As String, key As String) As String
        Dim data = Convert.FromBase64String(text)
        Using aes As Aes = Aes.Create()
            aes.Key = SHA256.Create().ComputeHash(Encoding.UTF8.GetBytes(key))
            aes.IV = data.Take(16).ToArray()
            Using crypto As New CryptoStream(New MemoryStream(data, 16, data.Length - 16), aes.CreateDecryptor(), CryptoStreamMode.Read)
                Using reader As New StreamReader(crypto, Encoding.UTF8)
                    Return reader.ReadToEnd()
                End Using
            End Using
        End Using
    End Function

    Public Shared Function ComputeHash(data As Byte()) As String
        Return BitConverter.ToString(SHA256.Create().ComputeHash(data)).Replace("-", "").ToLower()
    End Function

    Public Shared Function createSign(text As String) As String
        Return ComputeHash(Encoding.UTF8.GetBytes(text))
    End Function
End Class
