' Shows the wait cursor from construction until Dispose restores the default, so a Using block
' brackets the work.
Imports DataMate
Namespace Global.Utils
Public Class WaitCursor
   Implements IDisposable

   Public Sub New()
       Cursor.Current = Cursors.WaitCursor
   End Sub

   Public Sub Dispose() Implements System.IDisposable.Dispose
       Cursor.Current = Cursors.Default
   End Sub

End Class
End Namespace
