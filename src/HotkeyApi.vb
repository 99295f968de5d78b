Imports System.Runtime.InteropServices

''' <summary>
''' The Windows functions that register a global hotkey.
''' </summary>
Public Class HotkeyApi
    ''' <summary>
    ''' Returns False when Windows refuses the registration, as when another program already holds
    ''' the same key combination; the window handle and id passed here must match a later
    ''' UnregisterHotkey call.
    ''' </summary>
    <DllImport("user32", EntryPoint:="RegisterHotKey")> _
    Public Shared Function RegisterHotkey(ByVal hWnd As IntPtr, ByVal id As Integer, ByVal fsModifiers As Integer, ByVal vk As Integer) As Boolean
    End Function

    <DllImport("user32", EntryPoint:="UnregisterHotKey")> _
    Public Shared Function UnregisterHotkey(ByVal hWnd As IntPtr, ByVal id As Integer) As Boolean
    End Function

    ''' <summary>
    ''' Adds the string to the global atom table and returns its 16-bit atom, a value suitable as a
    ''' hotkey id.
    ''' </summary>
    <DllImport("kernel32", CharSet:=CharSet.Auto)> _
    Public Shared Function GlobalAddAtom(ByVal lpString As String) As UShort
    End Function
End Class
