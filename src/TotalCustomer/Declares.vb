' Declares the user32 window functions that the display helpers call, taking the structures
' defined in Structs as parameters, so those layouts must match what the native functions expect.
Imports System.Runtime.InteropServices

Public Class Declares
    Public Class User32_API
        Public Declare Auto Function GetWindowPlacement Lib "user32.dll" (ByVal hWnd As IntPtr, ByRef lpwndpl As Structs.WINDOWPLACEMENT) As Integer
        Public Declare Auto Function GetForegroundWindow Lib "user32.dll" () As IntPtr

        <DllImport("user32.dll", ExactSpelling:=True, CharSet:=CharSet.Auto)>
        Public Shared Function GetWindowRect(ByVal hWnd As IntPtr, ByRef rect As Structs.RECT) As Boolean
        End Function
    End Class
End Class
