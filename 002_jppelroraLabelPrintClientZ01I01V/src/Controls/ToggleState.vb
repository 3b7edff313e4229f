' Two-valued toggle state, stored as 0 for off and 1 for on.
Option Strict On
Namespace Controls

    Public Enum ToggleState
        ToggleStateOff = 0
        ToggleStateOn = 1
    End Enum

End Namespace
