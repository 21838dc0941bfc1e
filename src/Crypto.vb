Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' File encryption behind clsCommonMod: the whole file is encrypted with the chosen algorithm and key
''' string, and the result is written as HEX text. Byte for byte, so it carries the .xls workbooks
''' as well as the INI files. The settings are set on the type before each call.
''' </summary>
Public NotInheritable Class Crypto
    Public Enum Algorithm
        Rijndael = 1
    End Enum

    Public Enum EncodingType
        HEX = 1
    End Enum

    Public Shared Property EncryptionAlgorithm As Algorithm = Algorithm.Rijndael
    Public Shared Property Key As String = ""
    Public Shared Property Encoding As EncodingType = EncodingType.HEX

    ''' <summary>
    ''' The key string gives both the 256-bit key and the IV, so the same string always gives the
    ''' same result.
    ''' </summary>
    Private Shared Function CreateAlgorithm() As SymmetricAlgorithm
        Dim alg As New RijndaelManaged
        Dim keyBytes As Byte() = System.Text.Encoding.UTF8.GetBytes(Key)
        alg.Key = New SHA256Managed().ComputeHash(keyBytes)
        alg.IV = New MD5CryptoServiceProvider().ComputeHash(keyBytes)
        Return alg
    End Function

    ''' <summary>
    ''' Returns False and writes nothing when the source can't be read; an existing target is
    ''' overwritten.
    ''' </summary>
    Public Shared Function EncryptFile(ByVal SourceFilePath As String, ByVal TargetFilePath As String) As Boolean
        Try
            Dim data As Byte() = IO.File.ReadAllBytes(SourceFilePath)
            Dim cipher As Byte() = CreateAlgorithm().CreateEncryptor().TransformFinalBlock(data, 0, data.Length)
            Dim hex As New StringBuilder(cipher.Length * 2)
            For Each b As Byte In cipher
                hex.Append(b.ToString("X2"))
            Next
            IO.File.WriteAllText(TargetFilePath, hex.ToString(), System.Text.Encoding.ASCII)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Shared Function DecryptFile(ByVal SourceFilePath As String, ByVal TargetFilePath As String) As Boolean
        Try
            Dim hex As String = IO.File.ReadAllText(SourceFilePath, System.Text.Encoding.ASCII).Trim()
            Dim cipher(hex.Length \ 2 - 1) As Byte
            For i As Integer = 0 To cipher.Length - 1
                cipher(i) = Convert.ToByte(hex.Substring(i * 2, 2), 16)
            Next
            Dim data As Byte() = CreateAlgorithm().CreateDecryptor().TransformFinalBlock(cipher, 0, cipher.Length)
            IO.File.WriteAllBytes(TargetFilePath, data)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Shared Sub Clear()
        EncryptionAlgorithm = Algorithm.Rijndael
        Key = ""
        Encoding = EncodingType.HEX
    End Sub
End Class
