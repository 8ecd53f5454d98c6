' Stand-in for the CLCifrado library: AES (CBC, PKCS7) over UTF-8 text. The key text is hashed
' with SHA-256 into a 256-bit key; a random IV goes before the cipher text, all in Base64.
' Decrypting empty or foreign text returns "" and never throws.
Imports System.Security.Cryptography
Imports System.Text

Namespace CLCifrado

    Public Class CLCifrado

        Private Shared Function Llave(key As String) As Byte()
            Using sha As SHA256 = SHA256.Create()
                Return sha.ComputeHash(Encoding.UTF8.GetBytes(If(key, "")))
            End Using
        End Function

        Public Function Encriptar_AES(texto As String, key As String) As String
            Using aes As Aes = Aes.Create()
                aes.Key = Llave(key)
                aes.GenerateIV()
                Dim datos As Byte() = Encoding.UTF8.GetBytes(If(texto, ""))
                Dim cifrado As Byte() = aes.CreateEncryptor().TransformFinalBlock(datos, 0, datos.Length)
                Return Convert.ToBase64String(aes.IV.Concat(cifrado).ToArray())
            End Using
        End Function

        Public Function Desencriptar_AES(texto As String, key As String) As String
            Try
                Dim datos As Byte() = Convert.FromBase64String(texto)
                Using aes As Aes = Aes.Create()
                    aes.Key = Llave(key)
                    aes.IV = datos.Take(16).ToArray()
                    Dim claro As Byte() = aes.CreateDecryptor().TransformFinalBlock(datos, 16, datos.Length - 16)
                    Return Encoding.UTF8.GetString(claro)
                End Using
            Catch ex As Exception
                Return ""
            End Try
        End Function

    End Class

End Namespace
