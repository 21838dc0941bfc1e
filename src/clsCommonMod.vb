Public Class clsCommonMod

    ''' <summary>
    ''' Reverses EncryptFile, so it must use the same algorithm, key string and HEX encoding, or the
    ''' target will not match the original file.
    ''' </summary>
    Public Shared Sub DecryptFile(ByVal SourceFilePath As String, ByVal TargetFilePath As String)
        ' Crypto is configured through members set on the type itself, so all three settings must
        ' be in place before DecryptFile is called.
        Crypto.EncryptionAlgorithm = Crypto.Algorithm.Rijndael
        Crypto.Key = "FILE-ENCRYPTION-KEY-PLACEHOLDER"
        Crypto.Encoding = Crypto.EncodingType.HEX
        Crypto.DecryptFile(SourceFilePath, TargetFilePath)
        Crypto.Clear()
    End Sub

    ''' <summary>
    ''' Writes the source to the target using Rijndael with HEX encoding; DecryptFile can undo this
    ''' only because it sets identical values.
    ''' </summary>
    Public Shared Sub EncryptFile(ByVal SourceFilePath As String, ByVal TargetFilePath As String)
        Crypto.EncryptionAlgorithm = Crypto.Algorithm.Rijndael
        Crypto.Key = "FILE-ENCRYPTION-KEY-PLACEHOLDER"
        Crypto.Encoding = Crypto.EncodingType.HEX
        Crypto.EncryptFile(SourceFilePath, TargetFilePath)
        Crypto.Clear()
    End Sub

End Class
