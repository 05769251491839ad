Public Enum MeasState
    Init = 0
    Idle = 1
    Meas = 2
    Logging = 3
    Monitor = 4
End Enum

''' <summary>
''' The decoders add log lines only when the trigger is PC.
''' </summary>
Public Enum MeasTrigger
    PIO = 0
    PC = 1
End Enum

Public Enum ConnType
    USB
    LAN
End Enum

''' <summary>
''' Unit types as mApp.TypeEO holds them; 0 is the type whose measuring state Conn keeps in StdState.
''' </summary>
Public Enum TYPE_EO
    STANDARD = 0
End Enum
