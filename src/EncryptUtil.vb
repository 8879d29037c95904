Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' Decryption of the licence code that Form1.Ninsyou checks.
''' </summary>
Public Class EncryptUtil

	''' <summary>
	''' Decodes the Base64 text and decrypts it with TripleDES (CBC, PKCS7); the key is the MD5 hash
	''' of the key text's UTF-8 bytes and the IV its first 8 bytes. Any failure gives "", so that a
	''' wrong code is refused instead of ending the program.
	''' </summary>
	Public Shared Function DecryptString(ByVal str As String, ByVal key As String) As String
		Try
			Dim hash() As Byte
			Using md5 As New MD5CryptoServiceProvider()
				hash = md5.ComputeHash(Encoding.UTF8.GetBytes(key))
			End Using
			Dim iv(7) As Byte
			Array.Copy(hash, iv, iv.Length)
			Dim data() As Byte = Convert.FromBase64String(str)
			Using des As New TripleDESCryptoServiceProvider()
				des.Key = hash
				des.IV = iv
				des.Mode = CipherMode.CBC
				des.Padding = PaddingMode.PKCS7
				Using decryptor As ICryptoTransform = des.CreateDecryptor()
					Return Encoding.UTF8.GetString(decryptor.TransformFinalBlock(data, 0, data.Length))
				End Using
			End Using
		Catch ex As Exception
			Return ""
		End Try
	End Function
End Class
