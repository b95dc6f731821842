Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' Encrypts one line (TripleDES, key from the MD5 hash of a fixed passphrase) to Base64 and back.
''' Used by CfgPos and LanriVio for CfgPos.txt and the licence files.
''' </summary>
Public Class EncDecMD5

    Private Function Crear() As TripleDESCryptoServiceProvider
        Dim des As New TripleDESCryptoServiceProvider
        des.Key = New MD5CryptoServiceProvider().ComputeHash(Encoding.UTF8.GetBytes("Ventas Pos - configuracion"))
        des.Mode = CipherMode.ECB
        des.Padding = PaddingMode.PKCS7
        Return des
    End Function

    Public Function EncryptPassword(ByVal strTexto As String) As String
        Dim bytTexto As Byte() = Encoding.UTF8.GetBytes(strTexto)
        Return Convert.ToBase64String(Crear().CreateEncryptor().TransformFinalBlock(bytTexto, 0, bytTexto.Length))
    End Function

    Public Function DecryptPassword(ByVal strTexto As String) As String
        Dim bytTexto As Byte() = Convert.FromBase64String(strTexto)
        Return Encoding.UTF8.GetString(Crear().CreateDecryptor().TransformFinalBlock(bytTexto, 0, bytTexto.Length))
    End Function

End Class
