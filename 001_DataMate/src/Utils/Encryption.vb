Imports DataMate
Imports System.Text
Imports System.Security.Cryptography
Imports System.IO

Namespace Global.Utils

   ''' <summary>
   ''' String encryption helpers.
   ''' </summary>
   Public Class Encryption
      ''' <summary>
      ''' Constructor for Encryption.
      ''' </summary>
      Public Sub New()
      End Sub


      ''' <summary>
      ''' Method to return the Rijndael encryptor object.
      ''' </summary>
      ''' <returns>Rijndael encryption object.</returns>
      Public Shared Function GetEncryptor() As Rijndael
         Dim sKey, sIV As String
         Dim b As System.Text.StringBuilder
         Dim i As Short
         ' Key and IV are interleaved: even-indexed characters form the key, odd-indexed ones the
         ' IV.
         Const sEncoded As String = "0V1T6G2d0i2T9q1m0OUPUa4T6G21RM"
         Dim encodedChars As Char() = sEncoded.ToCharArray()

         b = New System.Text.StringBuilder(16)

         For i = 0 To encodedChars.Length - 1 Step 2
            b.Append(encodedChars(i))
         Next

         sKey = b.ToString()
         b.Length = 0

         For i = 1 To encodedChars.Length - 1 Step 2
            b.Append(encodedChars(i))
         Next
         sIV = b.ToString()

         ' Create an instance of the encryption object.
         Dim rijndaelAlg As Rijndael = Rijndael.Create()

         ' With this block size the IV must be 16 bytes; the Key setter throws for lengths other
         ' than 16, 24 or 32 bytes.
         rijndaelAlg.BlockSize = 128

         ' Sets the shared secret key.
         rijndaelAlg.Key = System.Text.Encoding.ASCII.GetBytes(sKey)

         ' Sets the initialization vector.
         Dim aIV As Byte() = System.Text.Encoding.ASCII.GetBytes(sIV)
         rijndaelAlg.IV = aIV

         ' Each call returns a new instance that the caller owns and should dispose.
         Return rijndaelAlg
      End Function


      ''' <summary>
      ''' Method to encrypt a string using an Rijndael encryption object.
      ''' </summary>
      ''' <param name="rijndaelAlg">Initialized Rijndael encryptor.</param>
      ''' <param name="sData">String data to be encrypted.</param>
      ''' <returns>byte array of encrypted data.</returns>
      Public Shared Function EncryptString(ByVal rijndaelAlg As Rijndael, ByVal sData As String) As Byte()
         Dim vData As Byte() = Nothing

         ' Gets an encryptor.
         Dim encryptor As ICryptoTransform = rijndaelAlg.CreateEncryptor(rijndaelAlg.Key, rijndaelAlg.IV)

         ' ASCII encoding turns characters outside 0 to 127 into '?', so such text does not
         ' survive a round trip.
         Dim ascEncoder As New System.Text.ASCIIEncoding()

         ' Encrypts the data.
         Dim mstrm As New MemoryStream(sData.Length + 16)

         Dim cstrm As New CryptoStream(mstrm, encryptor, CryptoStreamMode.Write)

         Try
            ' Gets the bytes for the input data.
            vData = ascEncoder.GetBytes(sData)

            ' Writes the bytes to the data stream.
            cstrm.Write(vData, 0, vData.Length)
            ' This writes the final padded block; without it ToArray would miss the last block.
            cstrm.FlushFinalBlock()

            ' Gets the encrypted bytes.
            vData = mstrm.ToArray()
         Finally
            cstrm.Close()
            mstrm.Close()
         End Try

         Return vData
      End Function


      ''' <summary>
      ''' Method to decrypt a byte array to a string using Rijndael.
      ''' </summary>
      ''' <param name="rijndaelAlg">Initialized Rijndael decryptor.</param>
      ''' <param name="vData">byte array of encrypted data.</param>
      ''' <returns>Decrypted string.</returns>
      Public Shared Function DecryptString(ByVal rijndaelAlg As Rijndael, ByVal vData As Byte()) As String
         Dim sRtn As String = Nothing

         ' Gets Decryptor.
         Dim decryptor As ICryptoTransform = rijndaelAlg.CreateDecryptor(rijndaelAlg.Key, rijndaelAlg.IV)

         Dim ascEncoder As New System.Text.ASCIIEncoding()

         Dim mstrm As New MemoryStream(vData)

         Dim cstrm As New CryptoStream(mstrm, decryptor, CryptoStreamMode.Read)

         Try
            ' read the data out of the stream
            Dim outd As Byte() = New Byte(vData.Length - 1) {}

            ' Padding makes the ciphertext at least as long as the plaintext, so a buffer of
            ' vData's length is large enough. A wrong key or damaged data raises a
            ' CryptographicException.
            Dim len As Integer = cstrm.Read(outd, 0, outd.Length)

            ' Return the byte array as a string.
            sRtn = ascEncoder.GetString(outd, 0, len)
         Finally
            cstrm.Close()
            mstrm.Close()
         End Try

         Return sRtn
      End Function
   End Class

End Namespace
