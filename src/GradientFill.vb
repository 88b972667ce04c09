''' <summary>
''' Defines the fill directions used for gradient painting: horizontal or vertical.
''' </summary>
Public NotInheritable Class GradientFill

    Public Enum FillDirection
        LeftToRight
        TopToBottom
    End Enum


End Class
