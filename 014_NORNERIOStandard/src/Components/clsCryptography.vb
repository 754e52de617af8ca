' Encode and Decode build a cipher through CreateAlgorithm, which derives key and IV from the
' password with PBKDF2 over a fixed salt and 1000 iterations. They then hand its encryptor or
' decryptor to Transform, which streams the input through a CryptoStream into memory. Because salt
' and iteration count are fixed, the same password and ALGO always reproduce the same key and IV,
' which is what lets Decode reverse Encode.
Imports System.IO
Imports System.Security.Cryptography

Namespace Components

    ''' <summary>
    ''' Encrypts and decrypts byte arrays with a symmetric algorithm; key and IV are derived from
    ''' the password. Encode and Decode give True on success and write the result to Output.
    ''' </summary>
    Public Class clsCryptography

        Public Enum ALGO
            DES = 1
            RC2 = 2
            Rijndael = 3
            TripleDES = 4
        End Enum

        Private Shared ReadOnly _Salt As Byte() = System.Text.Encoding.ASCII.GetBytes("clsCryptography")

        Private Shared Function CreateAlgorithm(ByVal Algorithm As ALGO, ByVal Password As String) As SymmetricAlgorithm
            Dim oAlg As SymmetricAlgorithm
            Select Case Algorithm
                Case ALGO.DES : oAlg = DES.Create()
                Case ALGO.RC2 : oAlg = RC2.Create()
                Case ALGO.Rijndael : oAlg = Rijndael.Create()
                ' Any unlisted value, including zero, falls through to TripleDES.
                Case Else : oAlg = TripleDES.Create()
            End Select
            Using oDerive As New Rfc2898DeriveBytes(Password, _Salt, 1000)
                ' Key and IV are read in that order from one derived stream, so swapping these
                ' lines changes both and existing data no longer decrypts; with Rijndael's default
                ' 256-bit key and 128-bit block this takes 32 then 16 bytes.
                oAlg.Key = oDerive.GetBytes(oAlg.KeySize \ 8)
                oAlg.IV = oDerive.GetBytes(oAlg.BlockSize \ 8)
            End Using
            Return oAlg
        End Function

        Private Shared Function Transform(ByVal Input() As Byte, ByRef Output() As Byte, ByVal oTransform As ICryptoTransform, ByVal BufferSize As Integer) As Boolean
            Using msOut As New MemoryStream, cs As New CryptoStream(msOut, oTransform, CryptoStreamMode.Write)
                Dim iPos As Integer = 0
                While iPos < Input.Length
                    ' The chunk size is clamped to at least 1, so a zero or negative BufferSize
                    ' still advances; for 10 input bytes and BufferSize 4 the writes are 4, 4 and
                    ' 2.
                    Dim iLen As Integer = Math.Min(Math.Max(BufferSize, 1), Input.Length - iPos)
                    cs.Write(Input, iPos, iLen)
                    iPos += iLen
                End While
                ' This writes the final padded block; on decrypt, a wrong password or algorithm
                ' usually fails the padding check here, and Decode turns that into False.
                cs.FlushFinalBlock()
                Output = msOut.ToArray()
            End Using
            Return True
        End Function

        Public Function Encode(ByVal Input() As Byte, ByRef Output() As Byte, ByVal Password As String, ByVal Algorithm As ALGO, ByVal BufferSize As Integer) As Boolean
            Try
                Using oAlg As SymmetricAlgorithm = CreateAlgorithm(Algorithm, Password)
                    Return Transform(Input, Output, oAlg.CreateEncryptor(), BufferSize)
                End Using
            Catch ex As CryptographicException
                Return False
            End Try
        End Function

        Public Function Decode(ByVal Input() As Byte, ByRef Output() As Byte, ByVal Password As String, ByVal Algorithm As ALGO, ByVal BufferSize As Integer) As Boolean
            Try
                Using oAlg As SymmetricAlgorithm = CreateAlgorithm(Algorithm, Password)
                    Return Transform(Input, Output, oAlg.CreateDecryptor(), BufferSize)
                End Using
            Catch ex As CryptographicException
                Return False
            End Try
        End Function

    End Class

End Namespace
