Imports System.IO
Imports System.Security.Cryptography

Public Module modEncryption

   'Approach
   '* Encryption requires a secret key that is used for encryption and decryption
   '* The key is, in general, sent along with the hash
   '* We use TripleDES which requires a key and an initialization vector (IV)
   '* We create TripleDES using defaults (they are also the defaults for VB6 which we may be displacing)
   '   * .GenerateKey and .GenerateIV create the default key and IV
   '* 1.  CreateKey - This returns the key and the IV in a string format with vertical bar separators so they can easily be placed in the database
   '* 2.  Encrypt - This can only encrypt a string format so the .net format must be converted to and from the string
   '      Name safety - The contents to be encrypted must not contain the vbar symbol which we use as a delimiter

   Private m_TripleDes As New TripleDESCryptoServiceProvider
   Private m_RNG As RandomNumberGenerator = RandomNumberGenerator.Create
   Private m_Garbage As String

   Sub New()
      m_Garbage = "abcdefghijklmnopqrstuvwxyzABCDEFGHIJKLMNOPQRSTUVWXYZ01234567890"
   End Sub

   Public Function CreateKey() As String
      Dim byteKey() As Byte
      Dim byteIV() As Byte
      Dim baseKey As String
      Dim baseIV As String
      Dim textString As String

      m_TripleDes.Padding = PaddingMode.PKCS7
      m_TripleDes.Mode = CipherMode.CBC
      m_TripleDes.GenerateKey()
      m_TripleDes.GenerateIV()

      byteKey = m_TripleDes.Key
      byteIV = m_TripleDes.IV

      baseKey = Convert.ToBase64String(byteKey)
      baseIV = Convert.ToBase64String(byteIV)

      textString = baseKey & "|" & baseIV
      Return textString
   End Function

   'Puts a length prefix at the start before encryption
   'Makes a string of some random length
   'Encrypts to a buffer
   Public Function Encrypt(ByRef TextString As String, ByVal KeyString As String, ByVal GarbageLength As Integer, ByRef ErrorMessage As String) As Boolean
      Dim textArray() As String
      Dim basevalArray() As Byte
      Dim ICT As ICryptoTransform
      Dim MS As MemoryStream
      Dim CS As CryptoStream
      Dim Garbage As Char
      Dim i As Integer
      Dim byteKey() As Byte
      Dim byteIV() As Byte

      Try
         textArray = Split(KeyString, "|") 'Extract key KeyString values into textArray
         byteKey = Convert.FromBase64String(textArray(0)) 'Key from Base64 string to byte array
         byteIV = Convert.FromBase64String(textArray(1)) 'IV from Base64 string to byte array

         ICT = m_TripleDes.CreateEncryptor(byteKey, byteIV) 'Load the key and the initializer vector
         Randomize() 'Allow garbage to be better obscured

         If GarbageLength < 0 Then GarbageLength = 0 'Limit how much garbage is added
         If GarbageLength > 100 Then GarbageLength = 100

         TextString = GarbageLength.ToString("000") & "|" & TextString & "|"

         'Add random garbage at the end
         For i = 0 To GarbageLength - 1
            Garbage = m_Garbage(CInt(Rnd() * (m_Garbage.Length - 1)))
            TextString = TextString & Garbage
         Next

         MS = New MemoryStream 'Define Memory stream as the output
         CS = New CryptoStream(MS, ICT, CryptoStreamMode.Write) 'Write to Memory stream through the cryptostream method
         TextString = "Unicode|" & TextString
         basevalArray = System.Text.Encoding.Unicode.GetBytes(TextString) 'Convert text to byte array
         CS.Write(basevalArray, 0, basevalArray.Length) 'Perform the encryption
         CS.FlushFinalBlock() 'This is a buffer operation so flush it to ensure all information is written
         'Have a look at the length of the array
         basevalArray = MS.ToArray
         TextString = Convert.ToBase64String(basevalArray)
      Catch ex As Exception
         ErrorMessage = ex.Message
         Return False
      End Try
      Return True
   End Function

   Public Function Decrypt(ByRef TextString As String, ByVal KeyString As String, ByRef ErrorMessage As String) As Boolean
      Dim textArray() As String
      Dim basevalArray() As Byte
      Dim ICT As ICryptoTransform
      Dim MS As MemoryStream
      Dim CS As CryptoStream
      Dim DecryptedBytes As Integer
      Dim byteKey() As Byte
      Dim byteIV() As Byte
      Dim ActualLength As Integer

      Try
         textArray = Split(KeyString, "|") 'Create textArray from the key
         byteKey = Convert.FromBase64String(textArray(0)) 'Extract the string and convert to VB.Net Byte array
         byteIV = Convert.FromBase64String(textArray(1)) 'Extract the IV from the key and convert to VB.Net Byte array
         ICT = m_TripleDes.CreateDecryptor(byteKey, byteIV)

         basevalArray = Convert.FromBase64String(TextString) 'Convert from Base64 string (not unicode text) to Byte array
         MS = New MemoryStream(basevalArray) 'Read from Memory stream through the cryptostream method
         CS = New CryptoStream(MS, ICT, CryptoStreamMode.Read)
         DecryptedBytes = CS.Read(basevalArray, 0, basevalArray.Length)
         If DecryptedBytes = 0 Then
            ErrorMessage = "TextArray too small"
            Return False
         End If
         basevalArray = MS.ToArray
      Catch ex As Exception
         ErrorMessage = ex.Message
         Return False
      End Try

      'If the conversion fails set the text to an empty string
      Try
         TextString = System.Text.Encoding.Unicode.GetString(basevalArray) 'Converts the bytes and to unicode text
      Catch ex1 As Exception
         TextString = ""
      End Try

      'Get rid of header (amount of garbage in this case) and any trailing garbage
      Try
         If TextString.StartsWith("Unicode|") Then
            DecryptedBytes = CInt(DecryptedBytes / 2)
            TextString = TextString.Substring(0, DecryptedBytes)
            TextString = TextString.Substring("Unicode|".Length)
         Else
            TextString = System.Text.Encoding.ASCII.GetString(basevalArray)
            TextString = TextString.Substring(0, DecryptedBytes)
         End If
         ActualLength = Integer.Parse(TextString.Substring(0, 3))
         TextString = TextString.Substring(4, TextString.Length - 3 - 1 - ActualLength - 1)
      Catch ex As Exception
         ErrorMessage = ex.Message
         Return False
      End Try

      Return True
   End Function

End Module
