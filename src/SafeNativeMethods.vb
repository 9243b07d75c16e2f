' Declares the C runtime _controlfp import without the unmanaged-code security stack walk, and
' keeps one lazily created shared instance that Dispose(True) clears, so the next Instance call
' builds a fresh one.
Imports System.Runtime.InteropServices

''' <summary>
''' Wraps native methods that are safe to call without a security stack walk.
''' </summary>
<System.Security.SuppressUnmanagedCodeSecurity()> _
Friend Class SafeNativeMethods

  Private Shared internalInstance As SafeNativeMethods

  <DllImport("msvcr71.dll", EntryPoint:="_controlfp", CallingConvention:=CallingConvention.Cdecl)> _
  Friend Shared Function _controlfp(ByVal n As Integer, ByVal mask As Integer) As Integer
  End Function

  Protected Sub New()
  End Sub

  Friend Shared Function Instance() As SafeNativeMethods
    If internalInstance Is Nothing Then internalInstance = New SafeNativeMethods()
    Return internalInstance
  End Function

  Friend Shared Sub Dispose(ByVal disposing As Boolean)
    ' Dispose(False) leaves the shared instance in place.
    If disposing Then internalInstance = Nothing
  End Sub

End Class
