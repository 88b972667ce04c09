' Padding side choices used when formatting output fields: left or right.
Namespace Letture
    Public Enum EnumPadDirezione
        Sinistra
        Destra
    End Enum
End Namespace
