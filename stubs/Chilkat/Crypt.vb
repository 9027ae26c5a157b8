' Stand-in for the Chilkat encryption component (Chilkat.Crypt), which no package registry serves.
' A working replacement over System.Security.Cryptography: Rijndael (CBC, PKCS7 padding, zero IV)
' with a 256-bit key made from the pass phrase, so the same text always gives the same cipher text.
' UnlockComponent accepts no key.

Namespace Chilkat
    Public Class Crypt
        Private m_key As Byte() = New Byte(31) {}

        Public Function UnlockComponent(ByVal unlockCode As String) As Boolean
            Return False
        End Function

        Public Sub SetAlgorithmRijndael()
        End Sub

        Public Sub SetSecretKeyViaPassPhrase(ByVal passPhrase As String)
            Using sha As SHA256 = SHA256.Create()
                m_key = sha.ComputeHash(System.Text.Encoding.UTF8.GetBytes(If(passPhrase, "")))
            End Using
        End Sub

        Public Function EncryptStr(ByVal text As String) As Byte()
            Dim data As Byte() = System.Text.Encoding.UTF8.GetBytes(If(text, ""))
            Using cipher As RijndaelManaged = CreateCipher()
                Using transform As ICryptoTransform = cipher.CreateEncryptor()
                    Return transform.TransformFinalBlock(data, 0, data.Length)
                End Using
            End Using
        End Function

        ' Nothing when the data is not cipher text made with this key.
        Public Function DecryptStr(ByVal data As Byte()) As String
            Try
                Using cipher As RijndaelManaged = CreateCipher()
                    Using transform As ICryptoTransform = cipher.CreateDecryptor()
                        Return System.Text.Encoding.UTF8.GetString(transform.TransformFinalBlock(data, 0, data.Length))
                    End Using
                End Using
            Catch ex As Exception
                Return Nothing
            End Try
        End Function

        Public Function EncodeBase64(ByVal data As Byte()) As String
            Return Convert.ToBase64String(data)
        End Function

        ' An empty array when the text is not Base64.
        Public Function DecodeBase64(ByVal text As String) As Byte()
            Try
                Return Convert.FromBase64String(text)
            Catch ex As Exception
                Return New Byte() {}
            End Try
        End Function

        Private Function CreateCipher() As RijndaelManaged
            Dim cipher As New RijndaelManaged
            cipher.Mode = CipherMode.CBC
            cipher.Padding = PaddingMode.PKCS7
            cipher.BlockSize = 128
            cipher.KeySize = 256
            cipher.Key = m_key
            cipher.IV = New Byte(15) {}
            Return cipher
        End Function
    End Class
End Namespace
