' Stand-in for the JInventoryLic licence library, which is not to be had. It always refuses a
' licence, so JCatch runs in DEMO mode.
Namespace Global.JInventoryLic

    Public NotInheritable Class LicManager

        Public Shared Function CheckLic(ByVal serial As String, ByVal licPath As String) As Boolean
            Return False
        End Function

    End Class

End Namespace
