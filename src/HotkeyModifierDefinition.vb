''' <summary>
''' The modifier flags of a Windows hotkey, as hotfsModifiers holds them.
''' </summary>
<Flags()> _
Public Enum HotkeyModifierDefinition
    Alt = 1
    Control = 2
    Shift = 4
    Win = 8
End Enum
