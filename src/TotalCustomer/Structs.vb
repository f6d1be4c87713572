' Managed copies of the Win32 point, rectangle and window-placement structures, plus the
' ShowWindow state codes, used with the user32 declarations. The fields are laid out sequentially
' in native order, so adding, removing or reordering them would make GetWindowPlacement write into
' the wrong fields.
Imports System.Runtime.InteropServices

Public Class Structs
    Public Structure POINT
        Public X As Integer
        Public Y As Integer
        Public Sub New(ByVal X As Integer, ByVal Y As Integer)
            Me.X = X
            Me.Y = Y
        End Sub
    End Structure

    Public Structure RECT
        Public Left As Integer
        Public Top As Integer
        Public Right As Integer
        Public Bottom As Integer
    End Structure

    ''' <summary>
    ''' The showCmd values that CenterByHWND compares against.
    ''' </summary>
    Public Const SW_SHOWMAXIMIZED As Integer = 3
    Public Const SW_SHOWNORMAL As Integer = 1
    Public Const SW_SHOWMINIMIZED As Integer = 2


    <StructLayout(LayoutKind.Sequential)>
    Public Structure WINDOWPLACEMENT
        Public Length As Integer
        Public flags As Integer
        Public showCmd As Integer
        Public ptMinPosition As POINT
        Public ptMaxPosition As POINT
        Public rcNormalPosition As RECT
    End Structure
End Class
