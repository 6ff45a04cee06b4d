' Stand-in for the clock vendor's SDK (org.cesar.dmplight.watchComm), which is not to be had:
' the PrintPoint settings, with the values of FenroVan's settings lists.
Namespace impl.printpoint

    Public Enum EPrintPointAdvanceSizeType As Integer
        Small = 0
        Medium = 1
        Large = 2
    End Enum

    Public Enum EPrintPointCutType As Integer
        PartialCut = 0
        FullCut = 1
    End Enum

    Public Enum EPrintPointAccessType As Integer
        Identifier = 0
        Pis = 1
    End Enum

    Public Enum EPrintPointAuthenticationType As Integer
        None = 0
        PasswordOnly = 1
        BiometricOnly = 2
        BiometricOrPassword = 3
        Both = 4
    End Enum

    Public Enum EPrintPointBiometricAuthenticationType As Integer
        NotAllowedWithoutFingerprint = 0
        AllowedWithoutFingerprint = 1
    End Enum

    Public Enum EPrintPointAuthenticationTypeIdentification As Integer
        None = 0
        PasswordOnly = 1
    End Enum

End Namespace
