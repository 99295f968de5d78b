''' <summary>
''' The settings that config.ini holds and the state that the forms share.
''' </summary>
Module GlobalVar
    Public Startup_path As String
    Public Dir_Path As String
    Public Prefix_fn As String
    Public Subfix_fn As String
    Public hotfsModifiers As Integer
    Public hotVkey As Integer
    ' The modifiers and key that Hotkey_Load registered.
    Public hotfsModifiers_reg As Integer
    Public hotVkey_reg As Integer
    Public hotId As Integer
    ' 1 the active window, 2 the full screen, 3 the dragged rectangle.
    Public Area As Integer
    ' The number of the last capture file.
    Public Scr_num As Integer
    ' The dragged rectangle, in screen coordinates.
    Public imgRect As Rectangle
End Module
