' A hidden window whose handle owns one global hotkey. Hotkey_Load records the combination and
' registers it under an atom ID. hotkey_unload releases it with the same handle and ID. WndProc
' forwards each WM_HOTKEY to Main.HotKey_Press.
Imports System.Runtime.InteropServices
Imports System.Security.Permissions

Public Class inVisibleHotkey

#Region "hotkey function"
    Public Sub hotkey_unload()
        HotkeyApi.UnregisterHotkey(Me.Handle, hotId)
    End Sub

    Public Sub Hotkey_Load()
        hotfsModifiers_reg = hotfsModifiers
        hotVkey_reg = hotVkey
        ' hotId is kept shared because UnregisterHotkey must receive the same ID and handle used
        ' here.
        hotId = HotkeyApi.GlobalAddAtom("a")
        Debug.Print("Unique ID: " & hotId)
        HotkeyApi.RegisterHotkey(Me.Handle, hotId, hotfsModifiers, hotVkey)
    End Sub

    <PermissionSet(SecurityAction.Demand, Name:="FullTrust")> _
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        Const WM_HOTKEY As Integer = &H312
        Select Case m.Msg
            Case WM_HOTKEY
                Main.HotKey_Press()
        End Select
        ' Every message, WM_HOTKEY included, still reaches the base handler so normal window
        ' processing continues.
        MyBase.WndProc(m)
    End Sub

#End Region
End Class
