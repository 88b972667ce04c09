' Stand-in for the SerialGenerator library, which reads the handheld's serial code. It gives a
' code taken from this machine's name.
Namespace Global.SerialGenerator

    Public NotInheritable Class SecuritySystem

        Public Shared Function GetPlainDeviceCode() As String
            Return Environment.MachineName
        End Function

    End Class

End Namespace
