''' <summary>
''' Event data carrying a pressed hotkey's key and modifier; the constructor masks the key with
''' Keys.KeyCode, so Key holds the bare key code without any modifier flag bits.
''' </summary>
Public Class HotkeyEventArgs
    Inherits EventArgs

    Private mKey As Keys
    Private mModifier As HotkeyModifierDefinition

    Public ReadOnly Property Key() As Keys
        Get
            Return mKey
        End Get
    End Property

    Public ReadOnly Property Modifier() As HotkeyModifierDefinition
        Get
            Return mModifier
        End Get
    End Property

    Public Sub New(ByVal Key As Keys, ByVal Modifier As HotkeyModifierDefinition)
        mKey = Key And Keys.KeyCode
        mModifier = Modifier
    End Sub
End Class
