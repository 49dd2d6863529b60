''' <summary>
''' Two enums, each distinguishing new (0) from editing (1) mode.
''' </summary>
Public Enum ModeEnum
    neu = 0
    bearbeiten = 1
End Enum
Public Enum ModeEnumErhebung
    neu = 0
    bearbeiten = 1
End Enum
