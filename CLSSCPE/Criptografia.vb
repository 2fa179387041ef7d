Imports System.Configuration
Imports System.IO
Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' Encrypts the values the pages put in URLs. The pages hand each end of a link a different key
''' string, so the one application key in Web.config ("ChaveURL") is used whatever key is passed.
''' The result is Base64 made safe for URLs and JavaScript strings.
''' </summary>
Public Class Criptografia

    Private Function Chave() As Byte()
        Using sha As SHA256 = SHA256.Create()
            Return sha.ComputeHash(Encoding.UTF8.GetBytes(ConfigurationManager.AppSettings("ChaveURL")))
        End Using
    End Function

    Public Function CriptografarURL(ByVal valor As String, ByVal chaveURL As String) As String
        Using aes As Aes = Aes.Create()
            aes.Key = Chave()
            aes.GenerateIV()
            Using saida As New MemoryStream
                saida.Write(aes.IV, 0, aes.IV.Length)
                Using cripto As New CryptoStream(saida, aes.CreateEncryptor(), CryptoStreamMode.Write)
                    Dim dados As Byte() = Encoding.UTF8.GetBytes(If(valor, ""))
                    cripto.Write(dados, 0, dados.Length)
                End Using
                Return Convert.ToBase64String(saida.ToArray()).TrimEnd("="c).Replace("+"c, "-"c).Replace("/"c, "_"c)
            End Using
        End Using
    End Function

    ''' <summary>The value, or "" when the text is missing or was not made by CriptografarURL.</summary>
    Public Function DescriptografarURL(ByVal valorCifrado As String, ByVal chaveURL As String) As String
        If String.IsNullOrEmpty(valorCifrado) Then Return ""
        Try
            Dim base64 As String = valorCifrado.Trim().Replace("-"c, "+"c).Replace("_"c, "/"c)
            base64 = base64.PadRight(base64.Length + (4 - base64.Length Mod 4) Mod 4, "="c)
            Dim dados As Byte() = Convert.FromBase64String(base64)
            Using aes As Aes = Aes.Create()
                aes.Key = Chave()
                Dim iv(15) As Byte
                Array.Copy(dados, iv, 16)
                aes.IV = iv
                Using decifrador = aes.CreateDecryptor()
                    Return Encoding.UTF8.GetString(decifrador.TransformFinalBlock(dados, 16, dados.Length - 16))
                End Using
            End Using
        Catch ex As Exception When TypeOf ex Is FormatException OrElse TypeOf ex Is CryptographicException OrElse TypeOf ex Is ArgumentException
            Return ""
        End Try
    End Function

End Class
