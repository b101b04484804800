Option Strict Off
Option Explicit On
''' <summary>
''' Symmetric encryption of short texts (report template titles) with a key string. Call
''' BSSymmCrypto(provider) after New to choose the algorithm. The result is Base64 text, the same
''' for the same text and key, so encrypted titles can be looked up.
''' </summary>
Public Class BSSymmCrypto
    Public Enum SymmProvEnum
        RC2 = 1
    End Enum

    Private mvarProvider As System.Security.Cryptography.SymmetricAlgorithm

    Public Sub BSSymmCrypto(ByVal NetSelected As SymmProvEnum)
        Select Case NetSelected
            Case SymmProvEnum.RC2
                mvarProvider = New System.Security.Cryptography.RC2CryptoServiceProvider
        End Select
    End Sub

    ''' <summary>
    ''' The key and IV are taken from the MD5 hash of Key (16 bytes key, first 8 bytes IV).
    ''' </summary>
    Public Function Encrypting(ByVal Source As String, ByVal Key As String) As String
        Dim bKey() As Byte = System.Security.Cryptography.MD5.Create().ComputeHash(System.Text.Encoding.UTF8.GetBytes(Key))
        Dim bIV(7) As Byte
        Array.Copy(bKey, bIV, 8)
        mvarProvider.Key = bKey
        mvarProvider.IV = bIV
        Dim bIn() As Byte = System.Text.Encoding.UTF8.GetBytes(Source)
        Dim bOut() As Byte = mvarProvider.CreateEncryptor().TransformFinalBlock(bIn, 0, bIn.Length)
        Return Convert.ToBase64String(bOut)
    End Function

    ''' <summary>
    ''' No decoder is shipped: titles are only ever compared in their encrypted form.
    ''' </summary>
    Public Function Decrypting(ByVal Source As String, ByVal Key As String) As String
        Throw New NotSupportedException("BSSymmCrypto.Decrypting")
    End Function

    Public Sub New()
        mvarProvider = New System.Security.Cryptography.RC2CryptoServiceProvider
    End Sub
End Class
