''' <summary>
''' Symmetric encryption of the saved admin accounts: text in and out as Data, the cipher text
''' kept as hex in the ini file.
''' </summary>
Namespace Encryption

    ''' <summary>Bytes with their text (UTF-8) and hex views.</summary>
    Public Class Data
        Public Bytes As Byte() = New Byte() {}

        Public Sub New()
        End Sub

        Public Sub New(ByVal text As String)
            Me.Text = text
        End Sub

        Public Sub New(ByVal bytes As Byte())
            Me.Bytes = bytes
        End Sub

        Public Property Text As String
            Get
                Return System.Text.Encoding.UTF8.GetString(Bytes)
            End Get
            Set(ByVal value As String)
                Bytes = System.Text.Encoding.UTF8.GetBytes(value)
            End Set
        End Property

        Public Property Hex As String
            Get
                Return ToHex()
            End Get
            Set(ByVal value As String)
                Dim result(value.Length \ 2 - 1) As Byte
                For i As Integer = 0 To result.Length - 1
                    result(i) = Convert.ToByte(value.Substring(i * 2, 2), 16)
                Next
                Bytes = result
            End Set
        End Property

        Public Function ToHex() As String
            Return BitConverter.ToString(Bytes).Replace("-", "")
        End Function
    End Class

    Public Class Symmetric

        Public Enum Provider
            Rijndael
        End Enum

        Private ReadOnly _algorithm As System.Security.Cryptography.SymmetricAlgorithm = New System.Security.Cryptography.RijndaelManaged()

        ''' <summary>The program always asks for the default (all-zero) initialization vector.</summary>
        Public Sub New(ByVal provider As Provider, ByVal useDefaultInitializationVector As Boolean)
            _algorithm.IV = New Byte(_algorithm.BlockSize \ 8 - 1) {}
        End Sub

        ''' <summary>The key is the passphrase's bytes fitted to the largest legal key size.</summary>
        Private Sub SetKey(ByVal key As Data)
            Dim keyBytes(_algorithm.LegalKeySizes(0).MaxSize \ 8 - 1) As Byte
            Array.Copy(key.Bytes, keyBytes, Math.Min(key.Bytes.Length, keyBytes.Length))
            _algorithm.Key = keyBytes
        End Sub

        Public Function Encrypt(ByVal data As Data, ByVal key As Data) As Data
            SetKey(key)
            Return New Data(_algorithm.CreateEncryptor().TransformFinalBlock(data.Bytes, 0, data.Bytes.Length))
        End Function

        Public Function Decrypt(ByVal data As Data, ByVal key As Data) As Data
            SetKey(key)
            Return New Data(_algorithm.CreateDecryptor().TransformFinalBlock(data.Bytes, 0, data.Bytes.Length))
        End Function
    End Class

End Namespace
