Imports Microsoft.VisualBasic
Imports System
Imports System.Text
Imports System.Security.Cryptography

Public Class Encrypt_Decrypt
    'No homomorphic Encrpytion
    Public Shared abc As New TripleDESCryptoServiceProvider
    Public Shared dbc As New MD5CryptoServiceProvider
    ''' <summary>
    ''' Non-ASCII characters are encoded as '?' before hashing, so keys that differ only in such
    ''' characters give the same digest.
    ''' </summary>
    Public Shared Function Md5Hash(ByVal Value As String) As Byte()
        Return dbc.ComputeHash(ASCIIEncoding.ASCII.GetBytes(Value))
    End Function
    ''' <summary>
    ''' Every call resets the shared provider's key and mode. The 16-byte MD5 digest is the
    ''' TripleDES key, and padding makes the ciphertext a multiple of 8 bytes: 5 characters become 8
    ''' bytes, which is 12 Base64 characters.
    ''' </summary>
    Public Shared Function Encrypt(ByVal StringToEncrypt As String, ByVal Key As String) As String

        abc.Key = Md5Hash(Key)
        abc.Mode = CipherMode.ECB
        Dim d() As Byte = ASCIIEncoding.ASCII.GetBytes(StringToEncrypt)
        Return Convert.ToBase64String(abc.CreateEncryptor().TransformFinalBlock(d, 0, d.Length))

    End Function

    ''' <summary>
    ''' Needs the same key string that Encrypt used, because a different key usually fails at
    ''' padding removal and throws.
    ''' </summary>
    Public Shared Function Decrypt(ByVal StringToDecrypt As String, ByVal Key As String) As String

        abc.Key = Md5Hash(Key)
        abc.Mode = CipherMode.ECB
        Dim d() As Byte = Convert.FromBase64String(StringToDecrypt)
        Return ASCIIEncoding.ASCII.GetString(abc.CreateDecryptor().TransformFinalBlock(d, 0, d.Length))

    End Function

    ' These are used to convert Special Characters of a Message string into entities for validating the xml.
    Public Shared Function Encrypt_Special_Characters_Of_Message_String(ByVal Msg As String) As String
        ' '%' is escaped first so the '%' of later escapes is not escaped again; a literal "%3f"
        ' becomes "%253f".
        Msg = Msg.Replace("%", "%25")
        Msg = Msg.Replace("?", "%3f")
        Msg = Msg.Replace("=", "%3D")
        ' The doubled quote is handled before the single quote, so "''" becomes "%22" rather than
        ' "%27%27".
        Msg = Msg.Replace("''", "%22")
        Msg = Msg.Replace("<", "%3C")
        Msg = Msg.Replace(">", "%3E")
        Msg = Msg.Replace("&", "%26")
        Msg = Msg.Replace("+", "%2B")
        Msg = Msg.Replace("#", "%23")
        Msg = Msg.Replace("*", "%2A")
        Msg = Msg.Replace("!", "%21")
        Msg = Msg.Replace(",", "%2C")
        Msg = Msg.Replace("'", "%27")
        Msg = Msg.Replace("\", "%5C")
        Return Msg
    End Function

    Public Shared Function Decrypt_Special_Characters_Of_Message_String(ByVal Msg As String) As String
        Msg = Msg.Replace("%3f", "?")
        Msg = Msg.Replace("%3D", "=")
        Msg = Msg.Replace("%22", "''")
        Msg = Msg.Replace("%3C", "<")
        Msg = Msg.Replace("%3E", ">")
        Msg = Msg.Replace("%26", "&")
        Msg = Msg.Replace("%2B", "+")
        Msg = Msg.Replace("%23", "#")
        Msg = Msg.Replace("%2A", "*")
        Msg = Msg.Replace("%21", "!")
        Msg = Msg.Replace("%2C", ",")
        Msg = Msg.Replace("%27", "'")
        Msg = Msg.Replace("%5C", "\")
        ' '%25' is restored last, so "%253f" decodes to "%3f" rather than "?".
        Msg = Msg.Replace("%25", "%")
        Return Msg
    End Function

End Class
