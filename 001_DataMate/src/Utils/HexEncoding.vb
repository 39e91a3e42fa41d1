Namespace Global.Utils

   ''' <summary>
   ''' Hex text of binary data.
   ''' </summary>
   Public Class HexEncoding
      ''' <summary>
      ''' Two upper-case hex digits per byte: {1, 171} gives "01AB".
      ''' </summary>
      Public Overloads Shared Function ToString(ByVal bytes As Byte()) As String
         Return BitConverter.ToString(bytes).Replace("-", "")
      End Function
   End Class

End Namespace
