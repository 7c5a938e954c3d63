' Stand-in for the outside TomsCrypt library, which cannot be had here: a reversible scramble of
' the passwords RecordsAssist keeps in its settings, written from its callers (clsConfig,
' frmMedRecords.checkUnlock). It is a framework cipher (AES) under a fixed key, shown as Base64.
Imports System.Security.Cryptography
Imports System.Text

Namespace TomsCrypt
    Public Class TomsCrypt
        Private Shared ReadOnly Salt As Byte() = Encoding.ASCII.GetBytes("TomsCryptStandIn")

        Private Function NewCipher() As Aes
            Dim cipher As Aes = Aes.Create()
            Dim key As New Rfc2898DeriveBytes("RecordsAssist settings", Salt, 1000)
            cipher.Key = key.GetBytes(32)
            cipher.IV = key.GetBytes(16)
            Return cipher
        End Function

        ''' <summary>Scrambles the text; TomsDeCrypt gives it back.</summary>
        Public Function TomsEnCrypt(ByVal Text As String) As String
            Dim plain As Byte() = Encoding.UTF8.GetBytes(Text)
            Using cipher As Aes = NewCipher()
                Return Convert.ToBase64String(cipher.CreateEncryptor().TransformFinalBlock(plain, 0, plain.Length))
            End Using
        End Function

        ''' <summary>Unscrambles what TomsEnCrypt gave; any other text throws.</summary>
        Public Function TomsDeCrypt(ByVal Text As String) As String
            Dim scrambled As Byte() = Convert.FromBase64String(Text)
            Using cipher As Aes = NewCipher()
                Return Encoding.UTF8.GetString(cipher.CreateDecryptor().TransformFinalBlock(scrambled, 0, scrambled.Length))
            End Using
        End Function
    End Class
End Namespace
