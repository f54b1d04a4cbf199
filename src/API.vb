Imports System.Runtime.InteropServices

Namespace Global.System.Windows

    ''' <summary>
    ''' The user32 functions that the program calls.
    ''' </summary>
    Public Class API

        ''' <summary>
        ''' LoadCursor is handed the enum's number in place of a name; with a zero hInstance,
        ''' Windows takes it as the ID of a predefined system cursor.
        ''' </summary>
        Public Enum IDC_STANDARD_CURSORS
            IDC_HAND = 32649
        End Enum

        <StructLayout(LayoutKind.Sequential)>
        Public Structure RECT
            Public left As Integer
            Public top As Integer
            Public right As Integer
            Public bottom As Integer

            ''' <summary>
            ''' Widening, so a RECT goes wherever a Rectangle is expected; the edges become a size,
            ''' e.g. left 10 and right 110 give Width 100.
            ''' </summary>
            Public Shared Widening Operator CType(r As RECT) As Rectangle
                Return Rectangle.FromLTRB(r.left, r.top, r.right, r.bottom)
            End Operator
        End Structure

        <StructLayout(LayoutKind.Sequential)>
        Public Structure CURSORINFO
            ''' <summary>
            ''' Must be set to the structure's size before GetCursorInfo is called, or the call
            ''' fails.
            ''' </summary>
            Public cbSize As Integer
            Public flags As Integer
            Public hCursor As IntPtr
            Public ptScreenPos As Point
        End Structure

        <StructLayout(LayoutKind.Sequential)>
        Public Structure WINDOWINFO
            ''' <summary>
            ''' As in CURSORINFO, this is set to the structure's size before GetWindowInfo is
            ''' called.
            ''' </summary>
            Public cbSize As Integer
            ''' <summary>
            ''' rcWindow covers the whole window and rcClient only its client area, both in screen
            ''' coordinates.
            ''' </summary>
            Public rcWindow As RECT
            Public rcClient As RECT
            Public dwStyle As Integer
            Public dwExStyle As Integer
            Public dwWindowStatus As Integer
            Public cxWindowBorders As Integer
            Public cyWindowBorders As Integer
            Public atomWindowType As UShort
            Public wCreatorVersion As UShort
        End Structure

        Public Declare Function GetCursorInfo Lib "user32.dll" (ByRef pci As CURSORINFO) As Boolean
        Public Declare Function GetWindowInfo Lib "user32.dll" (hwnd As IntPtr, ByRef pwi As WINDOWINFO) As Boolean
        Public Declare Function WindowFromPoint Lib "user32.dll" (p As Point) As IntPtr
        Public Declare Function GetForegroundWindow Lib "user32.dll" () As IntPtr
        ''' <summary>
        ''' A zero lpRect marks the whole client area for repainting; UpdateWindow then paints it at
        ''' once rather than waiting for the message queue.
        ''' </summary>
        Public Declare Function InvalidateRect Lib "user32.dll" (hWnd As IntPtr, lpRect As IntPtr, bErase As Boolean) As Boolean
        Public Declare Function UpdateWindow Lib "user32.dll" (hWnd As IntPtr) As Boolean
        Public Declare Function LoadCursor Lib "user32.dll" Alias "LoadCursorW" (hInstance As IntPtr, lpCursorName As IDC_STANDARD_CURSORS) As IntPtr
        ''' <summary>
        ''' Fails when the key combination is already registered elsewhere; once it succeeds,
        ''' WM_HOTKEY messages carrying id arrive at hWnd.
        ''' </summary>
        Public Declare Function RegisterHotKey Lib "user32.dll" (hWnd As IntPtr, id As Integer, fsModifiers As Integer, vk As Integer) As Boolean
        Public Declare Function UnregisterHotKey Lib "user32.dll" (hWnd As IntPtr, id As Integer) As Boolean
    End Class
End Namespace
