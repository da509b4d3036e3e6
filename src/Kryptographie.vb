Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' Verschlüsselung der gespeicherten Passwörter (Benutzer, Datenbank, KI-Zugang).
''' </summary>
Public Class Kryptographie

    Public Class AES

        ' Fester Schlüssel und fester IV: gleiche Eingaben ergeben den gleichen Text, weil
        ' gespeicherte und eingegebene Passwörter verschlüsselt verglichen werden.
        Private Shared ReadOnly Schluessel As Byte() = SHA256.Create().ComputeHash(Encoding.UTF8.GetBytes("GefBU_ALLEVAN.Kryptographie.AES"))
        Private Shared ReadOnly IV As Byte() = MD5.Create().ComputeHash(Encoding.UTF8.GetBytes("GefBU_ALLEVAN.Kryptographie.IV"))

        Public Shared Function AESVerschluesseln(text As String) As String
            If String.IsNullOrEmpty(text) Then Return ""
            Using aes = Security.Cryptography.Aes.Create()
                Dim daten = Encoding.UTF8.GetBytes(text)
                Return Convert.ToBase64String(aes.CreateEncryptor(Schluessel, IV).TransformFinalBlock(daten, 0, daten.Length))
            End Using
        End Function

        Public Shared Function AESEntschluesseln(text As String) As String
            If String.IsNullOrEmpty(text) Then Return ""
            Using aes = Security.Cryptography.Aes.Create()
                Dim daten = Convert.FromBase64String(text)
                Return Encoding.UTF8.GetString(aes.CreateDecryptor(Schluessel, IV).TransformFinalBlock(daten, 0, daten.Length))
            End Using
        End Function

    End Class

End Class
